' Stand-in for M3PosDllNet.M3PosMsrNet, the MC-8800p card reader. The program only closes it
' (FrmMain2 on exit) and never opens or reads it, so there is nothing to release.
Public Class M3PosMsrNet
    Public Sub Close_Msr()
    End Sub
End Class
