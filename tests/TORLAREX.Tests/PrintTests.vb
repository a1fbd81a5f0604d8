''' <summary>
''' The receivables slip (FrmMisu) printed on each printer family, as the user does: search, then 인쇄.
''' </summary>
Public Class PrintTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    ''' <summary>
    ''' The printer option is set, the receivables list is searched, and the first cell of its first
    ''' row must appear in the printed slip. The output is returned so each test can check the
    ''' family's marker.
    ''' </summary>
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
        ' Options 12 and 18 both print under the STM header.
        Assert.StartsWith("==== STM ====", PrintMisu(18))
    End Sub

    <Fact>
    Public Sub AT970PrintsTheReceivables()
        ' The main menu opened with CmbPda 2 must be open while option 10 prints. That output is
        ' checked for its "[L]최종미수현황" line.
        Dim main As FrmMain2 = TestSetup.MainMenu(2)
        Assert.Contains("[L]최종미수현황", PrintMisu(10))
        TestSetup.CloseMainMenu(main)
    End Sub

    <Fact>
    Public Sub MC8800pPrintsTheReceivables()
        ' The MC-8800p slip needs the main menu opened with CmbPda 3.
        Dim main As FrmMain2 = TestSetup.MainMenu(3)
        Assert.Contains("==== MC-8800p ====", PrintMisu(16))
        TestSetup.CloseMainMenu(main)
    End Sub
End Class
