' Stands in for Microsoft.WindowsCE.Forms.Message, a window message as MessageWindow.WndProc gets it.
Public Structure Message
    Public Property HWnd As IntPtr
    Public Property Msg As Integer
    Public Property WParam As IntPtr
    Public Property LParam As IntPtr

    Public Shared Function Create(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wparam As IntPtr, ByVal lparam As IntPtr) As Message
        Return New Message With {.HWnd = hWnd, .Msg = msg, .WParam = wparam, .LParam = lparam}
    End Function
End Structure
