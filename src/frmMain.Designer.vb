<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。  
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.chkNumLock = New System.Windows.Forms.CheckBox()
        Me.chkCapsLock = New System.Windows.Forms.CheckBox()
        Me.chkScrollLock = New System.Windows.Forms.CheckBox()
        Me.chkInsert = New System.Windows.Forms.CheckBox()
        Me.timerCheckKey = New System.Windows.Forms.Timer(Me.components)
        Me.notifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.linkSite = New System.Windows.Forms.LinkLabel()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'chkNumLock
        '
        Me.chkNumLock.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkNumLock.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkNumLock.Location = New System.Drawing.Point(9, 7)
        Me.chkNumLock.Name = "chkNumLock"
        Me.chkNumLock.Size = New System.Drawing.Size(134, 67)
        Me.chkNumLock.TabIndex = 0
        Me.chkNumLock.Text = "Num" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lock"
        Me.chkNumLock.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkNumLock.UseVisualStyleBackColor = True
        '
        'chkCapsLock
        '
        Me.chkCapsLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCapsLock.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkCapsLock.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkCapsLock.Location = New System.Drawing.Point(149, 7)
        Me.chkCapsLock.Name = "chkCapsLock"
        Me.chkCapsLock.Size = New System.Drawing.Size(134, 67)
        Me.chkCapsLock.TabIndex = 1
        Me.chkCapsLock.Text = "Caps" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lock"
        Me.chkCapsLock.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkCapsLock.UseVisualStyleBackColor = True
        '
        'chkScrollLock
        '
        Me.chkScrollLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkScrollLock.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkScrollLock.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkScrollLock.Location = New System.Drawing.Point(9, 80)
        Me.chkScrollLock.Name = "chkScrollLock"
        Me.chkScrollLock.Size = New System.Drawing.Size(134, 67)
        Me.chkScrollLock.TabIndex = 2
        Me.chkScrollLock.Text = "Scroll" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lock"
        Me.chkScrollLock.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkScrollLock.UseVisualStyleBackColor = True
        '
        'chkInsert
        '
        Me.chkInsert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkInsert.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkInsert.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkInsert.Location = New System.Drawing.Point(149, 80)
        Me.chkInsert.Name = "chkInsert"
        Me.chkInsert.Size = New System.Drawing.Size(134, 67)
        Me.chkInsert.TabIndex = 3
        Me.chkInsert.Text = "Insert"
        Me.chkInsert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkInsert.UseVisualStyleBackColor = True
        '
        'timerCheckKey
        '
        Me.timerCheckKey.Enabled = True
        '
        'notifyIcon
        '
        Me.notifyIcon.Text = "NotifyIcon1"
        Me.notifyIcon.Visible = True
        '
        'linkSite
        '
        Me.linkSite.AutoSize = True
        Me.linkSite.Location = New System.Drawing.Point(7, 153)
        Me.linkSite.Name = "linkSite"
        Me.linkSite.Size = New System.Drawing.Size(148, 12)
        Me.linkSite.TabIndex = 4
        Me.linkSite.TabStop = True
        Me.linkSite.Text = "https//brarovex-software.net/"
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.Location = New System.Drawing.Point(242, 153)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(49, 12)
        Me.lblVer.TabIndex = 5
        Me.lblVer.Text = "Ver 1.0.1"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightYellow
        Me.ClientSize = New System.Drawing.Size(294, 172)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.linkSite)
        Me.Controls.Add(Me.chkInsert)
        Me.Controls.Add(Me.chkScrollLock)
        Me.Controls.Add(Me.chkCapsLock)
        Me.Controls.Add(Me.chkNumLock)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 160)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CapsLockチェッカー"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkNumLock As CheckBox
    Friend WithEvents chkCapsLock As CheckBox
    Friend WithEvents chkScrollLock As CheckBox
    Friend WithEvents chkInsert As CheckBox
    Friend WithEvents timerCheckKey As Timer
    Friend WithEvents notifyIcon As NotifyIcon
    Friend WithEvents linkSite As LinkLabel
    Friend WithEvents lblVer As Label
End Class
