''' <summary>
''' On the form's first activation, sends the device ID, app code and version to a remote install
''' page, then loads a registration page into the embedded browser Web1 with the device ID, app code
''' and screen size. Tag serves as a one-time flag, so later activations send neither request.
''' </summary>
Public Class FrmCardRegist

    Private Const APP_CODE As String = "080"

    Private Sub FrmCardRegist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activated fires each time the form regains focus; Tag is set before navigating so
        ' re-entry skips both requests.
        If Me.Tag = "" Then
            Me.Tag = "Y"

            WebNavigate1()
            WebNavigate2()
        End If
    End Sub

    Private Sub FrmCardRegist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub WebNavigate1()

        Dim _BSSID As String = DeviceManager.GetDeviceID()
        Dim sParam As String = ""
        sParam &= "parm_user_mac=" & _BSSID
        sParam &= "&parm_app_code=" & APP_CODE
        ' Substring(5) drops the first five characters and throws if g_sVersion is shorter than
        ' five.
        sParam &= "&parm_app_ver=" & g_sVersion.Substring(5)

        Dim received As String

        Dim _url As String = "http://vendor-site.example/html/ProgramState/install.php?" & sParam

        Dim req As System.Net.HttpWebRequest = _
            DirectCast(System.Net.WebRequest.Create(_url), System.Net.HttpWebRequest)
        ' GetResponse blocks until the server answers and throws WebException on network failure
        ' or an error status, which is not caught here.
        Dim res2 As System.Net.HttpWebResponse = DirectCast(req.GetResponse(), System.Net.HttpWebResponse)

        Dim sr As New System.IO.StreamReader(res2.GetResponseStream())

        received = sr.ReadToEnd()
        sr.Close()
        res2.Close()

    End Sub

    Private Sub WebNavigate2()

        Dim sParam As String = ""
        sParam &= "parm_user_mac=" & DeviceManager.GetDeviceID()
        sParam &= "&parm_app_code=" & APP_CODE
        sParam &= "&parm_pc_name=PDA"
        sParam &= "&parm_os_type=500"
        sParam &= "&parm_screen_w=" & System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        sParam &= "&parm_screen_h=" & System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height

        ' Navigate returns at once and Web1 loads the page on its own.
        Web1.Navigate(New Uri("http://vendor-site.example/html/ProgramRegist/pda_rgst.php?" & sParam))
    End Sub
End Class
