' Builds a trade slip as plain text in txtPreview and sends it line by line to a Bluebird receipt
' printer. Print_Preview1300_Big reads the issuing office and the trading partner from the
' customer table. It then walks the checked rows of DGTrade twice: once for rows with a
' non-negative quantity, once for returns with a negative quantity. Last comes a payment and
' balance block, worked out per slip sequence for sales on DB version "002" or later and for the
' whole account otherwise. Every line goes through AddLog, and Blue_Print1300_Big runs the preview
' before printing txtPreview.Lines, so the text is always rebuilt just before it is printed.
Option Strict Off
Option Explicit On
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Totals flow through the method: the previous balance (J1gum) comes from the partner's stored
	''' balances, the row passes add to sale_gum and ban_gum, and the payment lookups fill
	''' total_gum, after which all of them meet in the current-balance figure.
	''' </summary>
	Private Sub Print_Preview1300_Big()
		Dim J1gum, total_gum, curn_gum, Jago_Gum, zero_gum, sale_gum, ban_gum, chongsu_amt As Double
        ' ssang_amt counts the rows printed in the current pass and is reset before the returns
        ' pass. chongsu_qty only sums quantities from the first pass. seqMin and seqMax hold the
        ' range of sequence numbers of the checked sale rows.
        Dim ssang_amt, seqMin, seqMax, chongsu_qty As Integer
		
		Dim PrintDoc As New Bluebird.BIP.Printer.Printer
		Dim strPrnImg As String
        Dim qty As Double, item_code As String
		Dim sp_code As String
		Dim prn_amt As Double
		Dim strBcode As String, strBcodeText As String, strTemp As String
        Dim prn_u_price As Double

		Dim cur_amt As Double
		Dim gum As Double
        Dim rs As SqlCeDataReader = Nothing

        strPrnImg = ""
        Dim strCEO As String
        Dim strUser As String
        Dim strAddr1 As String
        Dim strAddr2 As String
        Dim strPhone As String
        Dim mstrCompName As String
        Dim mstrCompSn As String

        Dim strSql As String
        Dim sEtcMsg As String = ""

        Dim aAlign(2) As Byte

        Try


            strSql = ""
            strSql = strSql & "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            strSql = strSql & " FROM customer "
            strSql = strSql & " WHERE part= 9"

            ' The office record is picked by SelectGongOfficeCode_Opt when it is nonzero,
            ' otherwise by g_nOcode. Part 9 marks the issuing office's own rows.
            If SelectGongOfficeCode_Opt = 0 Then
                strSql = strSql & " AND code = '" & g_nOcode & "' "
            Else
                strSql = strSql & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' GetSqlReader leaves rs as Nothing when there is no reader. In that case the method
            ' shows a message and stops before it writes anything.
            GetSqlReader(strSql, rs)
            If Not rs Is Nothing Then

                rs.Read()

                strUser = g_sUsernm
                ' Columns are read by position, so they must stay in the order of the SELECT list
                ' above.
                mstrCompName = rs.Item(0)
                strCEO = rs.Item(1)
                strAddr1 = rs.Item(2)
                strAddr2 = rs.Item(3)
                strPhone = rs.Item(4)
                mstrCompSn = rs.Item(5)
                rs.Close()

            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If
            ' The preview is cleared only after the office lookup succeeds. From here on, AddLog
            ' only appends.
            txtPreview.Text = ""

            AddLog("              " & m_sPrintTitle)
            AddLog(" ")
            AddLog("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm"))
            Call AddLog("=======================")
            ' Index 1 of cbWhere swaps the roles: the own office is printed as the receiving party
            ' and the partner as the supplier. The balance labels further down switch to the
            ' payable wording as well.
            If cbWhere.SelectedIndex = 1 Then
                Call AddLog("                  공급받는자")
                Call AddLog("=======================")
                Call AddLog("공급받는자: " & mstrCompName)
            Else
                Call AddLog("                   공  급  자")
                Call AddLog("=======================")
                Call AddLog("공  급  자: " & mstrCompName)

            End If
            Call AddLog("사업자  NO: " & mstrCompSn)
            Call AddLog("대  표  자: " & strCEO)
            Call AddLog("담  당  자: " & strUser)
            Call AddLog("담당자  HP: " & g_sUserhp)
            Call AddLog("주      소: " & strAddr1 & strAddr2)
            Call AddLog("전화  번호: " & strPhone)

            Call AddLog("=======================")
            If cbWhere.SelectedIndex = 1 Then
                Call AddLog("                   공  급  자")
            Else
                Call AddLog("                  공급받는자")
            End If
            Call AddLog("=======================")

            strSql = ""
            strSql = strSql & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            strSql = strSql & " FROM customer "
            ' Single quotes in the customer code are doubled for the SQL literal. Part <> 9 keeps
            ' the issuing office itself out of the match.
            strSql = strSql & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            strSql = strSql & " AND part <> 9 "
            GetSqlReader(strSql, rs)
            If Not rs Is Nothing Then

                rs.Read()
                mstrCompName = rs.Item(0)
                strCEO = rs.Item(1)
                strAddr1 = rs.Item(2)
                strAddr2 = rs.Item(3)
                strPhone = rs.Item(4)
                If cbWhere.SelectedIndex = 1 Then
                    ' The previous balance is the difference of the partner's two stored balances,
                    ' and its sign depends on the direction. For example, buy 80,000 and sale
                    ' 30,000 give 50,000 with index 1 and -50,000 otherwise.
                    J1gum = rs.Item(5) - rs.Item(6)
                Else
                    J1gum = rs.Item(6) - rs.Item(5)
                End If
                rs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            If cbWhere.SelectedIndex = 1 Then
                AddLog("공  급  자: " & mstrCompName)
            Else
                AddLog("공급받는자: " & mstrCompName)
            End If
            AddLog("대  표  자: " & strCEO)
            AddLog("주      소: " & strAddr1 & strAddr2)
            AddLog("전화  번호: " & strPhone)
            AddLog(" ")
            AddLog("=======================")
            If m_sTblnm = "sale" Then
                AddLog("                    판      매")
            Else
                AddLog("                    구      매")
            End If
            AddLog("=======================")

            AddLog("  상품명/규격           수량      단가")
            AddLog("  바코드                               금액")
            AddLog("-----------------------------------------")

            cur_amt = 0
            chongsu_amt = 0
            sale_gum = 0
            ban_gum = 0
            ssang_amt = 0
            chongsu_qty = 0

            Dim AddrMemo_Opt As String
            Dim DanGaNot_Opt As String

            DanGaNot_Opt = PrintDangaNot_Opt
            AddrMemo_Opt = PrintQutNot_Opt

            ' The last of m_RowCount grid rows is never visited. A "√" in column 0 marks a row
            ' chosen for printing.
            For i As Integer = 0 To m_RowCount - 2
                If DGTrade.Item(i, 0) = "√" Then
                    ' The column layout depends on this test. For purchases or DB versions below
                    ' "002", name is in column 1, quantity in 5, price in 6 and amount in 8. Sale
                    ' rows on "002" or later have the sequence in column 1, so every field moves
                    ' one column right. The test on g_DBver is a plain text comparison, for
                    ' example "001" < "002".
                    If (m_sTblnm = "sale") = False Or (g_DBver < "002") Then
                        ' Commas are stripped before Val, so "1,200" reads as 1200. Only rows with
                        ' a quantity of zero or more belong to this first pass.
                        If Val(DGTrade.Item(i, 5).ToString.Replace(",", "")) >= 0 Then
                            If PrintBarcodeNot_Opt = "True" Then
                                strBcode = ""
                            Else
                                strBcode = PcodeToBcode(DGTrade.Item(i, 11).ToString)
                            End If
                            strBcodeText = RPadi(strBcode, 14)
                            ' A quantity of "0" is printed and counted as 1. Because chongsu_qty
                            ' is an Integer, a fractional quantity is rounded when it is added to
                            ' the total.
                            qty = IIf(Trim(DGTrade.Item(i, 5).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(i, 5).ToString.Replace(",", ""))
                            prn_u_price = Trim(DGTrade.Item(i, 6).ToString.Replace(",", ""))
                            prn_amt = Trim(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                            cur_amt = Trim(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                            ' The amount column, not the supply column read just above, is what is
                            ' totalled and printed.
                            sale_gum = sale_gum + cur_amt
                            chongsu_qty = chongsu_qty + qty

                            strTemp = DGTrade.Item(i, 14)
                            ' An empty or "0" flag column makes the name carry a leading "*" while
                            ' the ChkStarOpt option is "True", which is its default. That extra
                            ' character pushes the rest of the line one place right.
                            If strTemp = "" Or strTemp = "0" Then
                                If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                    item_code = "*" & RPad(DGTrade.Item(i, 1).ToString, 10)
                                Else
                                    item_code = RPad(DGTrade.Item(i, 1).ToString, 10)
                                End If

                            Else
                                item_code = RPad(DGTrade.Item(i, 1).ToString, 10)
                            End If
                            If Not CBool(PrintNormNot_Opt) Then
                                sp_code = RPad(DGTrade(i, 2), 10)
                            Else
                                sp_code = ""
                            End If

                            ' Line layout: the name is padded to 10, the quantity right-aligned in
                            ' 2 and the unit price right-aligned in 7.
                            AddLog(item_code & " " & Format(qty, "").PadLeft(2) & "  " & Format(prn_u_price, "#,##0.###").PadLeft(7))
                            ' The amount is right-aligned in 12 and then cut to 12 characters. A
                            ' longer value such as "12,345,678,901" (14 characters) therefore
                            ' loses its last two characters instead of widening the line.
                            AddLog(strBcodeText & "  " & Format(cur_amt, "#,##0.###").PadLeft(12).Substring(0, 12))
                            ssang_amt = ssang_amt + 1
                        End If
                    Else
                        If Val(DGTrade.Item(i, 6).ToString.Replace(",", "")) >= 0 Then
                            If PrintBarcodeNot_Opt = "True" Then
                                strBcode = ""
                            Else
                                strBcode = PcodeToBcode(DGTrade.Item(i, 12).ToString)
                            End If
                            strBcodeText = RPadi(strBcode, 14)

                            qty = IIf(Trim(DGTrade.Item(i, 6).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(i, 6).ToString.Replace(",", ""))
                            prn_u_price = Trim(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                            prn_amt = Trim(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                            cur_amt = Trim(DGTrade.Item(i, 9).ToString.Replace(",", ""))
                            sale_gum = sale_gum + cur_amt
                            chongsu_qty = chongsu_qty + qty

                            strTemp = DGTrade.Item(i, 15)
                            If strTemp = "" Or strTemp = "0" Then
                                If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                    item_code = "*" & RPad(DGTrade.Item(i, 2).ToString, 10)
                                Else
                                    item_code = RPad(DGTrade.Item(i, 2).ToString, 10)
                                End If
                            Else
                                item_code = RPad(DGTrade.Item(i, 2).ToString, 10)
                            End If

                            If Not CBool(PrintNormNot_Opt) Then
                                sp_code = RPad(DGTrade(i, 3), 10)
                            Else
                                sp_code = ""
                            End If
                            AddLog(item_code & " " & Format(qty, "").PadLeft(2) & "  " & Format(prn_u_price, "#,##0.###").PadLeft(7))
                            AddLog(strBcodeText & "  " & Format(cur_amt, "#,##0.###").PadLeft(12).Substring(0, 12))

                            ssang_amt = ssang_amt + 1
                        End If
                    End If
                End If
            Next

            ' The subtotal block appears only if this pass printed at least one row.
            If ssang_amt > 0 Then
                AddLog("-----------------------------------------")
                AddLog("총수량합계:" & chongsu_qty.ToString.PadLeft(21))
                If m_sTblnm = "sale" Then
                    ' 17 is the width the total is right-aligned in.
                    AddLog("판매합계(" & ssang_amt.ToString.PadLeft(2) & "건):" & Format(sale_gum, "#,##0.###").PadLeft(17))
                Else
                    AddLog("구매합계(" & ssang_amt.ToString.PadLeft(2) & "건):" & Format(sale_gum, "#,##0.###").PadLeft(17))
                End If
                Call AddLog("=======================")
            End If

            ' Second pass for returns, meaning checked rows with a negative quantity. These rows
            ' get no "*" marker and do not add to chongsu_qty. Their amounts are summed into
            ' ban_gum as stored, so the balance below depends on their sign.
            ssang_amt = 0
            For i As Integer = 0 To m_RowCount - 2
                If DGTrade.Item(i, 0) = "√" Then
                    If (m_sTblnm = "sale") = False Or (g_DBver < "002") Then
                        If Val(DGTrade.Item(i, 5).ToString.Replace(",", "")) < 0 Then
                            If PrintBarcodeNot_Opt = "True" Then
                                strBcode = ""
                            Else
                                strBcode = PcodeToBcode(DGTrade.Item(i, 11).ToString)
                            End If
                            strBcodeText = RPadi(strBcode, 14)

                            qty = IIf(Trim(DGTrade.Item(i, 5).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(i, 5).ToString.Replace(",", ""))
                            prn_u_price = Trim(DGTrade.Item(i, 6).ToString.Replace(",", ""))
                            prn_amt = Trim(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                            cur_amt = Trim(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                            ban_gum = ban_gum + cur_amt

                            item_code = RPad(DGTrade.Item(i, 1).ToString, 10)
                            If Not CBool(PrintNormNot_Opt) Then
                                sp_code = RPad(DGTrade(i, 2), 10)
                            Else
                                sp_code = ""
                            End If

                            AddLog(item_code & " " & Format(qty, "").PadLeft(2) & "  " & Format(prn_u_price, "#,##0.###").PadLeft(7))
                            AddLog(strBcodeText & "  " & Format(cur_amt, "#,##0.###").PadLeft(12).Substring(0, 12))
                            ssang_amt = ssang_amt + 1
                        End If
                    Else
                        If Val(DGTrade.Item(i, 6).ToString.Replace(",", "")) < 0 Then
                            If PrintBarcodeNot_Opt = "True" Then
                                strBcode = ""
                            Else
                                strBcode = PcodeToBcode(DGTrade.Item(i, 12).ToString)
                            End If
                            strBcodeText = RPadi(strBcode, 14)

                            qty = IIf(Trim(DGTrade.Item(i, 6).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(i, 6).ToString.Replace(",", ""))
                            prn_u_price = Trim(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                            prn_amt = Trim(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                            cur_amt = Trim(DGTrade.Item(i, 9).ToString.Replace(",", ""))
                            ban_gum = ban_gum + cur_amt
                            item_code = RPad(DGTrade.Item(i, 2).ToString, 10)
                            If Not CBool(PrintNormNot_Opt) Then
                                sp_code = RPad(DGTrade(i, 3), 10)
                            Else
                                sp_code = ""
                            End If
                            AddLog(item_code & " " & Format(qty, "").PadLeft(2) & "  " & Format(prn_u_price, "#,##0.###").PadLeft(7))
                            AddLog(strBcodeText & "  " & Format(cur_amt, "#,##0.###").PadLeft(12).Substring(0, 12))

                            ssang_amt = ssang_amt + 1
                        End If
                    End If
                End If
            Next

            ' Returns subtotal, shown only when at least one return row was printed.
            If ssang_amt > 0 Then
                AddLog("-----------------------------------------")
                AddLog("반품합계(" & ssang_amt.ToString.PadLeft(2) & "건):" & Format(ban_gum, "#,##0.###").PadLeft(17))
                Call AddLog("=======================")
            End If

            If (m_sTblnm = "sale") And (g_DBver >= "002") Then
                ' If no row is checked, seqMin is set to 99 and seqMax stays 0.
                seqMin = Integer.MaxValue
                seqMax = 0

                ' Column 1 of a sale row holds its sequence number, read through Val.
                For i As Integer = 0 To m_RowCount - 2
                    If DGTrade.Item(i, 0) = "√" Then
                        If seqMin > Val(DGTrade.Item(i, 1)) Then seqMin = Val(DGTrade.Item(i, 1))
                        If seqMax < Val(DGTrade.Item(i, 1)) Then seqMax = Val(DGTrade.Item(i, 1))
                    End If
                Next
                If seqMin = Integer.MaxValue Then seqMin = 99

                Try
                    strSql = ""
                    ' Adds up the totals of this customer's earlier sale slips, those with seq
                    ' below the lowest checked sequence. With no earlier slips the sum comes back
                    ' null, and Val of its empty text gives gum = 0.
                    strSql = strSql & "SELECT sum(total) as total "
                    strSql = strSql & " FROM sale "
                    strSql = strSql & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    strSql = strSql & " AND seq < " & seqMin
                    GetSqlReader(strSql, rs)
                    If Not rs Is Nothing Then
                        While rs.Read
                            gum = Val(rs.Item("total").ToString)

                        End While
                    Else
                        gum = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    ' The reader is closed in Finally so that it is also released after a failed
                    ' read.
                    rs.Close()
                End Try
            End If

            curn_gum = 0
            Jago_Gum = 0
            ' The option comes back as text and is converted to Boolean here, so "False" takes the
            ' whole-account path.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                If (m_sTblnm = "sale") = False Or (g_DBver < "002") Then
                    total_gum = NowInputPrice2(txtCcode.Text, curn_gum, Jago_Gum)
                Else
                    ' zero_gum holds the payment figure for seqMin itself and is subtracted from
                    ' both balances below.
                    zero_gum = NowInputPriceSeq(txtCcode.Text, seqMin, curn_gum, Jago_Gum)

                    ' `seqMin = seqMax = False` evaluates as (seqMin = seqMax) = False. The
                    ' multi-sequence lookup therefore runs only for a real range: seqMin 3 and
                    ' seqMax 5 use Multi, while a single sequence 4 uses Now. With no checked row,
                    ' seqMin is 99 and seqMax is 0, which also falls to Now.
                    If (seqMin = seqMax = False) And (seqMin < seqMax) Then
                        total_gum = NowInputPriceSeqMulti(txtCcode.Text, seqMin, seqMax, curn_gum, Jago_Gum)
                    Else
                        total_gum = NowInputPriceSeqNow(txtCcode.Text, seqMin, curn_gum, Jago_Gum)
                    End If
                End If
            Else
                total_gum = NowInputPrice2(txtCcode.Text, curn_gum, Jago_Gum)
            End If

            ' The payment block is printed for sales, and for purchases only when ChkMibulUse is
            ' "True".
            If (m_sTblnm = "sale") Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                AddLog("    입금액: " & Format(curn_gum, "#,##0.###"))
                AddLog("    할인액: " & Format(Jago_Gum, "#,##0.###"))
                AddLog("  총입금액: " & Format(total_gum, "#,##0.###"))
                Dim baln_amt As Double
                If (m_sTblnm = "sale") = False Or (g_DBver < "002") Then
                    If cbWhere.SelectedIndex = 1 Then
                        AddLog("전  미불액: " & Format(J1gum, "#,##0.###"))
                    Else
                        AddLog("전  미수액: " & Format(J1gum, "#,##0.###"))
                    End If

                    ' Current balance = previous balance + this slip's sales + its returns
                    ' (negative) - total received. For example, 50,000 + 30,000 - 5,000 -
                    ' 20,000 = 55,000.
                    baln_amt = J1gum + sale_gum + ban_gum - total_gum
                Else
                    ' For sequenced sales, the previous balance adds earlier slips and subtracts
                    ' the first slip's payment, rounded to g_iWonDecNum decimals. For example,
                    ' 100,000 + 40,000 - 10,000 = 130,000.
                    AddLog("전  미수액: " & Format(RoundArith(J1gum + gum - zero_gum, g_iWonDecNum), "#,##0.###"))
                    ' Continuing the example with sales of 20,000, returns of -5,000 and 15,000
                    ' received: 100,000 + 20,000 - 5,000 - 15,000 + 40,000 - 10,000 = 130,000.
                    baln_amt = J1gum + sale_gum + ban_gum - total_gum + gum - zero_gum
                End If
                If cbWhere.SelectedIndex = 1 Then
                    ' The current balance is rounded to whole units, unlike the previous balance,
                    ' which uses g_iWonDecNum.
                    AddLog("현  미불액: " & Format(RoundArith(baln_amt, 0), "#,##0.###"))
                Else
                    AddLog("현  미수액: " & Format(RoundArith(baln_amt, 0), "#,##0.###"))
                End If


                Dim sAccountNum As String
                ' The account number comes from the AccountNum option and prints as an empty value
                ' if it is unset.
                sAccountNum = GetOptionValue("AccountNum", "")
                AddLog("계좌  번호: " & sAccountNum)


            End If
            ' The memo section is added only when PrintMemo_Opt is not empty.
            If PrintMemo_Opt <> "" Then
                Call AddLog("=======================")
                AddLog(PrintMemo_Opt)
            End If
            Call AddLog("=======================")
            AddLog(" ")
            ' Blank signature line closes the slip.
            AddLog("서명 : ")
            AddLog(" ")
            AddLog("=======================")
        Catch ex As Exception

        End Try
	End Sub
    ''' <summary>
    ''' Prints the slip of printer option 3 (BP45, small letters) on the Bluebird printer: the
    ''' lines of its preview, Print_Preview1300_Big, bold by OPT_PrtBold.
    ''' </summary>
    Private Sub Blue_Print1300_Big()
        Dim Printer As New Bluebird.BIP.Printer.Printer
        ' The bold flag is set once and passed with every text line. Blank feed lines always go
        ' out unbolded.
        Dim BoldFlag As Long = IIf(OPT_PrtBold = "True", 1, 0)

        ' The preview has to be built first, because the printer receives exactly the lines of
        ' txtPreview.
        Print_Preview1300_Big()
        Try
            ' Exit Sub inside Try still runs Finally, so WaitUntilPrintEnd and Close are called
            ' even when Open fails.
            If Not Printer.Open(0) Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If
            ' Density, line spacing and font type are set before any text is sent, so they apply
            ' to the whole slip.
            Printer.SetDensity(4)
            Printer.SetLineSpacing(24)
            Printer.RegisterFontType(2)
            For Each sLine As String In txtPreview.Lines
                Printer.PrintText(sLine & vbCrLf, BoldFlag)
            Next
            ' The bounds are inclusive, so OPT_PrtBlank + 1 blank lines are fed. For example, "3"
            ' gives 4 lines, and an empty value gives Val 0, which is 1 line.
            For i As Integer = 0 To Val(OPT_PrtBlank)
                Printer.PrintText(vbCrLf, 0)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The method waits for printing to finish before closing, so buffered lines are not
            ' cut off.
            Printer.WaitUntilPrintEnd()
            Printer.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Appends one line: the caret moves to the end and the empty selection there is replaced by
    ''' the text plus a newline.
    ''' </summary>
    Private Sub AddLog(ByVal sLog As String)
        txtPreview.SelectionStart = Len(txtPreview.Text)
        txtPreview.SelectedText = sLog & vbNewLine
    End Sub
End Class
