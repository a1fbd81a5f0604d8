Imports System.Windows.Forms
Imports System.IO
Imports System.Net
Imports System.Reflection

''' <summary>
''' The maker's web service through the stand-in stubs/VendorWeb, reached as the program reaches it:
''' WebRequest goes through the proxy (here WebRequest.DefaultWebProxy; the program gets it from
''' http_proxy).
''' </summary>
Public Class VendorWebTests
    Implements IDisposable

    Private ReadOnly m_Listener As HttpListener
    Private ReadOnly m_OldProxy As IWebProxy = WebRequest.DefaultWebProxy

    Public Sub New()
        TestSetup.Ready()
        Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim nPort As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        m_Listener = VendorWeb.VendorWeb.Start(nPort)
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & nPort)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WebRequest.DefaultWebProxy = m_OldProxy
        m_Listener.Close()
        File.Delete(Path.Combine(VendorWeb.VendorWeb.Dir, "WithdrawnVersions.txt"))
    End Sub

    ''' <summary>
    ''' FrmLogin.BugVerCheck as the login screen runs it; bShown tells whether its message box showed.
    ''' </summary>
    Private Function BugVerCheck(ByRef bShown As Boolean) As Boolean
        Dim bResult As Boolean
        bShown = TestSetup.ClosingMessageBoxes(Sub() bResult = GetType(FrmLogin).GetMethod("BugVerCheck", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New FrmLogin, Nothing))
        Return bResult
    End Function

    <Fact>
    Public Sub TheVersionCheckLetsACurrentVersionGoOn()
        File.WriteAllText(Path.Combine(VendorWeb.VendorWeb.Dir, "WithdrawnVersions.txt"), "0.9.0.0" & vbLf)
        Dim bShown As Boolean
        Assert.True(InternetConn(True, True))
        Assert.False(BugVerCheck(bShown))
        Assert.False(bShown)
    End Sub

    <Fact>
    Public Sub TheVersionCheckStopsAWithdrawnVersion()
        File.WriteAllText(Path.Combine(VendorWeb.VendorWeb.Dir, "WithdrawnVersions.txt"), GetType(FrmLogin).Assembly.GetName.Version.ToString & vbLf)
        Dim bShown As Boolean
        Assert.True(BugVerCheck(bShown))
        Assert.True(bShown)
    End Sub

    ''' <summary>
    ''' FrmCardRegist sends its install call when it is first activated (raised here as the
    ''' window system raises it).
    ''' </summary>
    <Fact>
    Public Sub TheRegistrationScreenSendsTheInstallCall()
        Dim sFile As String = Path.Combine(VendorWeb.VendorWeb.Dir, "Installs.txt")
        Dim nBefore As Integer = If(File.Exists(sFile), File.ReadAllLines(sFile).Length, 0)
        Dim frm As New FrmCardRegist
        frm.Show()
        GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {EventArgs.Empty})
        frm.Close()
        Dim lines As String() = File.ReadAllLines(sFile)
        Assert.Equal(nBefore + 1, lines.Length)
        Assert.EndsWith(vbTab & DeviceManager.GetDeviceID() & vbTab & "080" & vbTab & "1.0.0", lines(lines.Length - 1))
    End Sub
End Class
