Public Class OptionsTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    <Fact>
    Public Sub ASavedOptionIsKeptAndLoaded()
        Dim frm As New FrmOptions
        frm.Show()
        Dim row As DataRow = CType(frm.DGOptions.DataSource, DataTable).Select("code = 'PrtBlank'")(0)
        Assert.Equal(OPT_PrtBlank, row("detail"))
        row("detail") = "5"
        frm.BtnSave.PerformClick()
        frm.Close()
        Assert.Equal("5", OPT_PrtBlank)
        Assert.Equal("5", GetOptionValue("PrtBlank", "3"))
        SetOptionValue("PrtBlank", "3")
        Option_Check()
    End Sub
End Class
