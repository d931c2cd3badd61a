' Stand-in for System.Diagnostics.Process.Start on Linux, where Mono's Process.Start of an address
' finds xdg-open and never runs it: it hands the address to xdg-open (Debian's xdg-utils), which opens
' it in the browser. Compiled into the program on Linux only, so that frmMain's call binds here.
Friend Class Process
    Public Shared Function Start(ByVal fileName As String) As Global.System.Diagnostics.Process
        Return Global.System.Diagnostics.Process.Start("xdg-open", fileName)
    End Function
End Class
