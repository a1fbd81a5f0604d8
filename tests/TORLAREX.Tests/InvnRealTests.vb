Public Class InvnRealTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    ''' <summary>
    ''' 재고현황 shows a warehouse's saved stock in boxes of the product's pack (생수: 6) and pieces.
    ''' </summary>
    <Fact>
    Public Sub TheStockShowsInBoxesAndPieces()
        Dim dStock As Double = Val(GetSqlValue("SELECT qnt FROM invn_real WHERE pcode = '10004' AND scode = 2"))
        Dim frm As New FrmInvnReal
        frm.Show()
        frm.CmbStore.SelectedIndex = 1 '차량창고
        frm.TxtFind.Text = "생수"
        frm.btnMoveProSel.PerformClick()
        Dim row As DataRow = CType(frm.DGMain.DataSource, DataTable).Rows.Cast(Of DataRow).Single
        frm.Close()
        Assert.Equal("생수", row("상품명"))
        Assert.Equal(dStock, Val(row("박스")) * 6 + Val(row("낱개")))
        Assert.InRange(Val(row("낱개")), 0, 5)
    End Sub
End Class
