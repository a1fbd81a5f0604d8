Imports System.Windows.Forms
Imports System.IO

Public Class CardTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    <Fact>
    Public Sub AnAT970SwipeFillsTheCardDialog()
        Dim card As FrmCreditCard = Global.TORLAREX.My.MyProject.Forms.FrmCreditCard ' the default instance GetMSRData fills
        card.Show()
        Dim main As New FrmMain2
        ' Only track 2 is given. The card number is expected as the digits before "=" and the term
        ' as the four digits after it, 2512, both in the dialog's fields and in its text box.
        main.GetMSRData("", "9410123456789012=2512101", "", "")
        Assert.Equal("9410123456789012", card.g_sCardNum)
        Assert.Equal("2512", card.g_sTerm)
        Assert.Equal("9410123456789012", card.TxtCardNum.Text)
        card.Close()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub AnSTMSwipeShowsItsThreeTracks()
        Dim frm As New FrmCardReadingTest
        frm.Show()
        ' A swipe is made by writing CardSwipe.txt, one track a line, for the reader's timer to
        ' read and delete.
        File.WriteAllLines(Path.Combine(APP_Path, "CardSwipe.txt"), {"%B9410123456789012^HONG/GILDONG^2512?", "9410123456789012=2512101", "0123456789"})
        Dim tEnd As Date = Now.AddSeconds(5)
        ' DoEvents lets that Windows Forms timer tick on this thread. The loop gives up after 5
        ' seconds, and the asserts then fail.
        While frm.TxtTrack3.Text = "" AndAlso Now < tEnd
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Assert.Equal("%B9410123456789012^HONG/GILDONG^2512?", frm.TxtTrack1.Text)
        Assert.Equal("9410123456789012=2512101", frm.TxtTrack2.Text)
        Assert.Equal("0123456789", frm.TxtTrack3.Text)
        frm.Close()
    End Sub
End Class
