' Handles the receipt side of the entry form: looking up an event unit price, filling the card and
' bank-account lists, and opening either the collection panel or the deposit panel for the
' customer currently entered. btnPrice_Click is the entry point. It resets the payment-type list,
' loads the card and bankbook lists, shows the chosen panel, refreshes its grid or totals, and
' pre-fills the amount box with the balance it computed. The totals come from the customer table,
' from the rows already in the DGTrade grid, and from the day's payments or deposits. Load_receive
' and CreateStyleReceive share the table name "Receive1" and the column names, so the grid style
' only applies while the two agree.
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region "Private Variables"

#End Region

#Region "수금 출력"

    ''' <summary>
    ''' Returns the event price for the product in txtPCode on the date in dtPDate, or -1 when the
    ''' option is off, no price is found or a query fails. A price set for the customer in txtCcode
    ''' wins over a price with an empty customer code. Each query picks the row with the highest
    ''' code among the rows whose date range covers the date.
    ''' </summary>
    Private Function Load_EventPrice() As Double
        ''--------------------------------------------------------------------------------
        ''행사단가 관리
        ''--------------------------------------------------------------------------------
        Dim tmpPrice As Double = -1
        Dim rtnPrice As Double = -1

        Dim logDR As SqlServerCe.SqlCeDataReader = Nothing

        Try
            Dim sSQLCmd As String

            ' The lookup runs only when the PC option for event prices holds the literal "2379";
            ' any other value, including the default "0", returns -1.
            If (GetOptionValue_PC("행사단가 관리", "0") = "2379") Then
                '해당거래처 행사 단가 추가
                sSQLCmd = ""
                sSQLCmd &= "SELECT price FROM event_price "
                sSQLCmd &= "WHERE code IN "
                sSQLCmd &= " (SELECT MAX(code) FROM event_price"
                sSQLCmd &= " WHERE ocode = " & g_nOcode
                sSQLCmd &= " AND pcode = '" & Replace(txtPCode.Text, "'", "''") & "'"
                sSQLCmd &= " AND ccode = '" & Replace(txtCcode.Text, "'", "''") & "' AND sdate <= '" & Replace(dtPDate.Text, "'", "''") & "'"
                sSQLCmd &= " AND edate >= '" & Replace(dtPDate.Text, "'", "''") & "')"

                GetSqlReader(sSQLCmd, logDR)

                ' If the subquery matches several rows, only the last value read stays in
                ' tmpPrice.
                If Not logDR Is Nothing Then
                    Do While logDR.Read
                        tmpPrice = Val(logDR(0))
                    Loop
                    rtnPrice = tmpPrice
                End If

                '거래처가 없는 행사단가 처리
                If (tmpPrice = -1) Then
                    sSQLCmd = ""
                    sSQLCmd &= "SELECT price FROM event_price "
                    sSQLCmd &= "WHERE code IN "
                    sSQLCmd &= " (SELECT MAX(code) FROM event_price"
                    sSQLCmd &= " WHERE ocode = " & g_nOcode
                    sSQLCmd &= " AND pcode = '" & Replace(txtPCode.Text, "'", "''") & "'"
                    sSQLCmd &= " AND ccode = '' AND sdate <= '" & Replace(dtPDate.Text, "'", "''") & "'"
                    sSQLCmd &= " AND edate >= '" & Replace(dtPDate.Text, "'", "''") & "')"

                    ' The first reader is closed before GetSqlReader reuses the variable.
                    If Not logDR Is Nothing Then logDR.Close() : logDR = Nothing
                    GetSqlReader(sSQLCmd, logDR)
                End If

                ' When the first query already found a price, this reader is the exhausted first
                ' one, so the loop reads nothing and rtnPrice is set to the same value again.
                If Not logDR Is Nothing Then
                    Do While logDR.Read
                        tmpPrice = Val(logDR(0))
                    Loop
                    rtnPrice = tmpPrice
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            If Not logDR Is Nothing Then logDR.Close()
        End Try

        ' Errors are shown in a message box and still end here, returning whatever rtnPrice held,
        ' usually -1.
        Return rtnPrice
    End Function

    ''' <summary>
    ''' Fills both card combo boxes from the crcard rows whose hidden flag is 0, then selects the
    ''' first entry. Errors, including the one thrown when no rows exist and index 0 is selected,
    ''' are ignored.
    ''' </summary>
    Private Sub Load_CrCard()

        Dim SDR As SqlServerCe.SqlCeDataReader = Nothing

        Try
            CmbCard.Items.Clear()
            CmbCard2.Items.Clear()

            Dim sSQLCmd As String
            sSQLCmd = ""
            sSQLCmd &= "SELECT code, name "
            sSQLCmd &= " FROM crcard "
            sSQLCmd &= " WHERE hidden = 0 "

            GetSqlReader(sSQLCmd, SDR)

            If Not SDR Is Nothing Then
                Do While SDR.Read
                    ' The same "code name" text goes into both lists, so the deposit and
                    ' collection panels offer identical choices.
                    CmbCard.Items.Add(SDR(0).ToString + " " + SDR(1).ToString)
                    CmbCard2.Items.Add(SDR(0).ToString + " " + SDR(1).ToString)
                Loop
            End If

            CmbCard.SelectedIndex = 0
            CmbCard2.SelectedIndex = 0
        Catch ex As Exception
        Finally
            If Not SDR Is Nothing Then SDR.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Fills both bank combo boxes from the bankbook rows whose hidden flag is 0. Each entry is
    ''' shown as code, bank name and holder name, with the account number in parentheses.
    ''' </summary>
    Private Sub Load_Bankbook()
        Dim lCount As Long = 0
        Dim SDR As SqlServerCe.SqlCeDataReader = Nothing

        Try
            Dim sSQLCmd As String
            CmbBank.Items.Clear()
            CmbBank2.Items.Clear()

            sSQLCmd = ""
            sSQLCmd &= "SELECT code, bkname, name, number "
            sSQLCmd &= " FROM bankbook "
            sSQLCmd &= " WHERE hidden = 0 "

            GetSqlReader(sSQLCmd, SDR)

            If Not SDR Is Nothing Then
                Do While SDR.Read
                    CmbBank.Items.Add(SDR(0).ToString + " " + SDR(1).ToString + " " + SDR(2).ToString + "(" + SDR(3).ToString + ")")
                    CmbBank2.Items.Add(SDR(0).ToString + " " + SDR(1).ToString + " " + SDR(2).ToString + "(" + SDR(3).ToString + ")")
                    lCount += 1
                Loop
            End If
            ' The first entry is selected only when at least one account was read, because setting
            ' SelectedIndex 0 on an empty ComboBox throws.
            If lCount <> 0 Then
                CmbBank.SelectedIndex = 0
                CmbBank2.SelectedIndex = 0
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Not SDR Is Nothing Then SDR.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Opens a payment panel chosen by cbWhere. Index 0 is refused with a message. Index 1 opens
    ''' the collection panel PnlPayment, and index 2 opens the deposit panel pnlReceive. Both panels
    ''' require a customer code and name first.
    ''' </summary>
    Private Sub btnPrice_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrice.Click
        Dim iPrnType As Integer

        Try

            Select Case cbWhere.SelectedIndex
                Case 0  '입금은 매출에서만 가능합니다.
                    MessageBox.Show("입금은 매출에서만 가능합니다.")
                    Exit Sub
                Case 1  '수금

                    ' Both the code and the name must be filled. "And" evaluates both sides, which
                    ' is harmless here because they are only text comparisons.
                    If txtCcode.Text <> "" And txtCName.Text <> "" Then

                        CmbCashType2.Items.Clear()
                        CmbCashType2.Items.Add("현금")
                        CmbCashType2.Items.Add("카드")
                        CmbCashType2.Items.Add("통장")

                        CmbCashType2.SelectedIndex = 0

                        Call Load_CrCard()
                        Call Load_Bankbook()

                        ' Index 0 was just selected, so the cash layout applies: a wide type box,
                        ' with the card and bank lists hidden.
                        If CmbCashType2.SelectedIndex = 0 Then
                            ' Widths are scaled by g_dMulty and truncated by Int. For example, a
                            ' factor of 1.5 gives 246 for the 164 base and 90 for the 60 base.
                            CmbCashType2.Width = Int(164 * g_dMulty)
                            CmbCard2.Visible = False
                            CmbBank2.Visible = False
                        ElseIf CmbCashType2.SelectedIndex = 1 Then
                            CmbCashType2.Width = Int(60 * g_dMulty)
                            CmbCard2.Visible = True
                            CmbBank2.Visible = False
                        ElseIf CmbCashType2.SelectedIndex = 2 Then
                            CmbCashType2.Width = Int(60 * g_dMulty)
                            CmbCard2.Visible = False
                            CmbBank2.Visible = True
                        End If


                        ' The panel is moved to the shared offset g_iOSX, g_iOSY before it is
                        ' shown, so it covers the form at the same place as pnlReceive.
                        PnlPayment.Location = New Point(g_iOSX, g_iOSY)
                        PnlPayment.Visible = True
                        TxtPayCus.Text = txtCName.Text

                        ' Pay_Money fills TxtTodayMibul, which the next line copies into the
                        ' amount box, so it must run before that copy.
                        Refresh_Payment()
                        Pay_Money()

                        ' The unpaid balance is pre-filled and selected, so the user can accept it
                        ' or type over it.
                        TxtPayPrice.Text = TxtTodayMibul.Text
                        TxtPayPrice.SelectAll()
                    Else
                        MessageBox.Show("거래처를 먼저 검색해 주세요")
                        Exit Sub
                    End If
                Case 2  '입금
                    If txtCcode.Text <> "" And txtCName.Text <> "" Then

                        CmbCashType.Items.Clear()
                        CmbCashType.Items.Add("현금")
                        CmbCashType.Items.Add("카드")
                        CmbCashType.Items.Add("통장")


                        CmbCashType.SelectedIndex = 0

                        Call Load_CrCard()
                        Call Load_Bankbook()

                        If CmbCashType.SelectedIndex = 0 Then
                            CmbCashType.Width = Int(164 * g_dMulty)
                            CmbCard.Visible = False
                            CmbBank.Visible = False
                        ElseIf CmbCashType.SelectedIndex = 1 Then
                            CmbCashType.Width = Int(60 * g_dMulty)
                            CmbCard.Visible = True
                            CmbBank.Visible = False
                        ElseIf CmbCashType.SelectedIndex = 2 Then
                            CmbCashType.Width = Int(60 * g_dMulty)
                            CmbCard.Visible = False
                            CmbBank.Visible = True
                        End If

                        iPrnType = 0
                        ' Val turns a non-numeric option value into 0, which falls to Case Else
                        ' and keeps the receipt print button visible.
                        iPrnType = Val(GetOptionValue("Printer", 0))
                        Select Case iPrnType
                            Case 2, 4, 5, 8 'Compact Portable & Bluebird
                                BtnRecPrt.Visible = False
                            Case Else
                                BtnRecPrt.Visible = True
                        End Select

                        pnlReceive.Location = New Point(g_iOSX, g_iOSY)
                        pnlReceive.Visible = True
                        TxtCusName.Text = txtCName.Text

                        Refresh_Recept()
                        '연속주문시 건별입금
                        If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
                            Call Calc_Money2()
                            Label23.Text = "건별입금"
                        Else
                            Call Calc_Money()
                            Label23.Text = "당일입금"
                        End If

                        ' txtNowM was just filled by Calc_Money or Calc_Money2, so the proposed
                        ' deposit equals the computed current balance.
                        txtInprice.Text = txtNowM.Text
                        txtInprice.SelectAll()


                    Else
                        MessageBox.Show("거래처를 먼저 검색해 주세요")
                        Exit Sub
                    End If

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the deposit grid for the current customer under a wait cursor and keeps its row
    ''' count in m_RowCount2. The count is 0 when loading fails.
    ''' </summary>
    Private Sub Refresh_Recept()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        m_RowCount2 = 0
        m_RowCount2 = Load_receive(DGReceive, txtCcode.Text)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads the customer's receive rows into a new "Receive1" table, binds it to DG1 and applies
    ''' the receive style. It returns the number of rows bound, or 0 on a null reader or an
    ''' exception.
    ''' </summary>
    Private Function Load_receive(ByRef DG1 As DataGrid, ByVal sccode As String) As Integer

        Dim DR As SqlServerCe.SqlCeDataReader = Nothing

        Dim tbl1 As New DataTable("Receive1")
        Dim wrow As DataRow
        Dim inRow As Integer = 0

        Try
            Dim sSQLCmd As String
            sSQLCmd = ""
            sSQLCmd &= "SELECT code, dealdate, price, dc, type "
            sSQLCmd &= " FROM receive "
            sSQLCmd &= " WHERE ccode = '" & Replace(sccode, "'", "''") & "'"
            ' When an order sequence is active, only deposits tied to that sequence are listed.
            If m_seq <> 0 Then
                sSQLCmd &= " AND seq = " & m_seq
            End If

            GetSqlReader(sSQLCmd, DR)

            If Not DR Is Nothing Then

                ' These column names are the MappingNames used in CreateStyleReceive; renaming one
                ' here leaves that column unstyled.
                tbl1.Columns.Add(New DataColumn("코드", GetType(String)))
                tbl1.Columns.Add(New DataColumn("입금일자", GetType(String)))
                tbl1.Columns.Add(New DataColumn("입금액", GetType(String)))
                tbl1.Columns.Add(New DataColumn("할인액", GetType(String)))
                tbl1.Columns.Add(New DataColumn("결제방법", GetType(String)))

                Do While DR.Read
                    wrow = tbl1.NewRow
                    inRow = inRow + 1
                    wrow(0) = Val(DR("code").ToString)
                    wrow(1) = DR("dealdate").ToString
                    wrow(2) = Format(Val(DR("price")), "#,##0.###")
                    wrow(3) = Format(Val(DR("dc")), "#,##0.###")
                    ' Type codes 1, 5 and 6 map to cash, card and bankbook. Any other code leaves
                    ' the column null, which the style shows as empty text.
                    If Val(DR("type").ToString) = 1 Then
                        wrow(4) = "현금".ToString
                    ElseIf Val(DR("type").ToString) = 5 Then
                        wrow(4) = "카드".ToString
                    ElseIf Val(DR("type").ToString) = 6 Then
                        wrow(4) = "통장".ToString
                    End If
                    tbl1.Rows.Add(wrow)

                    ' The row is added before the check, so up to g_nMaxLine + 1 rows are shown.
                    ' For example, a limit of 100 shows 101 rows.
                    If inRow > g_nMaxLine Then Exit Do
                Loop
                DG1.DataSource = tbl1
                Call DG_Design(DG1)
                CreateStyleReceive(DG1)
                Load_receive = tbl1.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                Load_receive = 0
            End If
        Catch ex As Exception
            Load_receive = 0
        Finally
            If Not DR Is Nothing Then DR.Close()
        End Try
    End Function

    ''' <summary>
    ''' Replaces DG1's table styles with one style for the "Receive1" table. Column widths are
    ''' scaled by g_dMulty.
    ''' </summary>
    Private Sub CreateStyleReceive(ByRef DG1 As DataGrid)
        Dim myDataGridTableStyle As New DataGridTableStyle()
        myDataGridTableStyle.MappingName = "Receive1"

        Dim c1 As New DataGridTextBoxColumn()
        c1.HeaderText = "코드"
        c1.MappingName = "코드"
        ' A width of 0 hides the code column while keeping the value in the bound row.
        c1.Width = Int(0 * g_dMulty)
        c1.NullText = ""

        Dim c11 As New DataGridTextBoxColumn()
        c11.HeaderText = "입금일자"
        c11.MappingName = "입금일자"
        c11.Width = Int(70 * g_dMulty)
        c11.NullText = ""

        Dim c13 As New DataGridTextBoxColumn()
        c13.HeaderText = "입금액"
        c13.MappingName = "입금액"
        c13.Width = Int(70 * g_dMulty)
        c13.NullText = ""

        Dim c12 As New DataGridTextBoxColumn()
        c12.HeaderText = "할인액"
        c12.MappingName = "할인액"
        c12.Width = Int(60 * g_dMulty)
        c12.NullText = ""

        Dim c14 As New DataGridTextBoxColumn()
        c14.HeaderText = "결제방법"
        c14.MappingName = "결제방법"
        c14.Width = Int(60 * g_dMulty)
        c14.NullText = ""

        ' Insertion order sets the display order: code, date, amount, discount, payment method.
        myDataGridTableStyle.GridColumnStyles.Add(c1)
        myDataGridTableStyle.GridColumnStyles.Add(c11)
        myDataGridTableStyle.GridColumnStyles.Add(c13)
        myDataGridTableStyle.GridColumnStyles.Add(c12)
        myDataGridTableStyle.GridColumnStyles.Add(c14)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(myDataGridTableStyle)

    End Sub
    ''' <summary>
    ''' Computes the collection panel figures. The old balance is curn_baln_buy minus
    ''' curn_baln_sale. The day's total is summed from every DGTrade row except the last. The day's
    ''' payments come from NowPayPrice. The remaining unpaid amount is shown in TxtTodayMibul.
    ''' </summary>
    Private Sub Pay_Money()
        Dim xOldM As Double
        Dim xTodayM As Double
        Dim xTodayP As Double
        Dim xTotalm As Double
        Dim xTotalTy As Double
        Dim xTotalTy2 As Double
        Dim xTotalJs As Double

        Dim i As Integer
        Dim p As New Bluebird.BIP.Printer.Printer
        Dim sBar As String
        Dim ssql As String
        Dim readCust As SqlServerCe.SqlCeDataReader = Nothing

        Dim xCompName As String
        Dim xCeo As String
        Dim xAddr1 As String
        Dim xAddr2 As String
        Dim xNo As String
        Dim bno As String = ""
        Dim Bc As String = ""
        Dim xProc As String
        Dim Pcode As String
        Dim Qty As Double
        Dim Prc As Double
        Dim dc As Double

        Dim rowCount As Integer

        Dim special(2) As Byte


        Try
            txtTotalm.Text = ""
            txtOldM.Text = ""
            txtTodayM.Text = ""
            txtNowM.Text = ""

            '----------회사정보-----------
            ssql = ""
            ssql &= " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            ssql &= " FROM customer "
            ssql &= " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"

            GetSqlReader(ssql, readCust)
            If Not readCust Is Nothing Then
                ' The result of Read is not checked. When no customer row matches, the column
                ' access throws and the Catch shows the message.
                readCust.Read()
                xCompName = readCust(0)
                xCeo = readCust(1)
                xAddr1 = readCust(2)
                xAddr2 = readCust(3)
                xNo = readCust(4)
                xOldM = readCust(5) - readCust(6)
                readCust.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            xTotalJs = 0      ' 계산서 미납금계
            xTotalm = 0       ' 총미납금계
            ' 거래내역 읽어서 내용출력
            For i = 0 To m_RowCount - 2
                Bc = PcodeToBcode(DGTrade.Item(i, 11).ToString)
                ' A quantity of "0" is counted as 1. For example, quantity "0", price "1,500" and
                ' discount "100" give 1 × 1500 − 100 = 1400.
                Qty = CDbl(IIf(Trim(DGTrade.Item(i, 5).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(i, 5).ToString.Replace(",", "")))
                Prc = CDbl(Trim(DGTrade.Item(i, 6).ToString.Replace(",", "")))
                dc = CDbl(Trim(DGTrade.Item(i, 7).ToString.Replace(",", "")))

                ' Formatting with "#,##0.###" and parsing back rounds each line amount to three
                ' decimals before it is added to the total.
                xTotalJs = CDbl(Format(Qty * Prc - dc, "#,##0.###"))
                xTotalm = xTotalm + xTotalJs
            Next
            TxtTotalPay.Text = Format(xTotalm, "#,##0.###")
            TxtMibulM.Text = Format(xOldM, "#,##0.###")

            ' 당일 입금금액
            xTodayP = NowPayPrice(txtCcode.Text)
            TxtTodayPay.Text = Format(xTodayP, "#,##0.###")

            '====최종미불계=====
            '당일 총매출액 + 이전미납액 - 당일 수금액

            xTodayM = xTotalm + xOldM - xTodayP
            ' For example, a day's total of 50,000, a previous balance of 20,000 and 30,000 paid
            ' today leave 40,000 unpaid.
            TxtTodayMibul.Text = Format(xTodayM, "#,##0.###")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not readCust Is Nothing Then readCust.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Computes the deposit panel figures. The old balance is sale minus buy, rounded with
    ''' RoundArith to g_iWonDecNum digits. The total comes from the last DGTrade row, and the day's
    ''' deposits come from NowInputPrice. Here xTodayM holds the deposits and xTodayP the resulting
    ''' balance.
    ''' </summary>
    Private Sub Calc_Money()
        Dim xOldM As Double
        Dim xTodayM As Double
        Dim xTodayP As Double
        Dim xTotalm As Double

        Dim p As New Bluebird.BIP.Printer.Printer
        Dim sBar As String
        Dim ssql As String
        Dim readCust As SqlServerCe.SqlCeDataReader = Nothing

        Dim xCompName As String
        Dim xCeo As String
        Dim xAddr1 As String
        Dim xAddr2 As String
        Dim xNo As String
        Dim bno As String = ""
        Dim Bc As String = ""
        Dim special(2) As Byte

        Try
            txtTotalm.Text = ""
            txtOldM.Text = ""
            txtTodayM.Text = ""
            txtNowM.Text = ""

            '----------회사정보-----------
            ssql = ""
            ssql &= "SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            ssql &= " FROM customer "
            ssql &= " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"

            GetSqlReader(ssql, readCust)

            If Not readCust Is Nothing Then
                readCust.Read()
                xCompName = readCust("compname")
                xCeo = readCust("ceoname")
                xAddr1 = readCust("addr1")
                xAddr2 = readCust("addr2")
                xNo = readCust("telno1")
                xOldM = RoundArith(Val(readCust("curn_baln_sale")) - Val(readCust("curn_baln_buy")), g_iWonDecNum)
                readCust.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            xTotalm = 0
            xTodayM = 0
            ' The total is taken from column 8 of the last grid row, or from column 9 for the sale
            ' table on database version "002" or later. Commas are stripped before Val parses it.
            If (Not m_sTblnm = "sale") Or (g_DBver < "002") Then
                xTotalm = RoundArith((Val((Replace(DGTrade.Item(m_RowCount - 1, 8), ",", "", 1, -1, CompareMethod.Binary)))), g_iWonDecNum)
            Else
                xTotalm = RoundArith((Val((Replace(DGTrade.Item(m_RowCount - 1, 9), ",", "", 1, -1, CompareMethod.Binary)))), g_iWonDecNum)
            End If

            xTodayM = RoundArith(NowInputPrice(txtCcode.Text), g_iWonDecNum)

            xTodayP = RoundArith(xTotalm + xOldM - xTodayM, g_iWonDecNum)

            txtTotalm.Text = Format(xTotalm, "#,##0.###")
            txtTodayM.Text = Format(xTodayM, "#,##0.###")
            ' This equals the old balance up to rounding. For example, with a total of 30,000, an
            ' old balance of 10,000 and 5,000 deposited, the balance is 35,000 and this shows
            ' 35,000 − 30,000 + 5,000 = 10,000.
            txtOldM.Text = Format(RoundArith(xTodayP - xTotalm + xTodayM, g_iWonDecNum), "#,##0.###")
            ' txtNowM is the value btnPrice_Click copies into txtInprice as the suggested deposit.
            txtNowM.Text = Format(RoundArith(xTodayP, g_iWonDecNum), "#,##0.###")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not readCust Is Nothing Then readCust.Close()
        End Try

    End Sub

#End Region


End Class
