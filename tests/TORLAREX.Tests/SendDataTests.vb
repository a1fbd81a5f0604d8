Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

Public Class SendDataTests
    Public Sub New()
        TestSetup.Ready()
        ' The PC's address is the option the login reads (FrmLogin.Edit_OS_Desin), OS type CE.
        SetOptionValue("ActiveSKComIP", "127.0.0.1")
        ' The login form sets the PC address through Edit_OS_Desin, which isn't public, so it is
        ' called by reflection. The pixel and OS boxes are given index 0 and CE first.
        Using login As New FrmLogin
            login.CmbPicel.SelectedIndex = 0
            login.cmbOSType.Items.Add("CE")
            login.cmbOSType.SelectedIndex = 0
            GetType(FrmLogin).GetMethod("Edit_OS_Desin", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(login, Nothing)
        End Using
    End Sub

    <Fact>
    Public Sub SentRowsReachThePcAndAreDeletedAfterwards()
        SqlExecute("INSERT INTO sale (ccode, cname, pcode, pname, qnt, price, total, dealdate) VALUES ('1001', '가나마트', '10001', '전송시험', 2, 800, 1600, '2030-05-05')")
        SqlExecute("INSERT INTO receive (ccode, dealdate, price, dc) VALUES ('1001', '2030-05-05', 1000, 0)")
        ' Any earlier received file is removed, so the checks read only this send.
        File.Delete(PcServer.Server.FilePath)
        ' PcServer.Server plays the PC program on a loopback listener at port 25030.
        Dim listener As New TcpListener(IPAddress.Loopback, 25030)
        listener.Start()
        ' Stopping the listener ends a wait that no send came to.
        Dim pc As New Thread(Sub()
                                 Try
                                     ' Serve runs on its own thread so this thread can call
                                     ' SendData. The SocketException raised when Stop ends a wait
                                     ' is caught and dropped.
                                     PcServer.Server.Serve(listener)
                                 Catch ex As SocketException
                                 End Try
                             End Sub)
        pc.Start()
        Dim frm As New FrmSendData
        frm.Show()
        Try
            Assert.True(frm.SendData())
            ' Join waits until Serve returns, so the received file is complete before it is read.
            pc.Join()
            Dim sReceived As String = File.ReadAllText(PcServer.Server.FilePath)
            Assert.Contains(vbTab & "가나마트" & vbTab, sReceived)
            Assert.Contains(vbTab & "전송시험" & vbTab, sReceived)
            Assert.Contains("[receive]", sReceived)

            frm.DeleteSent()
            ' After DeleteSent, sale and receive must both be empty, not just the two rows
            ' inserted here.
            Assert.Equal("0", GetSqlValue("SELECT COUNT(*) FROM sale"))
            Assert.Equal("0", GetSqlValue("SELECT COUNT(*) FROM receive"))
        Finally
            listener.Stop()
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NoAnswerWhenThePcProgramIsNotRunning()
        Dim frm As New FrmSendData
        frm.Show()
        ' No listener is started here, so SendData must return False and show the
        ' could-not-connect message.
        Assert.False(frm.SendData())
        Assert.Equal("PC 프로그램에 연결할 수 없습니다.", frm.LblResult.Text)
        frm.Close()
    End Sub
End Class
