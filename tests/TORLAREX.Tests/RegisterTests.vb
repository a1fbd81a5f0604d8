Imports System.Windows.Forms

Public Class RegisterTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    <Fact>
    Public Sub ACustomerRegisteredIsFoundOnTheSaleSideAndItsCodeIsTakenAfter()
        Dim frm As New FrmComp
        frm.Show()
        ' Code 9901 must be free before the save and taken after it.
        Assert.False(frm.Comp_Check("9901"))
        frm.TxtCode.Text = "9901"
        frm.TxtName.Text = "하늘상회"
        frm.BtnSave.PerformClick()
        Assert.True(frm.Comp_Check("9901"))
        frm.Close()
        ' FrmEntry's 매출 page searches with m_sTranBuySale 3
        Assert.Equal(1, Load_Customer(New DataGrid, "하늘상회", 3))
    End Sub

    <Fact>
    Public Sub AProductRegisteredHasAZeroStockRowInEveryWarehouseAndItsCodeIsTakenAfter()
        Dim frm As New FrmProduct
        frm.Show()
        Assert.False(frm.Prod_Check("99001"))
        frm.TxtCode.Text = "99001"
        frm.TxtName.Text = "하늘우유"
        frm.TxtSalePrice.Text = "1500"
        frm.BtnSave.PerformClick()
        Assert.True(frm.Prod_Check("99001"))
        frm.Close()
        ' The product must have one zero-quantity stock row for each warehouse, so the two counts
        ' must match.
        Assert.Equal(GetSqlValue("SELECT COUNT(*) FROM storehouse"), GetSqlValue("SELECT COUNT(*) FROM invn_real WHERE pcode = @p0 AND qnt = 0", "99001"))
    End Sub
End Class
