Imports System.IO

Public Class MainMenuTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    ''' <summary>
    ''' 데이터백업 copies the database beside it; 종료 keeps the PC's options in Options\Options.txt.
    ''' </summary>
    <Fact>
    Public Sub TheBackupCopiesTheDatabaseAndClosingKeepsTheOptions()
        ' The backup is named dbMain_ plus today's yyyyMMdd, in DBS. Any older copy is deleted
        ' first so it can't pass the byte comparison.
        Dim sBackup As String = APP_Path & "\DBS\dbMain_" & Format(Now, "yyyyMMdd") & ".sdf"
        File.Delete(sBackup)
        SqlExecute("INSERT INTO options (code, detail) VALUES ('PDA핸드스캐너', '8907')")
        Dim main As FrmMain2 = TestSetup.MainMenu(0)

        Assert.True(TestSetup.ClosingMessageBoxes(Sub() main.MenuItem_Backup.PerformClick()))
        Assert.Equal(File.ReadAllBytes(APP_Path & "\DBS\dbMain.sdf"), File.ReadAllBytes(sBackup))

        TestSetup.CloseMainMenu(main)
        ' The option row leaves the database only after the menu has closed, so the line
        ' "PDA핸드스캐너|8907|" in Options.txt can only come from closing.
        SqlExecute("DELETE FROM options WHERE code = 'PDA핸드스캐너'")
        Assert.True(main.IsDisposed)
        Assert.Contains("PDA핸드스캐너|8907|", File.ReadAllLines(APP_Path & "\Options\Options.txt"))
        File.Delete(sBackup)
    End Sub

    ''' <summary>
    ''' The test prints of the printer the main menu opens for the option CmbPda.
    ''' </summary>
    <Theory>
    <InlineData(2, "==== AT970 ====" & vbLf & "meldebex AT970 TEST Prt" & vbLf)>
    <InlineData(3, "==== MC-8800p ====" & vbLf & "12345678912345678912345678912345" & vbLf & "가나다라마바사아자차가나다라마바사아자차" & vbLf)>
    Public Sub TheTestPrintPrintsOnThePdasPrinter(ByVal nPda As Integer, ByVal sLines As String)
        Dim main As FrmMain2 = TestSetup.MainMenu(nPda)
        ' The AT970 of CmbPda 2 is tested through MenuItem15; the other PDA uses MenuItem16.
        Dim sOut As String = TestSetup.Printed(Sub() If nPda = 2 Then main.MenuItem15.PerformClick() Else main.MenuItem16.PerformClick())
        TestSetup.CloseMainMenu(main)
        ' StartsWith requires the device header first, followed by exactly the test lines.
        Assert.StartsWith(sLines, sOut)
    End Sub
End Class
