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
End Class
