Public Class BasicTests
    Public Sub New()
        TestSetup.Ready()
        g_nOcode = 1 ' the user's office, as the login leaves it
    End Sub

    ''' <summary>
    ''' 기초관리 looks up customers, or products with their sale price; none found is told.
    ''' </summary>
    <Fact>
    Public Sub TheLookupFindsCustomersAndProducts()
        Dim frm As New FrmBasic
        frm.Show()
        frm.TxtFind.Text = "마트"
        frm.BtnSelect.PerformClick()
        Dim rows As DataTable = CType(frm.DGMain.DataSource, DataTable)
        Assert.Equal({"1001", "가나마트"}, {rows.Rows(0)(0), rows.Rows(0)(1)})
        Assert.Equal(1, rows.Rows.Count)

        frm.CmbGubun.SelectedIndex = 1
        frm.TxtFind.Text = "라면"
        frm.BtnSelect.PerformClick()
        rows = CType(frm.DGMain.DataSource, DataTable)
        Assert.Equal({"참깨라면 800", "매운라면 900"}, rows.Rows.Cast(Of DataRow).Select(Function(r) r(1) & " " & r(3)))

        ' A hidden product is not listed, whichever search term it matches.
        SqlExecute("UPDATE product_m SET hidden = 1 WHERE name = '참깨라면'")
        frm.BtnSelect.PerformClick()
        SqlExecute("UPDATE product_m SET hidden = 0 WHERE name = '참깨라면'")
        rows = CType(frm.DGMain.DataSource, DataTable)
        Assert.Equal({"매운라면 900"}, rows.Rows.Cast(Of DataRow).Select(Function(r) r(1) & " " & r(3)))

        frm.TxtFind.Text = "없는상품"
        Assert.True(TestSetup.ClosingMessageBoxes(Sub() frm.BtnSelect.PerformClick()))
        frm.Close()
    End Sub
End Class
