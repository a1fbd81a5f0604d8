''' <summary>
''' The receivables slip (FrmMisu) printed on each printer family, as the user does: search, then 인쇄.
''' </summary>
Public Class PrintTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    Private Function PrintMisu(ByVal nPrinter As Integer) As String
        SetOptionValue("Printer", nPrinter)
        Dim frm As New FrmMisu
        frm.Show()
        frm.btnSearch.PerformClick()
        Dim sFirst As String = frm.DGMain.Item(0, 0).ToString
        Dim sOut As String = TestSetup.Printed(Sub() frm.BtnPrt.PerformClick())
        frm.Close()
        Assert.Contains(sFirst, sOut)
        Return sOut
    End Function

    <Fact>
    Public Sub BluebirdPrintsTheReceivables()
        Assert.StartsWith("==== Bluebird ====", PrintMisu(0))
    End Sub

    <Fact>
    Public Sub StmPrintsTheReceivables()
        Assert.StartsWith("==== STM ====", PrintMisu(12))
        Assert.StartsWith("==== STM ====", PrintMisu(18))
    End Sub

    <Fact>
    Public Sub AT970PrintsTheReceivables()
        print = New PrinterDLL_Net.Printer(New FrmMain2)
        print.PrnDef_PowerSet(True)
        print.PrnDef_OpenEx()
        Assert.Contains("[L]최종미수현황", PrintMisu(10))
        print.Printer_Close()
    End Sub

    <Fact>
    Public Sub MC8800pPrintsTheReceivables()
        dllPrinter = New M3PosDllNet.M3PosPrinterNet
        dllPrinter.Init_Printer(IntPtr.Zero, "COM2:", 9600)
        Assert.Contains("==== MC-8800p ====", PrintMisu(16))
        dllPrinter.Close_Printer()
    End Sub
End Class
