Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Module ModDownLoad

    ''' <summary>
    ''' Chunk size for each read from the response stream; VB sizes the array by upper bound, so
    ''' bTempBuffer holds 1025 bytes and the last byte is never filled.
    ''' </summary>
    Const BUFFERSIZE As Integer = 1024 * 1
    ''' <summary>
    ''' Start index in bTempBuffer for both the Read and the Write, so each chunk fills the buffer
    ''' from its start.
    ''' </summary>
    Const OFFSET As Integer = 0 'my offset applied to HTTP byte request

    ''' <summary>
    ''' Read once per chunk in DownLoad; this module only reads it, so once it is True every
    ''' DownLoad call stops after its first read and leaves an empty file.
    ''' </summary>
    Public g_IsStopDownload As Boolean = False

    ''' <summary>
    ''' Streams the whole HTTP response body into TORLAREX.CAB under APP_Path, chunk by chunk, and
    ''' records the outcome in modMain.g_bInternet.
    ''' </summary>
    Public Function DownLoad(ByVal sDownUrl As String) As Integer

        Dim bTempBuffer(BUFFERSIZE) As Byte
        Dim DownReadStream As IO.Stream
        Dim SinglebyteRead As Integer
        Dim BytesDown As Long
        Dim DownWriteFileStream As IO.FileStream
        Dim HTTPDownLoadWebRequest As System.Net.WebRequest
        Dim HTTPDownLoadWebResponse As System.Net.WebResponse
        Dim CodeBaseofFile As Long
        ' Assumed connected up front; only the Catch below sets it back to False.
        TORLAREX.modMain.g_bInternet = True
        Try
            '    ' Create a new WebRequest object to the mentioned URL.
            HTTPDownLoadWebRequest = System.Net.WebRequest.Create(sDownUrl)

            '    ' Request response:
            HTTPDownLoadWebResponse = HTTPDownLoadWebRequest.GetResponse

            '    ' Find the file size from the return stream
            CodeBaseofFile = HTTPDownLoadWebResponse.ContentLength

            '    ' open Stream from HTTP request
            DownReadStream = HTTPDownLoadWebResponse.GetResponseStream()

            ' FileMode.Create truncates any existing TORLAREX.CAB, so an interrupted download
            ' leaves a partial file rather than the old one.
            DownWriteFileStream = New IO.FileStream(APP_Path & "\TORLAREX.CAB", IO.FileMode.Create)

            ' Ends when Read returns 0 at end of stream or when the stop flag is set.
            Do
                '        ' read bytes from HTTP stream into receive buffer
                SinglebyteRead = DownReadStream.Read(bTempBuffer, OFFSET, BUFFERSIZE)

                '        ' send receive buffer bytes to file from File buffer
                If SinglebyteRead > 0 And Not g_IsStopDownload Then
                    DownWriteFileStream.Write(bTempBuffer, OFFSET, SinglebyteRead)
                    BytesDown += SinglebyteRead
                    ' Processes pending window messages between chunks so the form stays
                    ' responsive during this synchronous loop.
                    Application.DoEvents()
                Else
                    ' Closing here and again in Finally is harmless, since closing an already
                    ' closed stream or response does nothing.
                    DownWriteFileStream.Close()
                    DownReadStream.Close()
                    HTTPDownLoadWebResponse.Close()
                    Threading.Thread.Sleep(50)
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            ' Any failure, from the request through the file write, lands here with a single retry
            ' prompt.
            MessageBox.Show("인터넷 연결을 확인 후 재시도 하세요.", "인터넷 연결오류")
            modMain.g_bInternet = False
        Finally
            If DownWriteFileStream IsNot Nothing Then DownWriteFileStream.Close()
            If DownReadStream IsNot Nothing Then DownReadStream.Close()
            If HTTPDownLoadWebResponse IsNot Nothing Then HTTPDownLoadWebResponse.Close()
        End Try

    End Function

    ''' <summary>
    ''' Probes two URLs alternately until one answers; returns True on the first response, otherwise
    ''' retries for about 30 seconds, or gives up at the first failure when bBugVerCheck is True.
    ''' </summary>
    Public Function PdaConnection(ByVal sDownUrl As String, ByVal sDownUrl2 As String, Optional ByVal bBugVerCheck As Boolean = False) As Boolean

        Dim myHttpWebRequest As System.Net.WebRequest = Nothing
        Dim myHttpWebResponse As System.Net.WebResponse = Nothing

        Dim t1, t2, t3, Remainder As Integer

        PdaConnection = False
        modMain.g_bInternet = False
        ' Start time in milliseconds for the 30-second retry limit.
        t1 = Environment.TickCount
        '    ' Create a new WebRequest object to the mentioned URL.
        t3 = 0
        Do
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Try

                t3 += 1
                ' Odd attempts use sDownUrl and even ones use sDownUrl2: attempts 1, 2, 3 hit
                ' sDownUrl, sDownUrl2, sDownUrl.
                Remainder = t3 Mod 2

                If Remainder = 1 Then
                    myHttpWebRequest = System.Net.WebRequest.Create(sDownUrl)
                Else
                    myHttpWebRequest = System.Net.WebRequest.Create(sDownUrl2)
                End If


                myHttpWebResponse = myHttpWebRequest.GetResponse
            Catch ex As Exception
                If bBugVerCheck = True Then

                    If myHttpWebResponse IsNot Nothing Then
                        myHttpWebResponse.Close()
                    End If
                    If myHttpWebRequest IsNot Nothing Then
                        myHttpWebRequest.Abort()
                    End If
                    PdaConnection = False
                    modMain.g_bInternet = False
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Function
                End If

                t2 = Environment.TickCount

                ' Failures within 30000 ms fall through to retry; e.g. failing attempts spaced by
                ' the 5-second sleep keep retrying until one fails after 30 s, which ends the
                ' function with the error box.
                Select Case t2 - t1
                    Case Is < 30000

                    Case Else
                        If myHttpWebResponse IsNot Nothing Then
                            myHttpWebResponse.Close()
                        End If
                        If myHttpWebRequest IsNot Nothing Then
                            myHttpWebRequest.Abort()
                        End If
                        PdaConnection = False
                        modMain.g_bInternet = False
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        If bBugVerCheck = False Then
                            System.Windows.Forms.MessageBox.Show("인터넷이 연결되지 않았습니다." & vbCrLf & "인터넷 연결을 확인 하시고 다시 시도해 주세요.", "인터넷 연결 오류", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        End If
                        Exit Function

                End Select
            End Try
            ' The response is assigned only when GetResponse succeeds, so a non-Nothing value
            ' means a server answered.
            If myHttpWebResponse IsNot Nothing Then
                Exit Do
            Else
                If bBugVerCheck = False Then
                    System.Threading.Thread.Sleep(5000)
                End If
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Loop

        ' The response only proves connectivity; it is closed unread.
        If Not myHttpWebResponse Is Nothing Then
            myHttpWebResponse.Close()
        End If

        If myHttpWebRequest IsNot Nothing Then
            myHttpWebRequest.Abort()
        End If

        PdaConnection = True
        modMain.g_bInternet = True
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Function
End Module
