''' <summary>
''' Drives FrmMove as a user would, moving stock from warehouse 1 (본창고) to 2 (차량창고), and checks the
''' invn_move rows and invn_real quantities. Stock and MoveRow read the current figures. Move fills
''' and saves the form and returns it still open, so a test can then delete, print or close. Each
''' test compares against figures read before it acts, so rows left by other tests in the shared
''' database don't matter. AnEditedPieceCountIsAddedToTheTotalRow writes stock itself, so it removes
''' its rows and puts both warehouses' stock back afterwards.
''' </summary>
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
        ' Out-store index 0 and in-store index 1 are the warehouses queried as scode 1 and 2.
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
        ' The second move has an empty box count, so it moves 3 pieces only. Today's single row
        ' grows by 8 + 3 = 11 pieces but by just 1 box.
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
        ' The first row in descending code order is the move just saved.
        Dim sCode As String = GetSqlValue("SELECT code FROM invn_move WHERE pcode = '10003' ORDER BY code DESC")
        For i As Integer = 0 To frm.DGMove.VisibleRowCount - 1
            ' Column 11 of the grid holds the move's code. The matching row is made current so
            ' BtnDel deletes that move.
            If frm.DGMove(i, 11).ToString = sCode Then frm.DGMove.CurrentCell = New System.Windows.Forms.DataGridCell(i, 1)
        Next
        frm.BtnDel.PerformClick()
        frm.Close()
        Assert.Equal("0", GetSqlValue("SELECT COUNT(*) FROM invn_move WHERE code = @p0", sCode))
        Assert.Equal(dOut, Stock("10003", 1))
        Assert.Equal(dIn, Stock("10003", 2))
    End Sub

    ''' <summary>
    ''' More moves than the list shows: a piece count changed on the pad (3 pieces more) is added
    ''' to the total row, the last.
    ''' </summary>
    <Fact>
    Public Sub AnEditedPieceCountIsAddedToTheTotalRow()
        Dim dOut As Double = Stock("10001", 1), dIn As Double = Stock("10001", 2)
        For i As Integer = 1 To 10
            ' Ten one-piece moves dated 2001-01-01 give the list more rows than it shows. The
            ' fixed date lets the cleanup delete exactly these rows.
            SqlExecute("INSERT INTO invn_move (scode_o, scode_o_name, scode_i, scode_i_name, pcode, pname, boxqnt, piceqnt, qnt, price, dealdate, ucode) VALUES (1, '본창고', 2, '차량창고', '10001', '참깨라면', 0, 1, 1, 900, '2001-01-01', @p0)", g_sUsercode)
        Next
        Dim frm As New FrmMove
        frm.Show()
        ' The last data row is the total row. Its pieces (column 3) and quantity (column 4) are
        ' read before the edit.
        Dim nLast As Integer = CType(frm.DGMove.DataSource, DataTable).Rows.Count - 1
        Dim dPice As Double = Val(frm.DGMove(nLast, 3).ToString), dQnt As Double = Val(frm.DGMove(nLast, 4).ToString)
        Dim nRow As Integer = 0
        ' Column 8 holds the product code. The first 10001 row is edited.
        While frm.DGMove(nRow, 8).ToString <> "10001"
            nRow += 1
        End While
        ' While the timer runs, the pad that opens for column 3 is answered with 4. A one-piece
        ' row becomes 4, so 3 pieces are added.
        Using tmr As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim pad As FrmNum = System.Windows.Forms.Application.OpenForms.OfType(Of FrmNum)().FirstOrDefault()
                                     If pad Is Nothing Then Return
                                     pad.TxtNum.Text = "4"
                                     pad.BtnApply.PerformClick()
                                 End Sub
            tmr.Start()
            frm.DGMove.CurrentCell = New System.Windows.Forms.DataGridCell(nRow, 3)
        End Using
        Dim sTotal As String = frm.DGMove(nLast, 1).ToString & " " & frm.DGMove(nLast, 3).ToString & " " & frm.DGMove(nLast, 4).ToString
        frm.Close()
        SqlExecute("DELETE FROM invn_move WHERE pcode = '10001' AND dealdate = '2001-01-01'")
        ' The edit changed the stock, so both warehouses' quantities are written back from the
        ' figures read at the start.
        SqlExecute("UPDATE invn_real SET qnt = @p0 WHERE pcode = '10001' AND scode = 1", dOut)
        SqlExecute("UPDATE invn_real SET qnt = @p0 WHERE pcode = '10001' AND scode = 2", dIn)
        Assert.Equal("합계 " & (dPice + 3) & " " & (dQnt + 3), sTotal)
    End Sub

    <Fact>
    Public Sub TheTickedMovesPrintOnBluebirdAndStm()
        Dim frm As FrmMove = Move("10002", "", "1")
        ' Option 0 is Bluebird and 12 is STM. The option is set back to 0 before the form closes.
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
