Public Class MoveTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    Private Shared Function Stock(ByVal sPcode As String, ByVal nScode As Integer) As Double
        Return Val(GetSqlValue("SELECT qnt FROM invn_real WHERE pcode = @p0 AND scode = @p1", sPcode, nScode))
    End Function

    Private Shared Function MoveRow(ByVal sPcode As String, ByVal sField As String) As Double
        Return Val(GetSqlValue("SELECT " & sField & " FROM invn_move WHERE scode_o = 1 AND scode_i = 2 AND pcode = @p0 AND dealdate = @p1", sPcode, Format(Now, "yyyy-MM-dd")))
    End Function

    ''' <summary>
    ''' Opens FrmMove and saves a move from 본창고 to 차량창고 as a user would.
    ''' </summary>
    Private Shared Function Move(ByVal sPcode As String, ByVal sBox As String, ByVal sPice As String) As FrmMove
        Dim frm As New FrmMove
        frm.Show()
        frm.CmbOutStore.SelectedIndex = 0
        frm.CmbInStore.SelectedIndex = 1
        frm.txtMoveProCode.Text = sPcode
        frm.txtMovePro.Text = "상품"
        frm.TxtBox.Text = sBox
        frm.txtMoveNum.Text = sPice
        frm.btnMoveSave.PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub ASecondMoveTheSameDayAddsToTheRowAndBothMoveStock()
        Dim dOut As Double = Stock("10004", 1), dIn As Double = Stock("10004", 2)
        Dim dRow As Double = MoveRow("10004", "qnt"), dBox As Double = MoveRow("10004", "boxqnt")
        Move("10004", "1", "2").Close()           ' 1 box of 6 + 2 = 8
        Move("10004", "", "3").Close()
        Assert.Equal(dRow + 11, MoveRow("10004", "qnt"))
        Assert.Equal(dBox + 1, MoveRow("10004", "boxqnt"))
        Assert.Equal(dOut - 11, Stock("10004", 1))
        Assert.Equal(dIn + 11, Stock("10004", 2))
    End Sub

    <Fact>
    Public Sub DeletingAMoveGivesTheStockBack()
        Dim dOut As Double = Stock("10003", 1), dIn As Double = Stock("10003", 2)
        Dim frm As FrmMove = Move("10003", "", "5")
        Dim sCode As String = GetSqlValue("SELECT code FROM invn_move WHERE pcode = '10003' ORDER BY code DESC")
        For i As Integer = 0 To frm.DGMove.VisibleRowCount - 1
            If frm.DGMove(i, 11).ToString = sCode Then frm.DGMove.CurrentCell = New System.Windows.Forms.DataGridCell(i, 1)
        Next
        frm.BtnDel.PerformClick()
        frm.Close()
        Assert.Equal("0", GetSqlValue("SELECT COUNT(*) FROM invn_move WHERE code = @p0", sCode))
        Assert.Equal(dOut, Stock("10003", 1))
        Assert.Equal(dIn, Stock("10003", 2))
    End Sub

    <Fact>
    Public Sub TheTickedMovesPrintOnBluebirdAndStm()
        Dim frm As FrmMove = Move("10002", "", "1")
        SetOptionValue("Printer", 0)
        Dim sBluebird As String = TestSetup.Printed(Sub() frm.BtnPrt.PerformClick())
        SetOptionValue("Printer", 12)
        Dim sStm As String = TestSetup.Printed(Sub() frm.BtnPrt.PerformClick())
        SetOptionValue("Printer", 0)
        frm.Close()
        Assert.Contains("==== Bluebird ====", sBluebird)
        Assert.Contains("재고이동내역", sBluebird)
        Assert.Contains("==== STM ====", sStm)
        Assert.Contains("차량창고", sStm)
    End Sub
End Class
