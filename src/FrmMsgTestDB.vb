''' <summary>
''' Shown by FrmLogin when DBS\dbMain.sdf is missing: offers the test data (FrmLogin.TestDBCreate).
''' </summary>
Public Class FrmMsgTestDB

    Private Sub BtnTestDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTestDB.Click
        FrmLogin.TestDBCreate()
        Me.Close()
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
End Class
