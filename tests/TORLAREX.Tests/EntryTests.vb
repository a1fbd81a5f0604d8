''' <summary>
''' FrmEntry on the sales page with the customer 다라슈퍼 (1002) picked, as a user does after login.
''' </summary>
Public Class EntryTests
    Implements IDisposable

    ''' <summary>
    ''' The form under test. xUnit makes a new EntryTests for each test, so the constructor opens a
    ''' fresh form and Dispose closes it.
    ''' </summary>
    Private ReadOnly m_frm As FrmEntry

    Public Sub New()
        TestSetup.Ready()
        ' What the login leaves: the user's office and the database version.
        g_nOcode = 1
        ' The login would leave the database version in g_DBver. Here it is read straight from row
        ' code 2 of udate, as the login leaves it.
        g_DBver = GetSqlValue("SELECT sdate FROM udate WHERE code = 2")
        m_frm = New FrmEntry
        m_frm.Show()
        ' Index 2 of cbWhere is the sales side; index 1 is 매입 (see
        ' APaymentSavedAndDeletedMovesWhatIsOwed). The name fragment "다라" is then searched, so the
        ' customer list the tests work on is picked by name.
        m_frm.cbWhere.SelectedIndex = 2
        m_frm.txtCName.Text = "다라"
        m_frm.BtnCustom.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_frm.Close()
        ' Several tests set the Printer option and don't reset it. Resetting it to 0 here keeps
        ' one test's printer family from reaching the next test's slips.
        SetOptionValue("Printer", 0)
    End Sub

    ''' <summary>
    ''' This saves one sale line: 생수 (pcode 10004) at quantity 2. The first test checks both the
    ''' line and the stock fall of exactly 2, so other tests can rely on that effect.
    ''' </summary>
    Private Sub SaveLine()
        m_frm.txtPName.Text = "생수"
        m_frm.BtnProduct.PerformClick()
        m_frm.txtQty.Text = "2"
        m_frm.BtnSave.PerformClick()
    End Sub

    Private Function Num(ByVal sSql As String) As Double
        ' Val turns the query's text into a Double. Text that doesn't begin with a number gives 0.
        Return Val(GetSqlValue(sSql))
    End Function

    <Fact>
    Public Sub ASaleSavedOnTheScreenLandsInSaleAndTakesTheStock()
        ' The figures are taken before the save, and the asserts compare against them. The shared
        ' database may hold rows from earlier tests.
        Dim nLines As Double = Num("SELECT COUNT(*) FROM sale WHERE ccode = '1002' AND pcode = '10004' AND qnt = 2")
        Dim dStock As Double = Num("SELECT SUM(qnt) FROM invn_real WHERE pcode = '10004'")

        SaveLine()

        Assert.Equal(nLines + 1, Num("SELECT COUNT(*) FROM sale WHERE ccode = '1002' AND pcode = '10004' AND qnt = 2"))
        ' The stock is summed over every warehouse, so the 2 pieces must leave exactly one place.
        Assert.Equal(dStock - 2, Num("SELECT SUM(qnt) FROM invn_real WHERE pcode = '10004'"))
    End Sub

    <Fact>
    Public Sub ACardReceiptSavedKeepsTheCardAndDeletedMovesTheBalance()
        Const sCount As String = "SELECT COUNT(*) FROM receive WHERE ccode = '1002' AND price = 1000 AND dc = 100 AND type = 5"
        ' The fee is made nonzero so the receipt's copy of it can be checked. It is set back to 0
        ' straight after the save, before any assert, so a failing assert can't leave it changed.
        SqlExecute("UPDATE crcard SET fee = 2.5 WHERE code = 1")
        m_frm.btnPrice.PerformClick()
        Dim nBefore As Double = Num(sCount)
        ' Commas are stripped because Val stops at the first one: Val("1,000") gives 1, while
        ' "1000" gives 1000.
        Dim dBalance As Double = Val(m_frm.txtNowM.Text.Replace(",", ""))

        m_frm.CmbCashType.SelectedIndex = 1 '카드
        m_frm.txtInprice.Text = "1,000"
        m_frm.TxtIPDC.Text = "100"
        m_frm.BtnipSave.PerformClick()
        SqlExecute("UPDATE crcard SET fee = 0 WHERE code = 1")

        Assert.Equal(nBefore + 1, Num(sCount))
        ' The customer, the card's code, name and fee, as a payment keeps them.
        Assert.Equal("다라슈퍼|1|한빛카드|2.5|" & Format(Now, "yyyy-MM-dd"),
                     GetSqlValue("SELECT cname || '|' || subcode || '|' || submemo || '|' || fee || '|' || createdate FROM receive WHERE code = (SELECT MAX(code) FROM receive)"))
        ' The balance falls by the amount plus the discount: 1,000 + 100 = 1,100.
        Assert.Equal(dBalance - 1100, Val(m_frm.txtNowM.Text.Replace(",", "")))

        ' The new receipt is the last row of the list.
        m_frm.DGReceive.CurrentRowIndex = CType(m_frm.DGReceive.DataSource, DataTable).Rows.Count - 1
        ' The last row of DGReceive is selected just above. Deleting it must remove the row
        ' counted by sCount and put the balance back where it was.
        m_frm.BtnipDel.PerformClick()

        Assert.Equal(nBefore, Num(sCount))
        Assert.Equal(dBalance, Val(m_frm.txtNowM.Text.Replace(",", "")))
    End Sub

    <Fact>
    Public Sub APaymentSavedAndDeletedMovesWhatIsOwed()
        ' The count matches only this test's figures (3,000 with 200 off, type 1, customer 2001),
        ' so rows from other tests don't affect it.
        Const sCount As String = "SELECT COUNT(*) FROM payment WHERE ccode = '2001' AND price = 3000 AND dc = 200 AND type = 1"
        m_frm.cbWhere.SelectedIndex = 1 '매입
        m_frm.txtCName.Text = "마바"
        m_frm.BtnCustom.PerformClick()
        m_frm.btnPrice.PerformClick() '출금
        Dim nBefore As Double = Num(sCount)
        Dim dPaid As Double = Val(m_frm.TxtTodayPay.Text.Replace(",", ""))
        Dim dOwed As Double = Val(m_frm.TxtTodayMibul.Text.Replace(",", ""))

        m_frm.TxtPayPrice.Text = "3,000"
        m_frm.TxtPayDC.Text = "200"
        m_frm.BtnPaySave.PerformClick()

        Assert.Equal(nBefore + 1, Num(sCount))
        ' Today's paid total rises by 3,000 + 200 = 3,200, and what is owed falls by the same
        ' 3,200.
        Assert.Equal(dPaid + 3200, Val(m_frm.TxtTodayPay.Text.Replace(",", "")))
        Assert.Equal(dOwed - 3200, Val(m_frm.TxtTodayMibul.Text.Replace(",", "")))

        ' The new payment is the last row of the list.
        m_frm.DGPayment.CurrentRowIndex = CType(m_frm.DGPayment.DataSource, DataTable).Rows.Count - 1
        m_frm.BtnPayDel.PerformClick()
        Assert.Equal(nBefore, Num(sCount))

        ' A card payment keeps the card's code and name, as a card receipt does.
        m_frm.CmbCashType2.SelectedIndex = 1 '카드
        m_frm.TxtPayPrice.Text = "1,000"
        m_frm.BtnPaySave.PerformClick()
        ' The highest code in payment is taken as the row just saved.
        Assert.Equal("1|한빛카드", GetSqlValue("SELECT subcode || '|' || submemo FROM payment WHERE code = (SELECT MAX(code) FROM payment)"))
        m_frm.DGPayment.CurrentRowIndex = CType(m_frm.DGPayment.DataSource, DataTable).Rows.Count - 1
        ' The card payment is deleted again, so the payment rows end as they began.
        m_frm.BtnPayDel.PerformClick()
    End Sub

    <Fact>
    Public Sub TheSlipPrintsOnTheWoosim()
        ' Printer option 2 is the Woosim family, as the header asserted below shows.
        SetOptionValue("Printer", 2)
        SaveLine()
        m_frm.BtnChk.PerformClick()

        ' Unlike the other families, the Woosim print runs inside ClosingMessageBoxes, and the
        ' test requires that call to return True.
        Dim sOut As String = TestSetup.Printed(Sub() Assert.True(TestSetup.ClosingMessageBoxes(Sub() m_frm.BtnPrint.PerformClick())))

        Assert.Contains("==== Woosim ====", sOut)
        Assert.Contains("생수", sOut)
    End Sub

    <Theory>
    <InlineData(0, "Bluebird")>
    <InlineData(12, "STM")>
    <InlineData(10, "AT970")>
    Public Sub TheSlipPrintsOnEachPrinterFamily(ByVal nPrinter As Integer, ByVal sDevice As String)
        ' Each family's option value is given by its InlineData: 0 is Bluebird, 12 is STM and 10
        ' is AT970.
        SetOptionValue("Printer", nPrinter)
        ' The main menu opens the AT970 for the option CmbPda 2.
        Dim main As FrmMain2 = If(nPrinter = 10, TestSetup.MainMenu(2), Nothing)
        SaveLine()
        m_frm.BtnChk.PerformClick()

        Dim sOut As String = TestSetup.Printed(Sub() m_frm.BtnPrint.PerformClick())

        Assert.Contains("==== " & sDevice & " ====", sOut)
        Assert.Contains("다라슈퍼", sOut)
        Assert.Contains("생수", sOut)
        If main IsNot Nothing Then TestSetup.CloseMainMenu(main)
    End Sub

    <Fact>
    Public Sub TheBluebirdOrderSlipPrintsTheUnitPrice()
        ' Option 14 is the Bluebird order slip. SaveLine's two 생수 at 700 make a line total of
        ' 1,400.
        SetOptionValue("Printer", 14)
        SaveLine()
        m_frm.BtnChk.PerformClick()

        Dim sOut As String = TestSetup.Printed(Sub() m_frm.BtnPrint.PerformClick())

        ' Two 생수 at 700: the quantity, then 700, not the line's 1,400.
        Assert.Contains("  2" & "700".PadLeft(10), sOut)
    End Sub

    ''' <summary>
    ''' The number after a slip's label, e.g. 82,000 from "전  미수액: 82,000".
    ''' </summary>
    Private Shared Function Amount(ByVal sOut As String, ByVal sLabel As String) As Double
        ' The pattern takes the label, any characters up to a colon, optional spaces, then an
        ' optional minus and digits with commas. Group 1 has its commas removed: "현  미수액: -1,200"
        ' gives -1200. If nothing matches, the group is empty and Val gives 0.
        Return Val(System.Text.RegularExpressions.Regex.Match(sOut, sLabel & "[^:]*:\s*(-?[\d,]+)").Groups(1).Value.Replace(",", ""))
    End Function

    <Fact>
    Public Sub TheBP45SlipsBalanceCountsTheReturnLines()
        ' Option 3 is the BP45 family. A second 생수 line at quantity -1 is saved after SaveLine's
        ' line of 2, so the slip carries a return line.
        SetOptionValue("Printer", 3)
        SaveLine()
        m_frm.txtPName.Text = "생수"
        m_frm.BtnProduct.PerformClick()
        m_frm.txtQty.Text = "-1"
        m_frm.BtnSave.PerformClick()
        m_frm.BtnChk.PerformClick()

        Dim sOut As String = TestSetup.Printed(Sub() m_frm.BtnPrint.PerformClick())

        Assert.Contains("반품합계", sOut)
        ' The previous balance plus sales, plus returns, minus payments must equal the current
        ' balance. 반품합계 is added as printed, so its sign comes from the slip.
        Assert.Equal(Amount(sOut, "전  미수액") + Amount(sOut, "판매합계") + Amount(sOut, "반품합계") - Amount(sOut, "총입금액"),
                     Amount(sOut, "현  미수액"))
    End Sub

    <Fact>
    Public Sub TheBoxSlipLeavesOutTheHiddenPriceAndQuantities()
        ' Option 9 is the box slip. The options that hide the unit price and quantities are turned
        ' on, and Option_Check reloads the globals. Finally turns both options off and reloads
        ' them even when an assert fails.
        SetOptionValue("Printer", 9)
        SetOptionValue("PrintDangaNot", "True")
        SetOptionValue("PrintQutNot", "True")
        Option_Check()
        Try
            SaveLine()
            m_frm.BtnChk.PerformClick()

            Dim sOut As String = TestSetup.Printed(Sub() m_frm.BtnPrint.PerformClick())

            Assert.Contains("생수/2L", sOut)
            ' No digits may follow "생수/2L" and spaces, and no "0/2/2" figure may appear. The line
            ' total 2 × 700 = 1,400 must still be printed.
            Assert.DoesNotMatch("생수/2L +\d", sOut)
            Assert.DoesNotContain("0/2/2", sOut)
            Assert.Contains("1,400", sOut)
        Finally
            SetOptionValue("PrintDangaNot", "False")
            SetOptionValue("PrintQutNot", "False")
            Option_Check()
        End Try
    End Sub

    <Fact>
    Public Sub AQuantityChangedInTheGridStoresTheWholeDiscountItShows()
        m_frm.txtPName.Text = "생수"
        m_frm.BtnProduct.PerformClick()
        m_frm.txtQty.Text = "2"
        m_frm.TxtDC.Text = "85"
        m_frm.BtnSave.PerformClick()
        ' The highest code in sale is the line just saved. The loop finds its grid row by the code
        ' in column 13.
        Dim nCode As Integer = Num("SELECT MAX(code) FROM sale")
        Dim i As Integer = 0
        While Val(m_frm.DGTrade(i, 13).ToString) <> nCode
            i += 1
        End While

        ' 85 off 2 pieces becomes 127.5 off 3, shown as 128.
        g_bNumView = False
        ' g_sNum holds the quantity to apply, and g_bNumView is off. Moving to column 5 of that
        ' row then applies 3 without opening the number pad.
        g_sNum = "3"
        m_frm.DGTrade.CurrentCell = New System.Windows.Forms.DataGridCell(i, 5)

        ' The stored discount must be the figure shown, 128, not 127.5.
        Assert.Equal(128.0, Num("SELECT dc FROM sale WHERE code = " & nCode))
    End Sub
End Class
