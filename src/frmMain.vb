' Mirrors the lock state of NumLock, CapsLock, ScrollLock and Insert in four check boxes, and lets
' the user flip those keys by clicking the boxes. A timer polls each key. When a key changes, the
' timer updates its box and either shows a tray balloon (key turned on) or hides the tray icon
' (key turned off). Setting a box, whether by the timer or by a click, raises one shared
' CheckedChanged handler. That handler sends a synthetic press and release only when the real key
' state still differs from the box, then refreshes the box's check image.
Imports System.Runtime.InteropServices

Public Class frmMain
    Private Const VK_NUMLOCK As Integer = &H90
    Private Const VK_CAPITAL As Integer = &H14
    Private Const VK_SCROLL As Integer = &H91
    Private Const VK_INSERT As Integer = &H2D

    Private Const KEYEVENTF_KEYUP As Integer = &H2
    Private Const KEYEVENTF_EXTENDEDKEY As Integer = &H1

    ''' <summary>
    ''' Win32 keyboard injection taking a virtual key, a hardware scan code, flags and extra info; a
    ''' flags value of 0 is a key press and KEYEVENTF_KEYUP is a release.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Friend Shared Sub keybd_event(ByVal byteVirtualKey As Byte, ByVal byteScanCode As Byte, ByVal intFlags As Integer, ByVal intExtraInfo As Integer)

    End Sub

    ''' <summary>
    ''' Tray icon setup errors are reported in a message box, and the form still finishes loading.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            notifyIcon.Icon = My.Resources.keyboard
            notifyIcon.BalloonTipTitle = Me.Text
            notifyIcon.BalloonTipIcon = ToolTipIcon.Info
        Catch ex As Exception
            showErrMsg(ex.ToString)
        End Try
    End Sub

    Private Sub showForm()
        ' Returns without moving anything when any form of this application already has focus, so
        ' a key change seen while the user works in the window does not make it jump.
        If Form.ActiveForm IsNot Nothing Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.Activate()
        Dim intHeight As Integer = Screen.GetWorkingArea(Me).Height
        Dim intWidth As Integer = Screen.GetWorkingArea(Me).Width
        Me.StartPosition = FormStartPosition.Manual
        ' Puts the form in the bottom-right corner of its screen's working area, e.g. a 1920x1040
        ' area and a 300x200 form give (1620, 840).
        Me.DesktopLocation = New System.Drawing.Point(intWidth - Me.Width, intHeight - Me.Height)
    End Sub

    Private Sub timerCheckKey_Tick(sender As Object, e As EventArgs) Handles timerCheckKey.Tick
        Try
            ' Comparing first means only a changed key touches its box; the assignment raises
            ' Key_CheckedChanged, which then finds the key already in that state and sends no key
            ' event.
            If chkNumLock.Checked <> Control.IsKeyLocked(Keys.NumLock) Then
                chkNumLock.Checked = Control.IsKeyLocked(Keys.NumLock)
                If chkNumLock.Checked = True Then
                    showBalloon("NumLock")
                Else
                    hideBalloon()
                End If
            End If

            If chkCapsLock.Checked <> Control.IsKeyLocked(Keys.CapsLock) Then
                chkCapsLock.Checked = Control.IsKeyLocked(Keys.CapsLock)
                If chkCapsLock.Checked = True Then
                    showBalloon("CapsLock")
                Else
                    hideBalloon()
                End If
            End If

            If chkScrollLock.Checked <> Control.IsKeyLocked(Keys.Scroll) Then
                chkScrollLock.Checked = Control.IsKeyLocked(Keys.Scroll)
                If chkScrollLock.Checked = True Then
                    showBalloon("ScrollLock")
                Else
                    hideBalloon()
                End If
            End If

            If chkInsert.Checked <> Control.IsKeyLocked(Keys.Insert) Then
                chkInsert.Checked = Control.IsKeyLocked(Keys.Insert)
                If chkInsert.Checked = True Then
                    showBalloon("Insert")
                Else
                    hideBalloon()
                End If
            End If
        Catch ex As Exception
            ' Stopping first keeps further ticks from firing while the modal message is open; End
            ' then terminates the application.
            timerCheckKey.Stop()
            showErrMsg("キー監視中に例外エラーが発生しました。プログラムを終了します" & vbNewLine & ex.ToString)
            End
        End Try
    End Sub

    Private Sub Key_CheckedChanged(sender As Object, e As EventArgs) Handles chkNumLock.CheckedChanged, chkCapsLock.CheckedChanged, chkScrollLock.CheckedChanged, chkInsert.CheckedChanged
        Try
            ' The cast relies on the sender being one of the four check boxes named in the Handles
            ' clause.
            Dim chkbox As CheckBox = DirectCast(sender, CheckBox)
            If chkbox.CheckState = CheckState.Checked Then
                setKeyboardStatus(chkbox, True)
            Else
                setKeyboardStatus(chkbox, False)
            End If
        Catch ex As Exception
            showErrMsg(ex.ToString)
        End Try
    End Sub

    Private Sub setKeyboardStatus(chkbox As CheckBox, bOnOffFlag As Boolean)
        ' A box whose name matches none of the four falls through to Case Else and only has its
        ' image refreshed.
        Select Case chkbox.Name
            Case chkNumLock.Name
                ' Each press flips a toggle key, so a press and release go out only when the
                ' current state differs from the wanted one, e.g. checking the box while NumLock
                ' is already on sends nothing.
                If Control.IsKeyLocked(Keys.NumLock) <> bOnOffFlag Then
                    keybd_event(VK_NUMLOCK, &H45, 0, 0)
                    keybd_event(VK_NUMLOCK, &H45, KEYEVENTF_KEYUP, 0)
                End If

            Case chkCapsLock.Name
                If Control.IsKeyLocked(Keys.CapsLock) <> bOnOffFlag Then
                    keybd_event(VK_CAPITAL, &H3A, 0, 0)
                    keybd_event(VK_CAPITAL, &H3A, KEYEVENTF_KEYUP, 0)
                End If

            Case chkScrollLock.Name
                If Control.IsKeyLocked(Keys.Scroll) <> bOnOffFlag Then
                    keybd_event(VK_SCROLL, &H46, 0, 0)
                    keybd_event(VK_SCROLL, &H46, KEYEVENTF_KEYUP, 0)
                End If

            Case chkInsert.Name
                If Control.IsKeyLocked(Keys.Insert) <> bOnOffFlag Then
                    keybd_event(VK_INSERT, &H52, 0, 0)
                    keybd_event(VK_INSERT, &H52, KEYEVENTF_KEYUP, 0)
                End If

            Case Else
        End Select

        ' Runs for every box, including when no key event was sent.
        showAndHideCheckImage(chkbox)
    End Sub

    Private Sub showBalloon(strMsg As String)
        showForm()
        ' The balloon is shown from the tray icon, so the icon is made visible before the text is
        ' set and the tip is shown.
        notifyIcon.Visible = True
        notifyIcon.BalloonTipText = strMsg & "が有効です"
        notifyIcon.ShowBalloonTip(1000)
    End Sub

    Private Sub hideBalloon()
        ' Hiding the whole tray icon also removes any balloon still on screen.
        notifyIcon.Visible = False
    End Sub

    Private Sub showErrMsg(strMsg As String)
        MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub showAndHideCheckImage(chk As CheckBox)
        If chk.Checked = True Then
            chk.TextImageRelation = TextImageRelation.ImageBeforeText
            chk.Image = My.Resources.check
        Else
            chk.Image = Nothing
        End If
    End Sub

    Private Sub linkSite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkSite.LinkClicked
        Try
            ' The link is marked visited, then the address is opened with the default shell
            ' handler; if the launch fails, the error is shown in a message box.
            linkSite.LinkVisited = True
            Process.Start("https://brarovex-software.net/")
        Catch ex As Exception
            showErrMsg(ex.ToString())
        End Try
    End Sub
End Class
