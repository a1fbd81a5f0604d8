' Part of the printer stand-ins (PrinterDLL_Net, M3PosDllNet, Bluebird.BIP.Printer; each compiles
' this file in): stands in for the paper. It appends what a printer prints to PrinterOut.txt
' beside the stand-in library, in UTF-8 without BOM:
'   ==== <device> ====  starts each print job.
'   Then one line per printed line. Text is split at CR LF, CR or LF; a text that does not end in a
'   newline goes on with the next text, up to a newline or the end of the job.
'   [B] and then [L] stand before a line when the text that began it was bold or large; a line with
'   no text has no mark.
Imports System.IO
Imports System.Text

Friend Class PrinterOut
    Public Shared ReadOnly FilePath As String = Path.Combine(Path.GetDirectoryName(GetType(PrinterOut).Assembly.Location), "PrinterOut.txt")

    Private ReadOnly m_sDevice As String
    Private ReadOnly m_bEndOnIdle As Boolean
    Private m_bInJob As Boolean
    Private m_bInLine As Boolean

    ' bEndOnIdle: the device has no job of its own (it stays open all session), so a job starts with
    ' the first text and ends when the program's message loop next goes idle.
    Public Sub New(ByVal sDevice As String, ByVal bEndOnIdle As Boolean)
        m_sDevice = sDevice
        m_bEndOnIdle = bEndOnIdle
    End Sub

    ' Opens the "port": True when PrinterOut.txt can be appended to, else the reason in sError.
    Public Shared Function CanWrite(ByRef sError As String) As Boolean
        Try
            Append("")
            sError = ""
            Return True
        Catch ex As Exception
            sError = ex.Message
            Return False
        End Try
    End Function

    Public Sub BeginJob()
        EndJob()
        Append("==== " & m_sDevice & " ====" & vbLf)
        m_bInJob = True
        If m_bEndOnIdle Then AddHandler System.Windows.Forms.Application.Idle, AddressOf OnIdle
    End Sub

    Public Sub Text(ByVal s As String, ByVal bBold As Boolean, ByVal bLarge As Boolean)
        If Not m_bInJob Then BeginJob()
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        Do While i < s.Length
            Dim c As Char = s(i)
            If c = vbCr OrElse c = vbLf Then
                sb.Append(vbLf)
                m_bInLine = False
                If c = vbCr AndAlso i + 1 < s.Length AndAlso s(i + 1) = vbLf Then i += 1
            Else
                If Not m_bInLine Then
                    If bBold Then sb.Append("[B]")
                    If bLarge Then sb.Append("[L]")
                    m_bInLine = True
                End If
                sb.Append(c)
            End If
            i += 1
        Loop
        Append(sb.ToString)
    End Sub

    Public Sub EndJob()
        If m_bInLine Then Append(vbLf)
        m_bInLine = False
        m_bInJob = False
        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf OnIdle
    End Sub

    Private Sub OnIdle(ByVal sender As Object, ByVal e As EventArgs)
        EndJob()
    End Sub

    Private Shared Sub Append(ByVal s As String)
        File.AppendAllText(FilePath, s, New UTF8Encoding(False))
    End Sub
End Class
