' Stand-in for System.Windows.Forms.Control.IsKeyLocked on Linux, where Mono's answers False for the
' lock keys and throws for Insert: it reads the toggle bit of user32's GetKeyState, as the .NET
' Framework does on Windows. Compiled into the program on Linux only, so that frmMain's calls to
' Control.IsKeyLocked bind here.
Friend Class Control
    Private Declare Function GetKeyState Lib "user32.dll" (ByVal intVirtKey As Integer) As Short

    Public Shared Function IsKeyLocked(ByVal keyVal As Keys) As Boolean
        Return (GetKeyState(keyVal) And 1) <> 0
    End Function
End Class
