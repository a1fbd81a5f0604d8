' Stand-in for the PC program that takes the data the PDA sends with modTransServer.GetTransDate
' (데이터전송삭제, FrmSendData). It listens on 127.0.0.1:25030 and, for each connection: reads the
' message up to its last line [END], appends it to PcReceived.txt beside this program under a line
' "==== <date> ====", answers with that date (yyyy-MM-dd HH:mm:ss), waits for the PDA's "000"
' (it acknowledges every piece it reads) and closes, which ends the PDA's wait for the answer.
' Text goes both ways in the default code page, as modTransServer sends and reads it.
' Run: mono PcServer.exe (stop with Ctrl+C).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module Server
    Public ReadOnly FilePath As String = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "PcReceived.txt")

    Public Sub Main()
        Dim listener As New TcpListener(IPAddress.Loopback, 25030)
        listener.Start()
        Console.WriteLine("127.0.0.1:25030 -> " & FilePath)
        Do
            Serve(listener)
        Loop
    End Sub

    ''' <summary>
    ''' Takes one connection's message and answers it.
    ''' </summary>
    Public Sub Serve(ByVal listener As TcpListener)
        Using client As TcpClient = listener.AcceptTcpClient()
            Dim ns As NetworkStream = client.GetStream()
            Dim buf(20479) As Byte
            Dim received As New MemoryStream
            Dim sMsg As String = ""
            Do Until sMsg.EndsWith("[END]" & vbCrLf)
                Dim n As Integer = ns.Read(buf, 0, buf.Length)
                If n < 1 Then Return
                received.Write(buf, 0, n)
                sMsg = Encoding.Default.GetString(received.ToArray())
            Loop

            Dim sDate As String = Now.ToString("yyyy-MM-dd HH:mm:ss")
            File.AppendAllText(FilePath, "==== " & sDate & " ====" & vbCrLf & sMsg)
            Console.WriteLine(sDate & ": " & received.Length & " bytes")
            Dim answer() As Byte = Encoding.Default.GetBytes(sDate)
            ns.Write(answer, 0, answer.Length)

            Dim nAck As Integer = 0
            Do While nAck < 3
                Dim n As Integer = ns.Read(buf, 0, 3 - nAck)
                If n < 1 Then Exit Do
                nAck += n
            Loop
        End Using
    End Sub
End Module
