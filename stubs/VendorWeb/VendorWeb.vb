' Stand-in for the maker's web hosts was.vendor.example and vendor-site.example, reached as an HTTP
' proxy (the program runs with http_proxy=http://127.0.0.1:8765): the roots PdaConnection reads,
' the version check FrmLogin.BugVerCheck posts to, and the install call and registration page of
' FrmCardRegist. Files beside this program: WithdrawnVersions.txt (one version a line) and
' Installs.txt (one line per install call: time, device, app code, version).
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Collections.Specialized

Public Module VendorWeb
    Public ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory

    Public Sub Main(ByVal args As String())
        Dim nPort As Integer = If(args.Length > 0, CInt(args(0)), 8765)
        Start(nPort)
        Console.WriteLine("VendorWeb: proxy http://127.0.0.1:" & nPort & "/, files in " & Dir)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Listens on the port and answers on a background thread. A proxied request line carries the
    ''' absolute URL of the host asked for, and Mono's HttpListener matches that host against the
    ''' prefix (a 127.0.0.1 prefix answers them 400), so the prefix takes any host name; Mono then
    ''' listens on all addresses.
    ''' </summary>
    Public Function Start(ByVal nPort As Integer) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & nPort & "/")
        listener.Start()
        Dim t As New Thread(Sub() Serve(listener))
        t.IsBackground = True
        t.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As HttpListener)
        Do While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Try
                Answer(ctx)
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
                ctx.Response.StatusCode = 500
            End Try
            ctx.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim req As HttpListenerRequest = ctx.Request
        Dim q As NameValueCollection = req.QueryString
        Dim sText As String
        Console.WriteLine(req.HttpMethod & " " & req.RawUrl)
        Select Case req.Url.Host & req.Url.AbsolutePath
            Case "was.vendor.example/", "vendor-site.example/"
                sText = "<html><body>" & req.Url.Host & "</body></html>"
            Case "was.vendor.example/api/get_bug_ver_check.php"
                Dim sBody As String = New StreamReader(req.InputStream, Encoding.UTF8).ReadToEnd()
                Dim sVer As String = System.Web.HttpUtility.ParseQueryString(sBody)("appver")
                Dim sFile As String = Path.Combine(Dir, "WithdrawnVersions.txt")
                Dim withdrawn As String() = If(File.Exists(sFile), File.ReadAllLines(sFile), New String() {})
                sText = If(Array.IndexOf(withdrawn, sVer) >= 0, "1", "0")
            Case "vendor-site.example/html/ProgramState/install.php"
                File.AppendAllText(Path.Combine(Dir, "Installs.txt"), String.Join(vbTab, Now.ToString("yyyy-MM-dd HH:mm:ss"), q("parm_user_mac"), q("parm_app_code"), q("parm_app_ver")) & Environment.NewLine)
                sText = "OK"
            Case "vendor-site.example/html/ProgramRegist/pda_rgst.php"
                sText = "<html><head><meta charset=""utf-8""><title>정품인증</title></head><body><h3>정품인증</h3>" &
                        "<p>단말기: " & WebUtility.HtmlEncode(q("parm_user_mac")) & "<br>프로그램: " & WebUtility.HtmlEncode(q("parm_app_code")) & "</p></body></html>"
            Case Else
                ctx.Response.StatusCode = 404
                sText = "Not Found"
        End Select
        Dim buf As Byte() = Encoding.UTF8.GetBytes(sText)
        ctx.Response.ContentType = "text/html; charset=utf-8"
        ctx.Response.ContentLength64 = buf.Length
        ctx.Response.OutputStream.Write(buf, 0, buf.Length)
    End Sub
End Module
