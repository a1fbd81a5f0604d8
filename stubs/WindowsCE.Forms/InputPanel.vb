' Stands in for Microsoft.WindowsCE.Forms.InputPanel, the Windows CE on-screen keyboard. Enabled
' is kept; nothing is drawn.
Public Class InputPanel
    Public Property Enabled As Boolean
End Class
