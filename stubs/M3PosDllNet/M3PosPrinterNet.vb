' Stand-in for M3PosDllNet.M3PosPrinterNet, the MC-8800p printer, as FrmMain2 and the MC-8800p
' print routines call it. Printing goes to PrinterOut.txt (../PrinterOut.vb), device "MC-8800p".
' Save_Spool_Printer gathers text; Print_Spool_Printer prints it. Marks: [B] when bold is True,
' [L] when the size is not 0 (the routines pass 2 for headings, 3 for titles). Justification and
' right spacing leave no mark. The printer stays open all session, so a job starts with the first
' text printed and ends when the program next waits for input (or at Close_Printer).
Public Class M3PosPrinterNet
    ' Get_Status_Printer results.
    Public Const STATUS_READY As Integer = 0
    Public Const STATUS_NOT_OPEN As Integer = 1

    Private ReadOnly m_Out As New PrinterOut("MC-8800p", True)
    Private ReadOnly m_Spool As New List(Of Tuple(Of String, Boolean, Boolean))
    Private m_bOpen As Boolean
    Private m_sError As String = ""

    ' hwnd gets the printer's event messages and port/baud name the serial line; the stand-in
    ' sends no events and opens PrinterOut.txt instead.
    Public Function Init_Printer(ByVal hwnd As IntPtr, ByVal port As String, ByVal baud As UInteger) As Boolean
        m_bOpen = PrinterOut.CanWrite(m_sError)
        Return m_bOpen
    End Function

    ' The reason the last Init_Printer failed, or "".
    Public Function Get_POSError_Printer() As String
        Return m_sError
    End Function

    ' STATUS_READY while the printer is open, else STATUS_NOT_OPEN.
    Public Function Get_Status_Printer() As Integer
        Return If(m_bOpen, STATUS_READY, STATUS_NOT_OPEN)
    End Function

    Public Sub SetJustification_Printer(ByVal nJustification As Integer)
    End Sub

    Public Sub SetRightSpace_Printer(ByVal nSpace As Integer)
    End Sub

    Public Sub Save_Spool_Printer(ByVal s As String, ByVal nSize As Integer, ByVal bBold As Boolean)
        m_Spool.Add(Tuple.Create(s, bBold, nSize <> 0))
    End Sub

    ' Prints the spool; bClear empties it afterwards. A closed printer prints nothing.
    Public Sub Print_Spool_Printer(ByVal bClear As Boolean)
        If Not m_bOpen Then Return
        For Each t In m_Spool
            m_Out.Text(t.Item1, t.Item2, t.Item3)
        Next
        If bClear Then m_Spool.Clear()
    End Sub

    Public Sub Close_Printer()
        m_Out.EndJob()
        m_bOpen = False
    End Sub
End Class
