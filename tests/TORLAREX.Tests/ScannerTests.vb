Imports System.Windows.Forms
Imports System.Reflection

Public Class ScannerTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    <Fact>
    Public Sub AScannedBarcodeShowsItsProductAndStockPerWarehouse()
        Dim frm As New FrmBcode
        frm.Show()
        ' This barcode is product 10002 (매운라면). The Enter key press sent through OnKeyPress runs
        ' the lookup.
        frm.TxtBcode.Text = "8801000000028"
        ' the scanner's Enter
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.TxtBcode, {New KeyPressEventArgs(Chr(13))})
        Assert.Equal("매운라면", frm.LabName.Text)
        Assert.Equal("900", frm.LabSalePrice.Text)
        ' DGStore must have one row for each invn_real row of 10002.
        Assert.Equal(CInt(GetSqlValue("SELECT COUNT(*) FROM invn_real WHERE pcode = '10002'")), CType(frm.DGStore.DataSource, DataTable).Rows.Count)
        frm.Close()
    End Sub
End Class
