Imports System.IO

Public Class SilsaTests
    Public Sub New()
        ' TestSetup.Ready copies the test database and loads the options only on its first call,
        ' so every test here works on the same shared database.
        TestSetup.Ready()
    End Sub

    ''' <summary>
    ''' 재고실사 in 본창고: a count saved twice adds up; it is printed, exported and deleted.
    ''' </summary>
    <Fact>
    Public Sub ACountIsSavedPrintedExportedAndDeleted()
        SetOptionValue("Printer", 0)
        Dim frm As New FrmSilsa
        frm.Show()
        ' The same product is saved twice, with 5 and then 2, so the single grid row must show the
        ' sum 7 rather than two rows or only the last count.
        For Each sQty As String In {"5", "2"}
            frm.txtStorePro.Text = "사과주스"
            frm.btnStoreProSel.PerformClick()
            frm.txtStoreNum.Text = sQty
            frm.btnStoreSave.PerformClick()
        Next
        Dim rows As DataTable = CType(frm.DGStore.DataSource, DataTable)
        Assert.Equal("사과주스", rows.Rows(0)("상품명"))
        Assert.Equal("7", rows.Rows(0)("실사수량"))
        Dim sStock As String = GetSqlValue("SELECT qnt FROM invn_real WHERE pcode = '10003' AND scode = 1")
        Assert.Equal(sStock, rows.Rows(0)("현재고"))

        Dim sOut As String = TestSetup.Printed(Sub() frm.BtnPrt.PerformClick())
        Assert.Contains("재고실사내역", sOut)
        ' Each printed row is the name, 14 spaces, then the stock and the count each right-aligned
        ' in 5 characters; a stock of "12" prints as "   12    7".
        Assert.Contains(vbLf & "사과주스" & Space(14) & sStock.PadLeft(5) & "7".PadLeft(5) & vbLf, sOut)

        ' The Detail folder is listed before the export so that the export's file is the one new
        ' file; Single fails if the export adds none or more than one.
        Dim sBefore As String() = Directory.GetFiles(APP_Path & "\Detail")
        Assert.True(TestSetup.ClosingMessageBoxes(Sub() frm.MenuItem14.PerformClick())) '보내기
        Dim sHtml As String = Directory.GetFiles(APP_Path & "\Detail").Except(sBefore).Single
        Assert.Contains("> 사과주스</td>", File.ReadAllText(sHtml, System.Text.Encoding.GetEncoding(949)))

        frm.DGStore.CurrentRowIndex = 0
        ' With row 0 selected, the delete must empty both the grid and the saved count rows in
        ' invn_chk.
        frm.BtnDel.PerformClick()
        Assert.Equal(0, CType(frm.DGStore.DataSource, DataTable).Rows.Count)
        Assert.Equal("0", GetSqlValue("SELECT COUNT(*) FROM invn_chk WHERE pcode = '10003'"))
        frm.Close()
    End Sub
End Class
