Imports System.IO
Imports System.Windows.Forms

Public Class LoginTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    ''' <summary>
    ''' A first start: no database, the demo question answered No, 로그인 offers the test data
    ''' (FrmMsgTestDB, answered Yes); then a wrong password is refused and ADMIN logs in.
    ''' The shared database is moved aside meanwhile (its connection stays open on it) and back.
    ''' </summary>
    <Fact>
    Public Sub AFirstStartMakesTheTestDataAndAdminLogsIn()
        Dim sDB As String = APP_Path & "\DBS\dbMain.sdf"
        File.Move(sDB, sDB & ".keep")
        Try
            Dim frm As FrmLogin = Global.TORLAREX.My.MyProject.Forms.FrmLogin ' the instance Main runs and FrmMsgTestDB fills
            Assert.True(TestSetup.ClosingMessageBoxes(Sub() frm.Show(), "No"))

            Dim tmr As New Timer With {.Interval = 200}
            AddHandler tmr.Tick, Sub()
                                     For Each f As FrmMsgTestDB In Application.OpenForms.OfType(Of FrmMsgTestDB).ToList
                                         tmr.Stop()
                                         f.BtnTestDB.PerformClick()
                                     Next
                                 End Sub
            tmr.Start()
            TestSetup.ClosingMessageBoxes(Sub() frm.Btnlogin.PerformClick(), "Yes")
            tmr.Dispose()
            Assert.Equal(File.ReadAllBytes(APP_Path & "\TestDBS\dbMain.sdf"), File.ReadAllBytes(sDB))
            Assert.Equal("ADMIN", frm.txtID.Text)

            frm.txtPass.Text = "1234"
            Assert.True(TestSetup.ClosingMessageBoxes(Sub() frm.Btnlogin.PerformClick()))
            Assert.Empty(Application.OpenForms.OfType(Of FrmMain2))

            frm.txtPass.Text = ""
            frm.Btnlogin.PerformClick()
            Dim main As FrmMain2 = Application.OpenForms.OfType(Of FrmMain2).Single
            Assert.Equal("관리자", main.TxtUser.Text)
            Assert.Equal("한빛유통", main.TxtConTime.Text)
            TestSetup.CloseMainMenu(main)
        Finally
            File.Delete(sDB)
            File.Move(sDB & ".keep", sDB)
        End Try
    End Sub
End Class
