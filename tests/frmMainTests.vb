''' <summary>
''' Runs a live frmMain with real key events and real key states, checking its lock-key checkboxes,
''' tray icon and site link. Keys are pressed through frmMain.keybd_event and read back through
''' Control.IsKeyLocked. The form updates on a timer, so checks go through WaitFor, which polls a
''' condition while Pump runs the message loop for up to five seconds. Each key test first brings
''' its key to unlocked, so results do not depend on the machine's starting state.
''' </summary>
Public Class frmMainTests
    <Fact>
    Public Sub StartShowsTheWindowWithTheTrayIcon()
        Using form As New frmMain()
            form.Show()
            Assert.NotNull(form.notifyIcon.Icon)
            Assert.Equal(form.Text, form.notifyIcon.BalloonTipTitle)
            Assert.Equal(ToolTipIcon.Info, form.notifyIcon.BalloonTipIcon)
        End Using
    End Sub

    <Fact>
    Public Sub EachButtonFollowsItsKeyAsItIsPressed()
        Using form As New frmMain()
            form.Show()
            For Each lockKey In LockKeys(form)
                Dim chk As CheckBox = lockKey.Item1
                ' If the key is already on, one press turns it off, so every round starts from
                ' unlocked.
                If Control.IsKeyLocked(lockKey.Item2) Then Press(lockKey.Item3)
                WaitFor(Function() Not chk.Checked)

                Press(lockKey.Item3)
                WaitFor(Function() chk.Checked)
                Assert.NotNull(chk.Image)
                Assert.Equal(lockKey.Item4 & "が有効です", form.notifyIcon.BalloonTipText)
                Assert.True(form.notifyIcon.Visible)
                Dim area As Rectangle = Screen.GetWorkingArea(form)
                ' The window is expected at the bottom-right of the working area, with its
                ' location equal to the area's size minus the form's size.
                Assert.Equal(New Point(area.Width - form.Width, area.Height - form.Height), form.DesktopLocation)

                Press(lockKey.Item3)
                WaitFor(Function() Not chk.Checked)
                Assert.Null(chk.Image)
                Assert.False(form.notifyIcon.Visible)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EachButtonClickTogglesItsKey()
        Using form As New frmMain()
            form.Show()
            For Each lockKey In LockKeys(form)
                Dim chk As CheckBox = lockKey.Item1
                ' Waits until the checkbox agrees with the key before forcing it off, so setting
                ' Checked starts from a known state.
                WaitFor(Function() chk.Checked = Control.IsKeyLocked(lockKey.Item2))
                chk.Checked = False

                chk.Checked = True ' what a click on the button does
                ' The key state must change at once, before any message is pumped.
                Assert.True(Control.IsKeyLocked(lockKey.Item2))
                ' Three hundred milliseconds of timer ticks must not flip the checkbox back.
                Pump(300)
                Assert.True(chk.Checked)
                Assert.NotNull(chk.Image)

                chk.Checked = False
                Assert.False(Control.IsKeyLocked(lockKey.Item2))
                Pump(300)
                Assert.False(chk.Checked)
                Assert.Null(chk.Image)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LinkClickOpensTheSiteInTheBrowser()
        ' GetTempFileName creates an empty file, so a length above zero means something was
        ' written to it after the click.
        Dim browserLog As String = IO.Path.GetTempFileName()
        ' xdg-open honours BROWSER, so the address goes to the browser program in the test's
        ' output folder, which inherits BROWSER_LOG.
        Environment.SetEnvironmentVariable("BROWSER", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "browser"))
        Environment.SetEnvironmentVariable("BROWSER_LOG", browserLog)
        Using form As New frmMain()
            form.Show()
            ' what a click on the link raises
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(form.linkSite, {New LinkLabelLinkClickedEventArgs(form.linkSite.Links(0))})
            Assert.True(form.linkSite.LinkVisited)
            WaitFor(Function() New IO.FileInfo(browserLog).Length > 0)
            Assert.Equal({"https://brarovex-software.net/"}, IO.File.ReadAllLines(browserLog))
        End Using
    End Sub

    ''' <summary>
    ''' Each tuple pairs a checkbox with the Keys value read by IsKeyLocked, the byte sent by Press,
    ''' and the name expected in the balloon text.
    ''' </summary>
    Private Shared Function LockKeys(form As frmMain) As Tuple(Of CheckBox, Keys, Byte, String)()
        Return {Tuple.Create(form.chkNumLock, Keys.NumLock, CByte(&H90), "NumLock"),
                Tuple.Create(form.chkCapsLock, Keys.CapsLock, CByte(&H14), "CapsLock"),
                Tuple.Create(form.chkScrollLock, Keys.Scroll, CByte(&H91), "ScrollLock"),
                Tuple.Create(form.chkInsert, Keys.Insert, CByte(&H2D), "Insert")}
    End Function

    ' A key press from the keyboard: down, then up.
    Private Shared Sub Press(virtualKey As Byte)
        frmMain.keybd_event(virtualKey, 0, 0, 0)
        frmMain.keybd_event(virtualKey, 0, 2, 0)
    End Sub

    ' Lets the form's timer tick for the given time.
    Private Shared Sub Pump(milliseconds As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        Do While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As DateTime = DateTime.Now.AddSeconds(5)
        Do Until condition() OrElse DateTime.Now > until
            Pump(10)
        Loop
        ' Checking again after the loop makes a timeout fail the test instead of passing silently.
        Assert.True(condition())
    End Sub
End Class
