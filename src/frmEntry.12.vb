Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This prints a sales statement from the checked DGTrade rows. It covers the supplier and
    ''' buyer, sale rows and then return rows with subtotals, the net total, the deposit, the
    ''' previous and current unpaid balances, the account, the memo and the signature.
    ''' </summary>
    Private Sub MC8800p_Print_Another()
        ' dMisu holds the buyer's prior balance from the customer row. Both balance lines start
        ' from it. On the seq path they also add dPrevNmisuSum and take off dRemoSeq.
        Dim dMisu As Double
        ' dDanga1 and dDanga2 take the two grid amounts printed at the right of the Sale1 and
        ' Sale2 rows. dDanga2 is forced to 0 when cbWhere has its first entry selected.
        Dim dDanga1 As Double
        Dim dDanga2 As Double
        ' SngTotal is the line total of the row being printed. Its sign decides whether it goes
        ' into saleSum or buySum, and it is added into SngSumTotal in every case.
        Dim SngTotal As Double
        Dim sBUsernmloop As String
        Dim sRUsernm As String
        Dim sRUsercopen As String
        Dim sRUseraddr As String
        Dim sRUseraddr2 As String
        Dim sRTelno As String
        ' saleCount counts the rows printed in the current section. It drives the section summary
        ' and the blank line after every 10th row. It is reset to 0 before the return section.
        Dim saleCount As Integer
        ' SngSumTotal is the net of every printed row's total, sales and returns together. The
        ' subtotal, the grand total and the current balance all use it.
        Dim SngSumTotal As Double
        ' saleSum gathers totals above 0 and buySum gathers totals of 0 or below, whichever
        ' section the row is printed in.
        Dim saleSum As Double
        Dim buySum As Double
        Dim sBarcode As String
        ' iBold carries the bold choice into every Save_Spool_Printer call except the spacing
        ' lines fed after each 10th row, which pass False.
        Dim iBold As Boolean
        Dim sDanga As String
        Dim sQty1 As String
        ' iRow indexes DGTrade rows. Every loop runs it from 0 to m_RowCount - 2, so the last row
        ' counted by m_RowCount is never read. With m_RowCount 5, rows 0 to 3 are visited; with 1
        ' or less, none are.
        Dim iRow As Integer
        ' dRemo is the deposit printed on the deposit line and taken off in the current balance.
        ' dRemoSeq is the single-seq deposit, used only in the seq-path balances.
        Dim dRemo As Double
        Dim dRemoSeq As Double
        Dim dNmisu As Double
        ' sBankNum is read from the AccountNum option even when the bank line is turned off.
        Dim sBankNum As String
        Dim prdnmD As String
        Dim sBCompsnD1 As String
        Dim sCountNot As String
        Dim sDanga1Not As String
        Dim sQutNot As String

        ' One reader serves every query, so each one is closed before the next GetSqlReader call
        ' reuses the variable.
        Dim reader As SqlServerCe.SqlCeDataReader = Nothing

        ' One Try covers the whole statement, so a failure anywhere shows its message and stops
        ' printing at that point. The Finally at the end closes the reader if it is still open.
        Try
            '판매 계산서를 출력한다.
            Dim SQL As String
            ' The supplier fields are read once and used only in the supplier block, which prints
            ' only when ChkAT970Prt_Give_Opt is "True".
            Dim BSangho As String
            Dim BCeo As String
            Dim BAddr As String
            Dim BAddr2 As String
            Dim BTelno As String
            Dim BCompsn As String

            SQL = ""
            SQL = SQL & "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            SQL = SQL & " FROM customer "
            SQL = SQL & " WHERE part= 9"
            ' The supplier row is the customer record with part 9. Its code is g_nOcode unless an
            ' office code is selected in SelectGongOfficeCode_Opt.
            If SelectGongOfficeCode_Opt = 0 Then
                SQL = SQL & " AND code = '" & g_nOcode & "' "
            Else
                SQL = SQL & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' If reader is Nothing after this call, a message is shown and the method exits before
            ' anything is sent to the printer.
            Call GetSqlReader(SQL, reader)

            If Not reader Is Nothing Then

                ' The result of Read is not checked. With no matching row, the column reads throw
                ' and the outer Catch ends the method before anything is printed. A NULL column
                ' does the same through CStr.
                reader.Read()

                sBUsernmloop = g_sUsernm
                BSangho = CStr(reader(0))
                BCeo = CStr(reader(1))
                BAddr = CStr(reader(2))
                BAddr2 = CStr(reader(3))
                BTelno = CStr(reader(4))
                BCompsn = CStr(reader(5))

                ' The reader is closed before the next query so that the same variable can take
                ' the buyer result.
                reader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            SQL = ""
            SQL = SQL & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            SQL = SQL & " FROM customer "
            ' Single quotes are doubled so that a code containing an apostrophe stays inside the
            ' string literal.
            SQL = SQL & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            ' part 9 is the supplier row read above, so it is excluded when looking up the buyer.
            SQL = SQL & " AND part <> 9 "

            Call GetSqlReader(SQL, reader)

            If Not reader Is Nothing Then

                reader.Read()

                ' sRUsercopen takes compname and sRUsernm takes ceoname. The buyer block prints
                ' the first as the buyer name and the second under the 대표자 label.
                sRUsercopen = CStr(reader(0))
                sRUsernm = CStr(reader(1))
                sRUseraddr = CStr(reader(2))
                sRUseraddr2 = CStr(reader(3))
                sRTelno = CStr(reader(4))
                ' The customer's prior balance is curn_baln_sale minus curn_baln_buy. For example,
                ' 300,000 - 120,000 gives 180,000.
                dMisu = CDbl(reader(6) - reader(5))

                reader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' OPT_PrtBold is compared with the text "True", so only that exact value turns bold on
            ' for the statement.
            If OPT_PrtBold = "True" Then
                iBold = True
            Else
                iBold = False
            End If

            '///////////////////////////////////////
            '양식 인쇄 : 타이틀 인쇄
            '///////////////////////////////////////
            If ChkAT970Prt_Title_Opt = "True" Then
                ' The title block prints m_sPrintTitle and then one empty line. Here and below,
                ' String.Format gets text with no placeholders, so its extra argument is ignored
                ' and the text passes through unchanged.
                dllPrinter.SetJustification_Printer(1)
                dllPrinter.Save_Spool_Printer(m_sPrintTitle & vbCrLf, 3, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '///////////////////////////////////////
            '양식 인쇄 : 인쇄 일시
            '///////////////////////////////////////
            If ChkAT970Prt_Time_Opt = "True" Then
                ' The issue time uses a four-digit year and a 24-hour clock, so afternoon hours
                ' print as 13 to 23 with no AM or PM marker.
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm") & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '///////////////////////////////////////
            '양식 인쇄 : 공급자
            '///////////////////////////////////////
            If ChkAT970Prt_Give_Opt = "True" Then
                ' Each printed line uses the same three calls: SetJustification_Printer, then
                ' Save_Spool_Printer with the text, a second argument and iBold, then
                ' Print_Spool_Printer(True). A heading is a rule line, the title and a second rule
                ' line.
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(1)
                dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)

                ' The handler name and phone come from g_sUserhp and the current user name, not
                ' from the supplier row.
                dllPrinter.Save_Spool_Printer("공  급  자: " & BSangho & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("사업자  NO: " & BCompsn & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("대  표  자: " & BCeo & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("담  당  자: " & sBUsernmloop & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("담당자  HP: " & g_sUserhp & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("주      소: " & BAddr & BAddr2 & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("전화  번호: " & BTelno & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '///////////////////////////////////////
            '양식 인쇄 : 공급받는자
            '///////////////////////////////////////
            If ChkAT970Prt_Recive_Opt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(1)
                dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("공급받는자: " & sRUsercopen & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("대  표  자: " & sRUsernm & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("주      소: " & sRUseraddr & sRUseraddr2 & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("전화  번호: " & sRTelno & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '///////////////////////////////////////
            '양식 인쇄 : 판매
            '///////////////////////////////////////
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("판    매" & vbCrLf, 2), 2, iBold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
            dllPrinter.Print_Spool_Printer(True)

            '///////////////////////////////////////
            '양식 인쇄 : 판매설정1
            '///////////////////////////////////////
            If ChkAT970Prt_Sale1_Opt = "True" Then
                ' The four header rows label the four detail rows built in the loops below. The
                ' same Sale1 to Sale4 options switch each header and its detail row, so a header
                ' prints exactly when its rows do.
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer("상품명" & Space(23) & "낱개     단가" & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '///////////////////////////////////////
            '양식 인쇄 : 판매설정2
            '///////////////////////////////////////
            If ChkAT970Prt_Sale2_Opt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer("규격" & Space(25) & "박스     할인" & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '///////////////////////////////////////
            '양식 인쇄 : 판매설정3
            '///////////////////////////////////////
            If ChkAT970Prt_Sale3_Opt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer("바코드" & Space(21) & "총수량   합계액" & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '///////////////////////////////////////
            '양식 인쇄 : 판매설정4
            '///////////////////////////////////////
            If ChkAT970Prt_Sale4_Opt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer("상품명/규격" & Space(16) & "총수량   합계액" & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' This dash line closes the header area and prints even when no header row is enabled.
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
            dllPrinter.Print_Spool_Printer(True)

            '**********************************************************************************
            '  주문수량 체크
            '**********************************************************************************
            saleCount = 0
            ' iCountBuy is counted once before either pass, so it includes rows from both
            ' sections. For example, 3 sale rows and 1 return row give 4.
            Dim iCountBuy As Integer
            SngTotal = 0
            SngSumTotal = 0
            saleSum = 0
            buySum = 0

            sDanga1Not = PrintDangaNot_Opt
            sQutNot = PrintQutNot_Opt

            iCountBuy = 0

            '일반매출/반품매출 갯수를 계산한다.
            For iRow = 0 To m_RowCount - 2
                ' iCountBuy counts every checked row, sales and returns together. It is the item
                ' count printed with the subtotal.
                If DGTrade.Item(iRow, 0) = "√" Then iCountBuy = iCountBuy + 1
            Next

            '**********************************************************************************
            '  판매재고 구하기
            '**********************************************************************************
            If m_sTblnm <> "sale" Or g_DBver < "002" Then
                For iRow = 0 To m_RowCount - 2
                    ' Only rows whose first cell is exactly "√" are printed. The column 5 value
                    ' then picks the pass: 0 or more prints here, below 0 prints in the return
                    ' pass. Each checked row therefore prints once.
                    If DGTrade.Item(iRow, 0) = "√" Then
                        ' Val stops at the first character it cannot read as part of a number, so
                        ' commas are stripped first. "1,200" becomes 1200, and an empty cell
                        ' becomes 0.
                        If Val(DGTrade.Item(iRow, 5).ToString.Replace(",", "")) >= 0 Then
                            ' 정상매출인 경우
                            sQty1 = CStr(Val(DGTrade.Item(iRow, 4).ToString.Replace(",", "")))
                            sDanga = CStr(Val(DGTrade.Item(iRow, 3).ToString.Replace(",", "")))
                            ' sCountNot holds the same column 5 value that chose the section, so
                            ' in the return pass it prints as a negative number such as "-2".
                            sCountNot = CStr(Val(DGTrade.Item(iRow, 5).ToString.Replace(",", "")))
                            dDanga1 = Val(DGTrade.Item(iRow, 6).ToString.Replace(",", ""))
                            dDanga2 = Val(DGTrade.Item(iRow, 7).ToString.Replace(",", ""))
                            ' SngTotal is taken straight from the grid. Nothing here recomputes it
                            ' from the quantity or amount columns.
                            SngTotal = Val(DGTrade.Item(iRow, 8).ToString.Replace(",", ""))
                            ' When the first cbWhere entry is selected, only the printed discount
                            ' is zeroed. The line total still comes from the grid unchanged.
                            If cbWhere.SelectedIndex = 0 Then
                                dDanga2 = 0 '할인액은 0
                            End If

                            ' 판매액을 구한다.
                            If SngTotal > 0 Then
                                ' The split follows the sign of the row's own total, not the
                                ' section. A sale-section row with total 0 adds 0 to buySum, and a
                                ' return-section row with total 5,000 raises saleSum.
                                saleSum = saleSum + SngTotal
                            Else
                                buySum = buySum + SngTotal
                            End If
                            '총 판매합계액
                            SngSumTotal = SngSumTotal + SngTotal

                            If PrintBarcodeNot_Opt = "True" Then
                                sBarcode = "" '바코드미포함
                            Else
                                ' The barcode row uses the product code in column 11. It is passed
                                ' through PcodeToBcode and then to HLeft with 29, the same width
                                ' given to the name and the spec.
                                sBarcode = HLeft(PcodeToBcode(CStr(DGTrade.Item(iRow, 11))), 29, False)
                            End If
                            prdnmD = HLeft(CStr(DGTrade.Item(iRow, 1)), 29, False)

                            If PrintNormNot_Opt = True Then
                                sBCompsnD1 = ""
                            Else
                                sBCompsnD1 = HLeft(CStr(DGTrade.Item(iRow, 2)), 29, False)
                            End If

                            '상품명 인쇄
                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                ' The widths are 29 + 3 + 10, giving 42 columns per row. PadLeft
                                ' never truncates, so a quantity above 999 or an amount longer
                                ' than 10 characters widens the row instead.
                                dllPrinter.Save_Spool_Printer(prdnmD + Format(sQty1.ToString, "").PadLeft(3) + Format(dDanga1, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '규격 인쇄
                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                ' The Sale2 row puts sDanga in the 3-wide slot and the discount
                                ' dDanga2 in the 10-wide slot. With cbWhere on its first entry,
                                ' the discount prints as 0.
                                dllPrinter.Save_Spool_Printer(sBCompsnD1 + Format(sDanga.ToString, "").PadLeft(3) + Format(dDanga2, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '바코드
                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                ' The "#,##0.###" pattern groups thousands and keeps up to three
                                ' decimals without trailing zeros. For example, 12500 prints as
                                ' "12,500", 1234.5 as "1,234.5" and -3000 as "-3,000".
                                dllPrinter.Save_Spool_Printer(sBarcode + Format(sCountNot.ToString, "").PadLeft(3) + Format(SngTotal, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '상품/규격
                            If ChkAT970Prt_Sale4_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                ' The name and spec are joined first and then cut to 29 as one
                                ' string. The spec is printed here even when PrintNormNot_Opt
                                ' hides it on the Sale2 row.
                                dllPrinter.Save_Spool_Printer(HLeft(CStr(DGTrade.Item(iRow, 1) & "/" & DGTrade.Item(iRow, 2)), 29, False) + Format(sCountNot.ToString, "").PadLeft(3) + Format(SngTotal, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If

                            ' With PrintDivLine_Opt "True", every row group ends with a dash line,
                            ' so the section's closing dash line below is not printed.
                            If PrintDivLine_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If

                            ' saleCount goes up once per grid row, however many of the four detail
                            ' rows the options turn on.
                            saleCount = saleCount + 1

                            If m_bPrintSpaceLine Then
                                ' When m_bPrintSpaceLine is set, a blank line is fed after every
                                ' 10th printed row in each section.
                                If saleCount Mod 10 = 0 Then
                                    ' The spacing line passes False for bold, unlike the rows
                                    ' around it.
                                    dllPrinter.Save_Spool_Printer(vbCrLf, 0, False)
                                    dllPrinter.Print_Spool_Printer(True)
                                End If
                            End If

                        End If

                    End If
                Next
            Else
                ' In this layout column 1 holds the seq. The name moves to column 2, the spec to
                ' 3, the sign test to column 6, the line total to 9 and the product code to 12.
                For iRow = 0 To m_RowCount - 2
                    If DGTrade.Item(iRow, 0) = "√" Then
                        If Val(DGTrade.Item(iRow, 6).ToString.Replace(",", "")) >= 0 Then
                            ' 정상매출인 경우
                            sQty1 = CStr(Val(DGTrade.Item(iRow, 5).ToString.Replace(",", "")))
                            sDanga = CStr(Val(DGTrade.Item(iRow, 4).ToString.Replace(",", "")))
                            sCountNot = CStr(Val(DGTrade.Item(iRow, 6).ToString.Replace(",", "")))
                            dDanga1 = Val(DGTrade.Item(iRow, 7).ToString.Replace(",", ""))
                            dDanga2 = Val(DGTrade.Item(iRow, 8).ToString.Replace(",", ""))
                            SngTotal = Val(DGTrade.Item(iRow, 9).ToString.Replace(",", ""))
                            If cbWhere.SelectedIndex = 0 Then
                                dDanga2 = 0 '할인액은 0
                            End If

                            ' 판매액을 구한다.
                            If SngTotal > 0 Then
                                saleSum = saleSum + SngTotal
                            Else
                                buySum = buySum + SngTotal
                            End If
                            '총 판매합계액
                            SngSumTotal = SngSumTotal + SngTotal


                            If PrintBarcodeNot_Opt = "True" Then
                                sBarcode = "" '바코드미포함
                            Else
                                ' The product code for the barcode row sits in column 12 here, one
                                ' to the right of the base layout.
                                sBarcode = HLeft(PcodeToBcode(CStr(DGTrade.Item(iRow, 12))), 29, False)
                            End If
                            prdnmD = HLeft(CStr(DGTrade.Item(iRow, 2)), 29, False)

                            If PrintNormNot_Opt = True Then
                                sBCompsnD1 = ""
                            Else
                                sBCompsnD1 = HLeft(CStr(DGTrade.Item(iRow, 3)), 29, False)
                            End If


                            '상품명 인쇄
                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(prdnmD + Format(sQty1.ToString, "").PadLeft(3) + Format(dDanga1, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '규격 인쇄
                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(sBCompsnD1 + Format(sDanga.ToString, "").PadLeft(3) + Format(dDanga2, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '바코드
                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(sBarcode + Format(sCountNot.ToString, "").PadLeft(3) + Format(SngTotal, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '상품/규격
                            If ChkAT970Prt_Sale4_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(HLeft(CStr(DGTrade.Item(iRow, 2) & "/" & DGTrade.Item(iRow, 3)), 29, False) + Format(sCountNot.ToString, "").PadLeft(3) + Format(SngTotal, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If

                            saleCount = saleCount + 1
                            If m_bPrintSpaceLine Then
                                If saleCount Mod 10 = 0 Then
                                    dllPrinter.Save_Spool_Printer(vbCrLf, 0, False)
                                    dllPrinter.Print_Spool_Printer(True)
                                End If
                            End If

                        End If

                    End If
                Next
            End If

            ' The closing dash line prints only when per-row dividers are off, because with them
            ' on the last row already ends in one. Any value other than "True" or "False" prints
            ' neither.
            If PrintDivLine_Opt = "False" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '판매총건수
            If saleCount > 0 Then
                If ChkAT970Prt_BuyT1_Opt = "True" Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer("정상매출액(" & saleCount.ToString.PadLeft(2) & "건):" & Format(saleSum, "#,##0.###").PadLeft(25) & vbCrLf, 0, iBold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                    dllPrinter.Print_Spool_Printer(True)
                End If
            End If

            '**********************************************************************************
            '  반품재고 구하기
            '**********************************************************************************
            saleCount = 0
            If m_sTblnm <> "sale" Or g_DBver < "002" Then
                For iRow = 0 To m_RowCount - 2
                    If DGTrade.Item(iRow, 0) = "√" Then
                        ' This is the same test as in the sale pass with the opposite comparison,
                        ' so a row whose column 5 value is 0 never appears here.
                        If Val(DGTrade.Item(iRow, 5).ToString.Replace(",", "")) < 0 Then
                            ' 반품매출인 경우
                            sQty1 = CStr(Val(DGTrade.Item(iRow, 4).ToString.Replace(",", "")))
                            sDanga = CStr(Val(DGTrade.Item(iRow, 3).ToString.Replace(",", "")))
                            sCountNot = CStr(Val(DGTrade.Item(iRow, 5).ToString.Replace(",", "")))
                            dDanga1 = Val(DGTrade.Item(iRow, 6).ToString.Replace(",", ""))
                            dDanga2 = Val(DGTrade.Item(iRow, 7).ToString.Replace(",", ""))
                            SngTotal = Val(DGTrade.Item(iRow, 8).ToString.Replace(",", ""))
                            If cbWhere.SelectedIndex = 0 Then
                                dDanga2 = 0 '할인액은 0
                            End If

                            ' 판매액을 구한다.
                            If SngTotal > 0 Then
                                ' saleSum has already been printed by this point. A positive total
                                ' found here raises saleSum without changing any printed sale
                                ' line, but it still reaches the subtotal through SngSumTotal.
                                saleSum = saleSum + SngTotal
                            Else
                                buySum = buySum + SngTotal
                            End If
                            '총 판매합계액
                            SngSumTotal = SngSumTotal + SngTotal

                            If PrintBarcodeNot_Opt = "True" Then
                                sBarcode = "" '바코드미포함
                            Else
                                sBarcode = HLeft(PcodeToBcode(CStr(DGTrade.Item(iRow, 11))), 29, False)
                            End If
                            prdnmD = HLeft(CStr(DGTrade.Item(iRow, 1)), 29, False)

                            If PrintNormNot_Opt = True Then
                                sBCompsnD1 = ""
                            Else
                                sBCompsnD1 = HLeft(CStr(DGTrade.Item(iRow, 2)), 29, False)
                            End If


                            '상품명 인쇄
                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(prdnmD + Format(sQty1.ToString, "").PadLeft(3) + Format(dDanga1, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '규격 인쇄
                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(sBCompsnD1 + Format(sDanga.ToString, "").PadLeft(3) + Format(dDanga2, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '바코드
                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(sBarcode + Format(sCountNot.ToString, "").PadLeft(3) + Format(SngTotal, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '상품/규격
                            If ChkAT970Prt_Sale4_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(HLeft(CStr(DGTrade.Item(iRow, 1) & "/" & DGTrade.Item(iRow, 2)), 29, False) + Format(sCountNot.ToString, "").PadLeft(3) + Format(SngTotal, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If

                            saleCount = saleCount + 1
                            If m_bPrintSpaceLine Then
                                If saleCount Mod 10 = 0 Then
                                    dllPrinter.Save_Spool_Printer(vbCrLf, 0, False)
                                    dllPrinter.Print_Spool_Printer(True)
                                End If
                            End If

                        End If

                    End If
                Next
            Else
                ' The return pass reads the shifted layout the same way as the sale pass, testing
                ' column 6 for a value below 0.
                For iRow = 0 To m_RowCount - 2
                    If DGTrade.Item(iRow, 0) = "√" Then
                        If Val(DGTrade.Item(iRow, 6).ToString.Replace(",", "")) < 0 Then
                            ' 반품매출인 경우

                            sQty1 = CStr(Val(DGTrade.Item(iRow, 5).ToString.Replace(",", "")))
                            sDanga = CStr(Val(DGTrade.Item(iRow, 4).ToString.Replace(",", "")))
                            sCountNot = CStr(Val(DGTrade.Item(iRow, 6).ToString.Replace(",", "")))
                            dDanga1 = Val(DGTrade.Item(iRow, 7).ToString.Replace(",", ""))
                            dDanga2 = Val(DGTrade.Item(iRow, 8).ToString.Replace(",", ""))
                            SngTotal = Val(DGTrade.Item(iRow, 9).ToString.Replace(",", ""))
                            If cbWhere.SelectedIndex = 0 Then
                                dDanga2 = 0 '할인액은 0
                            End If


                            ' 판매액을 구한다.
                            If SngTotal > 0 Then
                                saleSum = saleSum + SngTotal
                            Else
                                buySum = buySum + SngTotal
                            End If
                            '총 판매합계액
                            SngSumTotal = SngSumTotal + SngTotal

                            If PrintBarcodeNot_Opt = "True" Then
                                sBarcode = "" '바코드미포함
                            Else
                                sBarcode = HLeft(PcodeToBcode(CStr(DGTrade.Item(iRow, 12))), 29, False)
                            End If
                            prdnmD = HLeft(CStr(DGTrade.Item(iRow, 2)), 29, False)

                            If PrintNormNot_Opt = True Then
                                sBCompsnD1 = ""
                            Else
                                sBCompsnD1 = HLeft(CStr(DGTrade.Item(iRow, 3)), 29, False)
                            End If


                            '상품명 인쇄
                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(prdnmD + Format(sQty1.ToString, "").PadLeft(3) + Format(dDanga1, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '규격 인쇄
                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(sBCompsnD1 + Format(sDanga.ToString, "").PadLeft(3) + Format(dDanga2, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '바코드
                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(sBarcode + Format(sCountNot.ToString, "").PadLeft(3) + Format(SngTotal, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If
                            '상품/규격
                            If ChkAT970Prt_Sale4_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(HLeft(CStr(DGTrade.Item(iRow, 2) & "/" & DGTrade.Item(iRow, 3)), 29, False) + Format(sCountNot.ToString, "").PadLeft(3) + Format(SngTotal, "#,##0.###").PadLeft(10) + vbCrLf, 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                dllPrinter.SetJustification_Printer(0)
                                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
                                dllPrinter.Print_Spool_Printer(True)
                            End If

                            saleCount = saleCount + 1
                            If m_bPrintSpaceLine Then
                                If saleCount Mod 10 = 0 Then
                                    dllPrinter.Save_Spool_Printer(vbCrLf, 0, False)
                                    dllPrinter.Print_Spool_Printer(True)
                                End If
                            End If

                        End If

                    End If
                Next
            End If

            ' The return section gets its closing dash line under the same rule as the sale
            ' section.
            If PrintDivLine_Opt = "False" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If


            '판매총건수
            If saleCount > 0 Then
                ' The return summary prints buySum, which holds every total of 0 or below from
                ' both passes, next to the count of return-section rows only.
                If ChkAT970Prt_BuyT2_Opt = "True" Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer("반품매출액(" & saleCount.ToString.PadLeft(2) & "건):" & Format(buySum, "#,##0.###").PadLeft(25) & vbCrLf, 0, iBold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                    dllPrinter.Print_Spool_Printer(True)
                End If

            End If

            ' The subtotal shows the net SngSumTotal of sales plus returns, not saleSum.
            dllPrinter.SetJustification_Printer(0)
            ' For example, iCountBuy 4 and SngSumTotal 42,000 print "소계(품목수량: 4건):" followed by
            ' "42,000" right-aligned in 22 characters.
            dllPrinter.Save_Spool_Printer("소계(품목수량:" & iCountBuy.ToString.PadLeft(2) & "건):" & Format(SngSumTotal, "#,##0.###").PadLeft(22) & vbCrLf, 0, iBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
            dllPrinter.Print_Spool_Printer(True)

            '판매합계액
            If ChkAT970Prt_Total_Opt = "True" Then
                ' The grand total repeats the same SngSumTotal as the subtotal.
                dllPrinter.SetJustification_Printer(0)
                ' The grand total passes 2 both to String.Format, where it is ignored, and to
                ' Save_Spool_Printer, as the section headings do.
                dllPrinter.Save_Spool_Printer(String.Format("합계: " & Format(SngSumTotal, "#,##0.###").PadLeft(15) & vbCrLf, 2), 2, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '**********************************************************************************
            '  입금재고
            '**********************************************************************************
            Dim iSaleDate As Integer
            Dim iSaleDate2 As Integer
            ' dPrevNmisuSum is set only on the seq path. Elsewhere it stays 0 and no balance uses
            ' it.
            Dim dPrevNmisuSum As Double

            ' Only when m_sTblnm is "sale" and g_DBver is at least "002" does the grid carry one
            ' extra leading column, so every index below is one higher, and column 1 then holds
            ' the seq used as the sale date. The versions are compared as text, character by
            ' character, so "0010" would sort below "002".
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' Starting the minimum at Integer.MaxValue lets the first checked row always
                ' replace it. The maximum starts at 0, so it stays 0 if every checked value is
                ' negative.
                iSaleDate = Integer.MaxValue
                iSaleDate2 = 0

                ' This loop leaves in iSaleDate and iSaleDate2 the smallest and
                ' largest column 1 value among the checked rows. For example, seqs 3, 5 and 4 give
                ' 3 and 5. If no row is checked, they are 99 and 0.
                For iRow = 0 To m_RowCount - 2
                    If DGTrade.Item(iRow, 0) = "√" Then
                        If iSaleDate > Val(DGTrade.Item(iRow, 1)) Then
                            ' CInt rounds a fractional value, so 3.6 becomes 4, while the
                            ' comparison above uses the unrounded Val result.
                            iSaleDate = CInt(Val(DGTrade.Item(iRow, 1)))
                        End If
                        If iSaleDate2 < Val(DGTrade.Item(iRow, 1)) Then
                            iSaleDate2 = CInt(Val(DGTrade.Item(iRow, 1)))
                        End If
                    End If
                Next
                If iSaleDate = Integer.MaxValue Then iSaleDate = 99

                ' The inner Try keeps a failed sum query from stopping the statement. The message
                ' is shown, dPrevNmisuSum stays 0, and the deposit and balance lines still print.
                Try

                    SQL = ""
                    ' This sums the totals of every earlier seq for the customer. When no earlier
                    ' row exists, SUM returns NULL. DBNull.ToString gives "", which Val turns into
                    ' 0.
                    SQL = SQL & "SELECT sum(total) as total "
                    SQL = SQL & " FROM sale "
                    SQL = SQL & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' iSaleDate goes into the query as an unquoted number. With nothing checked it
                    ' is 99, so sales with seq below 99 are summed.
                    SQL = SQL & " AND seq < " & iSaleDate

                    Call GetSqlReader(SQL, reader)

                    ' If reader is Nothing here, the earlier sales count as 0 and printing
                    ' continues, unlike the customer queries above, which end the method.
                    If Not reader Is Nothing Then
                        ' SUM returns a single row, so the loop keeps that one value.
                        Do While reader.Read()
                            dPrevNmisuSum = Val(reader("total").ToString)
                        Loop
                    Else
                        dPrevNmisuSum = 0
                    End If

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    ' The reader is closed here even when the sum query fails, before the deposit
                    ' lookups run.
                    If Not reader Is Nothing Then
                        reader.Close()
                    End If
                End Try
            End If

            Dim InputPrice As Double
            Dim SingoPrice As Double

            ' Both values start at 0 on each statement before one of the lookups below receives
            ' them.
            SingoPrice = 0.0#
            InputPrice = 0.0#

            ' Seq-based deposit lookups are used only when the option is on and the sale table
            ' with the extra column is in use. Every other case takes NowInputPrice2 for the whole
            ' customer.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                If m_sTblnm = "sale" And g_DBver >= "002" Then
                    ' With a single checked seq, NowInputPriceSeq and NowInputPriceSeqNow get the
                    ' same seq. dRemoSeq goes into the balances and dRemo onto the deposit line.
                    dRemoSeq = NowInputPriceSeq(txtCcode.Text, iSaleDate, SingoPrice, InputPrice)
                    ' A range lookup is used only when the checked rows span more than one seq.
                    ' With no checked rows, 99 is not below 0, so the single-seq lookup runs with
                    ' seq 99.
                    If iSaleDate <> iSaleDate2 And iSaleDate < iSaleDate2 Then
                        dRemo = NowInputPriceSeqMulti(txtCcode.Text, iSaleDate, iSaleDate2, SingoPrice, InputPrice)
                    Else
                        dRemo = NowInputPriceSeqNow(txtCcode.Text, iSaleDate, SingoPrice, InputPrice)
                    End If
                Else
                    dRemo = NowInputPrice2(txtCcode.Text, SingoPrice, InputPrice)
                End If
            Else
                dRemo = NowInputPrice2(txtCcode.Text, SingoPrice, InputPrice)
            End If


            dllPrinter.SetJustification_Printer(0)
            ' This dash line separates the totals from the deposit and balance lines and prints
            ' whatever the options say.
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, iBold)
            dllPrinter.Print_Spool_Printer(True)

            '입금액
            If ChkAT970Prt_Remo_Opt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                ' The deposit is padded to 30 characters after its label, the same width as both
                ' balance lines, so the three amounts line up.
                dllPrinter.Save_Spool_Printer(String.Format("    입금액: " + Format(dRemo, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '전미수액
            If ChkAT970Prt_Omisu_Opt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                If m_sTblnm = "sale" And g_DBver >= "002" Then
                    ' On the seq path, the previous balance adds the sales before the earliest
                    ' checked seq and takes off the deposits found by NowInputPriceSeq. dRemoSeq
                    ' is set only on that path; it stays 0 otherwise and is used nowhere else.
                    dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " + Format(dMisu + dPrevNmisuSum - dRemoSeq, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, iBold)
                Else
                    ' Outside the seq path the previous balance is dMisu alone, the customer's
                    ' stored sale balance minus the buy balance.
                    dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " + Format(dMisu, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, iBold)
                End If
                dllPrinter.Print_Spool_Printer(True)
            End If

            '현재 미수액
            If ChkAT970Prt_Nmisu_Opt = "True" Then
                ' The current balance is computed only when its line is enabled. Nothing else in
                ' the method reads dNmisu.
                If m_sTblnm = "sale" And g_DBver >= "002" Then
                    ' The current balance always equals the printed previous balance plus
                    ' SngSumTotal minus dRemo. For example, with dMisu 100,000, subtotal 42,000
                    ' and dRemo 30,000, the result is 112,000. On the seq path, adding
                    ' dPrevNmisuSum 20,000 and taking off dRemoSeq 5,000 gives 127,000.
                    dNmisu = SngSumTotal + dMisu - dRemo + dPrevNmisuSum - dRemoSeq
                Else
                    ' For example, dMisu 50,000 with a net return that makes SngSumTotal -10,000,
                    ' and dRemo 0, gives 40,000.
                    dNmisu = SngSumTotal + dMisu - dRemo
                End If
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("현  미수액: " + Format(dNmisu, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '계좌번호
            sBankNum = GetOptionValue("AccountNum", "")
            ' The account line prints sBankNum as read from the options, with no further
            ' formatting.
            If ChkAT970Prt_Bank_Opt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer("계좌  번호: " + sBankNum & vbCrLf, 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            If ChkAT970Prt_Memo_Opt = "True" Then
                ' The memo block, including its rule line, is skipped entirely when the memo text
                ' is empty.
                If PrintMemo_Opt <> "" Then
                    ' The memo goes out in a single Save_Spool_Printer call, so any line breaks in
                    ' PrintMemo_Opt reach the printer as they are.
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(PrintMemo_Opt & vbCrLf, 0, iBold)
                    dllPrinter.Print_Spool_Printer(True)
                End If
            End If

            ' The signature block prints its own rule lines above and below. An empty line on each
            ' side of the "서명 : " label leaves room to sign.
            If ChkAT970Prt_Sign_Opt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("서명 : " & vbCrLf, 2), 2, iBold)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' nb only counts the trailing blank lines fed at the end of the statement.
            Dim nb As Integer
            ' The loop runs from 0 to the option value, so OPT_PrtBlank "3" feeds 4 blank lines. A
            ' non-numeric value makes CInt throw, and the outer Catch ends the method after the
            ' rest has already printed.
            For nb = 0 To CInt(OPT_PrtBlank)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, iBold)
                dllPrinter.Print_Spool_Printer(True)
            Next

            ' Exit Sub inside the Try still runs the Finally block, so the reader check there also
            ' happens after a successful print.
            Exit Sub

        Catch ex As Exception
            ' The exception text is shown and the rest of the statement is skipped. This method
            ' does not take back lines already passed to Print_Spool_Printer.
            MessageBox.Show(ex.Message)
            Exit Sub
        Finally
            ' The IsClosed test skips a reader already closed above. A reader left open by an
            ' exception in the middle of a read is closed here.
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
        End Try
    End Sub
End Class
