' Stands in for Microsoft.WindowsCE.Forms.MessageWindow, a hidden window that native code sends
' messages to by its Hwnd. Messages posted to that Hwnd (PostMessageW in the CoreDll stand-in,
' libcoredll.so) wait in the CoreDll stand-in's queue; a timer on the thread that made the window
' takes them out every 100 ms and passes each to WndProc.
Imports System.Runtime.InteropServices

Public Class MessageWindow
    Private Shared LastHwnd As Integer = &H10000
    Private ReadOnly _Hwnd As IntPtr
    Private WithEvents Poll As New System.Windows.Forms.Timer With {.Interval = 100}

    <StructLayout(LayoutKind.Sequential)>
    Private Structure MSG
        Public hwnd As IntPtr
        Public message As Integer
        Public wParam As IntPtr
        Public lParam As IntPtr
        Public time As Integer
        Public ptX As Integer
        Public ptY As Integer
    End Structure

    <DllImport("coredll")> Private Shared Function PeekMessageW(ByRef lpMsg As MSG, ByVal hWnd As IntPtr, ByVal wMsgFilterMin As Integer, ByVal wMsgFilterMax As Integer, ByVal wRemoveMsg As Integer) As Boolean
    End Function

    Public Sub New()
        _Hwnd = New IntPtr(System.Threading.Interlocked.Increment(LastHwnd))
        Poll.Start()
    End Sub

    Public ReadOnly Property Hwnd As IntPtr
        Get
            Return _Hwnd
        End Get
    End Property

    Protected Overridable Sub WndProc(ByRef m As Message)
    End Sub

    Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Poll.Tick
        Dim q As MSG
        While PeekMessageW(q, _Hwnd, 0, 0, 1) ' PM_REMOVE
            WndProc(Message.Create(q.hwnd, q.message, q.wParam, q.lParam))
        End While
    End Sub
End Class
