' Sends a request string over TCP to the server at g_sActiveSKComIP and collects the reply as text
' in the default encoding. GetTransDate uses port 25030 and blocks until the exchange ends, while
' GetTransDate2 uses 25031 and returns at once, leaving the read running. Both start an
' asynchronous read before SendData writes, and DoRead appends each chunk to ReturnData and then
' starts the next read. Client, ReturnData, ReturnInt, ReadDecoder and readBuffer are module-wide,
' so only one exchange can run at a time, and each new call resets them.
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Module modTransServer
    ''' <summary>
    ''' PDA OS종류(15: XP, 31: WM)
    ''' </summary>
    ''' <remarks></remarks>
    Public g_iPDAOSType As Integer

    ''' <summary>
    ''' 현재 접속 IP주소
    ''' </summary>
    ''' <remarks></remarks>
    Public g_sActiveSKComIP As String

    ''' <summary>
    ''' g_sCustNonMsg
    ''' </summary>
    ''' <remarks></remarks>
    Public Const g_sCustNonMsg As String = "거래처를 입력해 주십시요"

    ''' <summary>
    ''' g_sProNonMsg
    ''' </summary>
    ''' <remarks></remarks>
    Public Const g_sProNonMsg As String = "상품를 입력해 주십시요"

    ''' <summary>
    ''' g_sResultCustNon
    ''' </summary>
    ''' <remarks></remarks>
    Public Const g_sResultCustNon As String = "검색된 거래처가 없습니다"

    ''' <summary>
    ''' g_sResultProNon
    ''' </summary>
    ''' <remarks></remarks>
    Public Const g_sResultProNon As String = "검색된 상품이 없습니다"

    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds READ_BUFFER_SIZE + 1 bytes, while each read
    ''' fills at most READ_BUFFER_SIZE.
    ''' </summary>
    Private readBuffer() As Byte = New Byte(READ_BUFFER_SIZE) {}
    Const READ_BUFFER_SIZE As Integer = 20480

    Const PORT_NUM As Integer = 25030

    Const PORT_NUM2 As Integer = 25031

    Dim Client As TcpClient

    Dim ReturnData As String

    Dim ReturnInt As Integer

    Dim ReadDecoder As System.Text.Decoder

    'GetTransDate2
    Public Function GetTransDate2(ByVal sendMsg As String) As String
        Try
            GetTransDate2 = ""
            ReturnData = ""
            ReturnInt = 0
            ReadDecoder = System.Text.Encoding.Default.GetDecoder()

            Dim ServerEP As IPEndPoint = New IPEndPoint(IPAddress.Parse(g_sActiveSKComIP), PORT_NUM2)
            Client = New TcpClient()

            Client.Connect(ServerEP)
            Client.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, Client)

            SendData(sendMsg)

        Catch ex As Exception
            ' Returns the text of a Boolean: "True" if no reply had arrived yet, "False"
            ' otherwise.
            GetTransDate2 = CStr(ReturnData = "")
            If Client IsNot Nothing Then Client.Close()
        Finally
        End Try

    End Function

    'GetTransDate
    Public Function GetTransDate(ByVal sendMsg As String) As String
        Try
            ReturnData = ""
            ReturnInt = 0
            ReadDecoder = System.Text.Encoding.Default.GetDecoder()

            Dim ServerEP As IPEndPoint = New IPEndPoint(IPAddress.Parse(g_sActiveSKComIP), PORT_NUM)
            Client = New TcpClient()

            Client.Connect(ServerEP)
            Client.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, Client)

            SendData(sendMsg)

            ' Spins until ReturnInt becomes 1. That happens when the server closes the connection,
            ' a send fails or DoRead hits an error, and ReturnData then holds the whole reply.
            Do While ReturnInt <= 0
            Loop

            GetTransDate = ReturnData

        Catch ex As Exception
            GetTransDate = CStr(ReturnData = "")
        Finally
            If Client IsNot Nothing Then Client.Close()
        End Try

    End Function

    'SendData
    Private Sub SendData(ByVal data As String)
        Try
            Dim sendBuf() As Byte = Nothing
            Dim ns As Stream = Nothing

            ns = Client.GetStream()

            sendBuf = System.Text.Encoding.Default.GetBytes(data.ToCharArray())

            ns.Write(sendBuf, 0, sendBuf.Length)
        Catch ex As Exception
            ReturnInt = 1
        End Try
    End Sub

    'DoRead
    Private Sub DoRead(ByVal Result As IAsyncResult)
        Dim ReadClient As TcpClient = CType(Result.AsyncState, TcpClient)

        Try
            Dim numberOfBytesRead As Integer = ReadClient.GetStream().EndRead(Result)
            ' Zero bytes means the peer closed the stream, which ends the exchange and releases
            ' GetTransDate's wait.
            If (numberOfBytesRead < 1) Then
                ReturnInt = 1
                ReadClient.Close()
                Exit Sub
            End If

            Dim chars(numberOfBytesRead) As Char
            ' The shared Decoder keeps an incomplete multibyte character from one chunk and
            ' completes it with the next, so a character split across two reads is not garbled.
            Dim charCount As Integer = ReadDecoder.GetChars(readBuffer, 0, numberOfBytesRead, chars, 0)
            ReturnData += New String(chars, 0, charCount)

            ReadClient.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, ReadClient)

            ' Each received chunk is answered with "000" once the next read has been started.
            SendData("000")

        Catch ex As ObjectDisposedException
            ' The connection was already closed by its own exchange.
        Catch ex As Exception
            ' Any other read error ends the whole application, not just this exchange.
            ReturnInt = 1
            System.Windows.Forms.Application.Exit()
        End Try

    End Sub

End Module
