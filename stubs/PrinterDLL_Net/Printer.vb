' Stand-in for PrinterDLL_Net.Printer, the AT970 printer with its card reader, as FrmMain2 and the
' AT970 print routines call it. Printing goes to PrinterOut.txt (../PrinterOut.vb), device "AT970".
' Text is gathered in a packet and printed by PrnDef_TextPacketSend. Marks: [B] when the options
' in force have bEmphasized <> 0, [L] when bDouble_Height or bDouble_Width <> 0; the font, underline,
' justification and nLineFeed_mm leave no mark. The printer stays open all session, so a job starts
' with the first text sent and ends when the program next waits for input (or at Printer_Close).
' Card swipes: while open, a file CardSwipe.txt beside this library (lines: track 1, track 2,
' track 3) is read and deleted every 300 ms and its tracks go to IATPrint.GetMSRData (JIS track "").
Imports System.IO

Public Interface IATPrint
    Sub GetMSRData(ByVal MSR1 As String, ByVal MSR2 As String, ByVal MSR3 As String, ByVal MSRJIS4 As String)
End Interface

Public Class Printer
    Public Structure TextOptions
        Public bFont_A_B As Integer
        Public bEmphasized As Integer
        Public bDouble_Height As Integer
        Public bDouble_Width As Integer
        Public bUnderline As Integer
        Public nJustification As Integer ' 0 left, 1 centre, 2 right
        Public nLineFeed_mm As Integer
    End Structure

    ' Result codes of PrnDef_PrintAndWaitComplete.
    Private Const ACK As Integer = 0
    Private Const ACK_TIMEOUT As Integer = 2

    Public ActivatedForm As System.Windows.Forms.Form

    Private ReadOnly m_Msr As IATPrint
    Private ReadOnly m_Out As New PrinterOut("AT970", True)
    Private ReadOnly m_Packet As New List(Of KeyValuePair(Of TextOptions, String))
    Private m_Options As TextOptions
    Private m_bPower As Boolean
    Private m_bOpen As Boolean
    Private WithEvents m_Swipe As System.Windows.Forms.Timer

    Public Sub New(ByVal msr As IATPrint)
        m_Msr = msr
    End Sub

    Public Function PrnDef_PowerGet() As Boolean
        Return m_bPower
    End Function

    Public Sub PrnDef_PowerSet(ByVal bOn As Boolean)
        m_bPower = bOn
    End Sub

    Public Function PrnDef_OpenEx() As Boolean
        Dim sError As String = ""
        If Not m_bPower OrElse Not PrinterOut.CanWrite(sError) Then Return False
        m_bOpen = True
        m_Swipe = New System.Windows.Forms.Timer With {.Interval = 300}
        m_Swipe.Start()
        Return True
    End Function

    Public Function Printer_Close() As Boolean
        If Not m_bOpen Then Return False
        m_Swipe.Dispose()
        m_Swipe = Nothing
        m_Out.EndJob()
        m_bOpen = False
        Return True
    End Function

    ' Head current and strobe times: they change how dark the paper gets, not the text.
    Public Function PrnDef_CurrentMax421(ByVal nSpeed As Integer, ByVal nStrobe1 As Integer, ByVal nStrobe2 As Integer) As Integer
        Return ACK
    End Function

    Public Function PrnDef_TextPacketSetOptions(ByVal options As TextOptions) As Integer
        m_Options = options
        Return ACK
    End Function

    Public Function PrnDef_TextPacketAddString(ByVal s As String) As Integer
        m_Packet.Add(New KeyValuePair(Of TextOptions, String)(m_Options, s))
        Return ACK
    End Function

    Public Function PrnDef_TextPacketSend() As Integer
        If Not m_bOpen Then Return ACK_TIMEOUT
        For Each p In m_Packet
            m_Out.Text(p.Value, p.Key.bEmphasized <> 0, p.Key.bDouble_Height <> 0 OrElse p.Key.bDouble_Width <> 0)
        Next
        m_Packet.Clear()
        Return ACK
    End Function

    ' 0 when the packets sent have been printed; a closed printer never answers (2, ACK time-out).
    Public Function PrnDef_PrintAndWaitComplete(ByVal nTimeout As Integer) As Integer
        Return If(m_bOpen, ACK, ACK_TIMEOUT)
    End Function

    Private Sub m_Swipe_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Swipe.Tick
        Dim sFile As String = Path.Combine(Path.GetDirectoryName(PrinterOut.FilePath), "CardSwipe.txt")
        If Not File.Exists(sFile) Then Return
        Dim tracks As New List(Of String)(File.ReadAllLines(sFile))
        File.Delete(sFile)
        Do While tracks.Count < 3
            tracks.Add("")
        Loop
        m_Msr.GetMSRData(tracks(0), tracks(1), tracks(2), "")
    End Sub
End Class
