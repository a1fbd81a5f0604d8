' Prints a trade receipt for the customer in txtCcode through the print object. It reads the
' supplier row (part 9) and the customer row from the customer table, then queues a header. It
' walks the checked rows of DGTrade twice: first those with a non-negative total quantity, then
' the negative ones, printing line items and keeping sale, return and grand totals. Queued text is
' handed over by PrnDef_TextPacketSend followed by PrnDef_PrintAndWaitComplete, called after the
' header, at every tenth grid row and at the end. For the sale table at version "002" or later
' every grid field sits one column further right and column 1 carries a seq, which also changes
' how the deposit and earlier balance are computed.
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaves with a message, before anything is queued, when either customer query gives no
    ''' reader. After that the only early exits are the final printer status checks and the outer
    ''' Catch.
    ''' </summary>
    Private Sub AT970_Print_Another()
        Dim pQty, pQty2 As String
        Dim tQty As String
        Dim pPrice As String
        Dim pTotal As String
        ' mOldTotal is assigned only on the sale-table path, and mSeqMisu only there when
        ' ChkSeqInputPrice also holds. Elsewhere both keep the Double default of 0.
        Dim amt, amt2, tot, tot2, nBacm, mMisu, mSeqMisu, nowMisu, mOldTotal As Double
        Dim p, p2 As Double
        Dim pBarcode, pBarcode2 As String

        ' iCmbBaecnt is the grid row index in every loop below; jCmbBaecnt is not used.
        Dim iCmbBaecnt, jCmbBaecnt As Integer

        ' The seq variables are filled only on the sale-table path. On the other path they stay 0.
        Dim sSeq_Min, sSeq_Max, sSeq_Now As Integer

        ' The outer Catch shows the exception message, and any exception ends printing at that point.
        ' Lines already sent stay printed.
        Try
            Dim compname01, ceoname01, compno01, addr101, addr201, telno01, usernm01 As String
            Dim compname02, ceoname02, addr102, addr202, telno02, kyenum02 As String

            Dim reader As SqlServerCe.SqlCeDataReader = Nothing
            Dim strQuery As String

            strQuery = ""
            ' The supplier's own company is the customer row with part 9. Its six columns are
            ' copied by position below, so the SELECT order must match the Item indexes.
            strQuery &= "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            strQuery &= " FROM customer "
            strQuery &= " WHERE part= 9"

            ' An option value of 0 means no office was chosen, so the logged-in office code
            ' g_nOcode is used instead.
            If SelectGongOfficeCode_Opt = 0 Then
                strQuery &= " AND code = '" & g_nOcode & "' "
            Else
                strQuery &= " AND code = '" + SelectGongOfficeCode_Opt.ToString + "' "
            End If

            GetSqlReader(strQuery, reader)
            ' A missing reader stops the whole receipt here. Nothing has been queued to the
            ' printer yet, so no partial output is left behind.
            If reader IsNot Nothing Then

                reader.Read()
                ' The staff name comes from the logged-in user, not from the database row.
                usernm01 = g_sUsernm
                compname01 = reader.Item(0)
                ceoname01 = reader.Item(1)
                addr101 = reader.Item(2)
                addr201 = reader.Item(3)
                telno01 = reader.Item(4)
                compno01 = reader.Item(5)

                reader.Close()
            Else

                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub

            End If

            strQuery = ""
            ' Columns 5 and 6 are the buy and sale balances. Only their difference is kept, in
            ' mMisu.
            strQuery &= "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            strQuery &= " FROM customer "
            ' Single quotes in the typed code are doubled so the text stays inside the SQL
            ' literal. The part <> 9 filter keeps the supplier row from matching.
            strQuery &= " WHERE code= " & "'" + txtCcode.Text.Replace("'", "''") & "'"
            strQuery &= " AND part <> 9 "

            GetSqlReader(strQuery, reader)
            If reader IsNot Nothing Then

                Try
                reader.Read()
                compname02 = reader.Item(0)
                ceoname02 = reader.Item(1)
                addr102 = reader.Item(2)
                addr202 = reader.Item(3)
                telno02 = reader.Item(4)
                ' Sale balance minus buy balance gives the earlier outstanding amount. For
                ' example, sale 50,000 and buy 20,000 give mMisu = 30,000.
                mMisu = reader.Item(6) - reader.Item(5)

                Finally
                ' The Finally closes this reader even when reading a column throws, before the
                ' outer Catch shows the error.
                reader.Close()
                End Try
            Else

                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub

            End If

            ' There are three option sets: plain text, double height and width for the title, and
            ' emphasized double width for section headings. Each heading switches back to the
            ' plain set afterwards.
            Dim g_tboption_ft As PrinterDLL_Net.Printer.TextOptions
            With g_tboption_ft
                .bFont_A_B = 0
                .bEmphasized = 0
                .bDouble_Height = 0
                .bDouble_Width = 0
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With

            Dim g_tboption_fdt As PrinterDLL_Net.Printer.TextOptions
            With g_tboption_fdt
                .bFont_A_B = 0
                .bEmphasized = 0
                .bDouble_Height = 1
                .bDouble_Width = 1
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With

            Dim g_tboption_dt As PrinterDLL_Net.Printer.TextOptions
            With g_tboption_dt
                .bFont_A_B = 0
                .bEmphasized = 1
                .bDouble_Height = 0
                .bDouble_Width = 1
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With

            Dim i, PrintChk As Integer
            ' Called with the configured speed and strobe values before any text is queued.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            ' The print options are strings and are compared against the literal "True". Any other
            ' value, including "true", leaves the section out.
            If ChkAT970Prt_Title_Opt = "True" Then

                print.PrnDef_TextPacketSetOptions(g_tboption_fdt)
                print.PrnDef_TextPacketAddString(m_sPrintTitle + vbCrLf)
            End If

            print.PrnDef_TextPacketSetOptions(g_tboption_ft)
            print.PrnDef_TextPacketAddString(" " + vbCrLf)

            If ChkAT970Prt_Time_Opt = "True" Then
                print.PrnDef_TextPacketSetOptions(g_tboption_ft)
                print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm") + vbCrLf)

            End If

            ''공 급자 
            If ChkAT970Prt_Give_Opt = "True" Then
                print.PrnDef_TextPacketSetOptions(g_tboption_ft)
                print.PrnDef_TextPacketAddString("================================" + vbCrLf)
                print.PrnDef_TextPacketSetOptions(g_tboption_dt)
                print.PrnDef_TextPacketAddString("    공 급 자" + vbCrLf)
                print.PrnDef_TextPacketSetOptions(g_tboption_ft)
                print.PrnDef_TextPacketAddString("================================" + vbCrLf)
                print.PrnDef_TextPacketAddString("공  급  자: " & compname01 + vbCrLf)
                print.PrnDef_TextPacketAddString("사업자  NO: " & compno01 + vbCrLf)
                print.PrnDef_TextPacketAddString("대  표  자: " & ceoname01 + vbCrLf)
                print.PrnDef_TextPacketAddString("담  당  자: " & usernm01 + vbCrLf)
                print.PrnDef_TextPacketAddString("담당자  HP: " & g_sUserhp + vbCrLf)
                print.PrnDef_TextPacketAddString("주      소: " & addr101 & addr201 + vbCrLf)
                print.PrnDef_TextPacketAddString("전화  번호: " & telno01 + vbCrLf)
            End If


            ''공 급 받 는자 
            If ChkAT970Prt_Recive_Opt = "True" Then
                print.PrnDef_TextPacketAddString("================================" + vbCrLf)
                print.PrnDef_TextPacketSetOptions(g_tboption_dt)
                print.PrnDef_TextPacketAddString(" 공 급 받 는 자" + vbCrLf)
                print.PrnDef_TextPacketSetOptions(g_tboption_ft)
                print.PrnDef_TextPacketAddString("================================" + vbCrLf)
                print.PrnDef_TextPacketAddString("공급받는자: " & compname02 + vbCrLf)
                print.PrnDef_TextPacketAddString("대  표  자: " & ceoname02 + vbCrLf)
                print.PrnDef_TextPacketAddString("주      소: " & addr102 & addr202 + vbCrLf)
                print.PrnDef_TextPacketAddString("전화  번호: " & telno02 + vbCrLf)
            End If


            ''판 매 
            print.PrnDef_TextPacketAddString("================================" + vbCrLf)
            print.PrnDef_TextPacketSetOptions(g_tboption_dt)
            print.PrnDef_TextPacketAddString("    판   매" + vbCrLf)
            print.PrnDef_TextPacketSetOptions(g_tboption_ft)
            print.PrnDef_TextPacketAddString("================================" + vbCrLf)

            ' Each of the four Sale options adds one header line here and one matching line per
            ' printed row below, so a row can take up to four lines.
            If ChkAT970Prt_Sale1_Opt = "True" Then       '//품명 + 단가
                print.PrnDef_TextPacketAddString("상품명             낱개     단가" + vbCrLf)
            End If

            If ChkAT970Prt_Sale2_Opt = "True" Then       '//규격 바코드
                print.PrnDef_TextPacketAddString("규격               박스     할인" + vbCrLf)
            End If

            If ChkAT970Prt_Sale3_Opt = "True" Then       '//규격 바코드
                print.PrnDef_TextPacketAddString("바코드           총수량   합계액" + vbCrLf)
            End If

            If ChkAT970Prt_Sale4_Opt = "True" Then       '//규격 바코드
                print.PrnDef_TextPacketAddString("상품명/규격      총수량   합계액" + vbCrLf)
            End If

            print.PrnDef_TextPacketAddString("--------------------------------" + vbCrLf)
            ' This first send flushes the header on its own, before any item rows are read.
            print.PrnDef_TextPacketSend()

            ' Codes 1 to 3 only show a message here and printing carries on; any other value is
            ' silent.
            PrintChk = print.PrnDef_PrintAndWaitComplete(50)

            If PrintChk = 1 Then

                MessageBox.Show("No Paper")

            ElseIf PrintChk = 2 Then

                MessageBox.Show("Ack Timerout")

            ElseIf PrintChk = 3 Then

                MessageBox.Show("Response TimeOut")

            End If


            ''판 매 정산 
            Dim pBuyqty As Integer
            Dim pTotal0, pBuytot, pSaletot As Double

            ' The sums are reset once and run across both passes. pBuyqty alone is reset between
            ' the passes.
            pBuyqty = 0
            tot = 0
            pTotal0 = 0
            pSaletot = 0
            pBuytot = 0

            Dim Prtnot1 As String
            Dim Prtnot2 As String

            Prtnot1 = PrintDangaNot_Opt
            Prtnot2 = PrintQutNot_Opt

            ' totalcnt counts every checked row. Each checked row falls into exactly one pass, so
            ' this count matches the rows printed by both passes together. The last grid row
            ' (m_RowCount - 1) is never visited by any loop.
            Dim totalcnt As Integer = 0
            For iCmbBaecnt = 0 To m_RowCount - 2
                If Me.DGTrade.Item(iCmbBaecnt, 0) = "√" Then
                    totalcnt += 1
                End If
            Next

            ' First pass: only checked rows whose total-quantity column is zero or more. Negative
            ' rows are left for the second pass, so returns print after normal sales.
            For iCmbBaecnt = 0 To m_RowCount - 2
                If Me.DGTrade.Item(iCmbBaecnt, 0) = "√" Then

                    ' g_DBver is compared as a string, so "001" < "002" holds. This layout has
                    ' column 1 as name, 2 as spec, 3 to 5 as quantities, 6 as unit price, 7 as the
                    ' Sale2 amount, 8 as the line total and 11 as the product code.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then

                        ' Commas are removed before Val because Val stops at the first comma.
                        ' "1,200" would read as 1; "1200" reads as 1200.
                        If Val(Me.DGTrade.Item(iCmbBaecnt, 5).ToString().Replace(",", "")) >= 0 Then


                            pQty = Val(Me.DGTrade.Item(iCmbBaecnt, 4).ToString().Replace(",", ""))
                            pQty2 = Val(Me.DGTrade.Item(iCmbBaecnt, 3).ToString().Replace(",", ""))
                            pTotal = Val(Me.DGTrade.Item(iCmbBaecnt, 5).ToString().Replace(",", ""))
                            p = Val(Me.DGTrade.Item(iCmbBaecnt, 6).ToString().Replace(",", ""))
                            amt = Val(Me.DGTrade.Item(iCmbBaecnt, 7).ToString().Replace(",", ""))
                            tot = Val(Me.DGTrade.Item(iCmbBaecnt, 8).ToString().Replace(",", ""))

                            ' Selector index 0 blanks only the printed Sale2 amount. It takes no
                            ' part in any total.
                            If cbWhere.SelectedIndex = 0 Then
                                amt = 0
                            End If

                            ' The subtotal split follows the sign of the line total, not the
                            ' quantity used to pick the pass. A zero total therefore goes into
                            ' pBuytot and adds nothing.
                            If tot > 0 Then
                                pSaletot = pSaletot + tot
                            Else
                                pBuytot = pBuytot + tot
                            End If
                            pTotal0 = pTotal0 + tot

                            ' With the option on, the barcode column is filled from a single space
                            ' instead of looking the code up with PcodeToBcode.
                            If PrintBarcodeNot_Opt = "True" Then
                                pBarcode = HLeft(" ", 19)
                            Else
                                pBarcode = HLeft(PcodeToBcode(Me.DGTrade.Item(iCmbBaecnt, 11)), 19)
                            End If

                            ' tQty actually holds the product name and pPrice the spec text. Both
                            ' are cut or padded through HLeft to 19.
                            tQty = HLeft(Me.DGTrade.Item(iCmbBaecnt, 1), 19)
                            If PrintNormNot_Opt = False Then
                                pPrice = HLeft(Me.DGTrade.Item(iCmbBaecnt, 2), 19)
                            Else
                                pPrice = ""
                            End If


                            If ChkAT970Prt_Sale1_Opt = "True" Then          '//품명 + 단가
                                ' The field widths 19 + 3 + 10 make 32 characters, the same width
                                ' as the separator lines. Prices use #,##0.###, so 1500 prints as
                                ' "1,500" right-aligned in 10 places.
                                print.PrnDef_TextPacketAddString(tQty + Format(pQty.ToString, "").PadLeft(3) + Format(p, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(pPrice + Format(pQty2.ToString, "").PadLeft(3) + Format(amt, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale3_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(pBarcode + Format(pTotal.ToString, "").PadLeft(3) + Format(tot, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If


                            If ChkAT970Prt_Sale4_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(HLeft(Me.DGTrade.Item(iCmbBaecnt, 1) & "/" & Me.DGTrade.Item(iCmbBaecnt, 2), 19) + Format(pTotal.ToString, "").PadLeft(3) + Format(tot, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                print.PrnDef_TextPacketAddString("--------------------------------" + vbCrLf)
                            End If

                            ' pBuyqty counts printed rows in this pass. With m_bPrintSpaceLine it
                            ' adds a blank line after the 10th, 20th and so on.
                            pBuyqty += 1
                            If m_bPrintSpaceLine Then
                                If pBuyqty Mod 10 = 0 Then
                                    print.PrnDef_TextPacketAddString(vbCrLf)
                                End If
                            End If
                        End If
                    Else

                        ' Sale table at version "002" or later: every field is one column to the
                        ' right of the other layout. Column 1 holds the seq read later, and the
                        ' product code is in column 12.
                        If Val(Me.DGTrade.Item(iCmbBaecnt, 6).ToString().Replace(",", "")) >= 0 Then

                            pQty = Val(Me.DGTrade.Item(iCmbBaecnt, 5).ToString().Replace(",", ""))
                            pQty2 = Val(Me.DGTrade.Item(iCmbBaecnt, 4).ToString().Replace(",", ""))
                            pTotal = Val(Me.DGTrade.Item(iCmbBaecnt, 6).ToString().Replace(",", ""))
                            p = Val(Me.DGTrade.Item(iCmbBaecnt, 7).ToString().Replace(",", ""))
                            amt = Val(Me.DGTrade.Item(iCmbBaecnt, 8).ToString().Replace(",", ""))
                            tot = Val(Me.DGTrade.Item(iCmbBaecnt, 9).ToString().Replace(",", ""))

                            If cbWhere.SelectedIndex = 0 Then
                                amt = 0
                            End If
                            If tot > 0 Then
                                pSaletot = pSaletot + tot
                            Else
                                pBuytot = pBuytot + tot
                            End If
                            pTotal0 = pTotal0 + tot

                            If PrintBarcodeNot_Opt = "True" Then
                                pBarcode = HLeft(" ", 19)
                            Else
                                pBarcode = HLeft(PcodeToBcode(Me.DGTrade.Item(iCmbBaecnt, 12)), 19)
                            End If

                            tQty = HLeft(Me.DGTrade.Item(iCmbBaecnt, 2), 19)

                            If PrintNormNot_Opt = False Then
                                pPrice = HLeft(Me.DGTrade.Item(iCmbBaecnt, 3), 19)
                            Else
                                pPrice = ""
                            End If


                            If ChkAT970Prt_Sale1_Opt = "True" Then          '//품명 + 단가
                                print.PrnDef_TextPacketAddString(tQty + Format(pQty.ToString, "").PadLeft(3) + Format(p, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(pPrice + Format(pQty2.ToString, "").PadLeft(3) + Format(amt, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale3_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(pBarcode + Format(pTotal.ToString, "").PadLeft(3) + Format(tot, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale4_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(HLeft(Me.DGTrade.Item(iCmbBaecnt, 2) & "/" & Me.DGTrade.Item(iCmbBaecnt, 3), 19) + Format(pTotal.ToString, "").PadLeft(3) + Format(tot, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                print.PrnDef_TextPacketAddString("--------------------------------" + vbCrLf)
                            End If

                            pBuyqty += 1
                            If m_bPrintSpaceLine Then
                                If pBuyqty Mod 10 = 0 Then
                                    print.PrnDef_TextPacketAddString(vbCrLf)
                                End If
                            End If
                        End If
                    End If

                End If
                ' The flush follows the grid index, not the number of printed rows, so it fires at
                ' rows 0, 10, 20 even when they are unchecked. With m_RowCount 15, rows 11 to 13
                ' stay queued until the next send.
                If iCmbBaecnt Mod 10 = 0 Then
                    print.PrnDef_TextPacketSend()
                    PrintChk = print.PrnDef_PrintAndWaitComplete(50)
                    If PrintChk = 1 Then
                        MessageBox.Show("No Paper")
                    ElseIf PrintChk = 2 Then
                        MessageBox.Show("Ack Timerout")
                    ElseIf PrintChk = 3 Then
                        MessageBox.Show("Response TimeOut")
                    End If
                End If
            Next

            '정상매출 소계
            If pBuyqty > 0 AndAlso ChkAT970Prt_BuyT1_Opt = "True" Then

                ' pSaletot is the sum of positive line totals. The count shown is the rows printed
                ' in the first pass.
                print.PrnDef_TextPacketAddString("정상매출액(" + pBuyqty.ToString.PadLeft(2) + "건):" & Format(pSaletot, "#,##0.###").PadLeft(15) + vbCrLf)
                print.PrnDef_TextPacketAddString("================================" + vbCrLf)

            End If

            ' Only the row count restarts, so the blank-line spacing and the returns subtotal
            ' count cover the second pass alone.
            pBuyqty = 0

            ' Second pass: the same two layouts, now taking only rows whose total quantity is
            ' negative.
            For iCmbBaecnt = 0 To m_RowCount - 2

                If Me.DGTrade.Item(iCmbBaecnt, 0) = "√" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        If Val(Me.DGTrade.Item(iCmbBaecnt, 5).ToString().Replace(",", "")) < 0 Then

                            ' Same column mapping as in the first pass for this layout.
                            pQty = Val(Me.DGTrade.Item(iCmbBaecnt, 4).ToString().Replace(",", ""))
                            pQty2 = Val(Me.DGTrade.Item(iCmbBaecnt, 3).ToString().Replace(",", ""))
                            pTotal = Val(Me.DGTrade.Item(iCmbBaecnt, 5).ToString().Replace(",", ""))
                            p = Val(Me.DGTrade.Item(iCmbBaecnt, 6).ToString().Replace(",", ""))
                            amt = Val(Me.DGTrade.Item(iCmbBaecnt, 7).ToString().Replace(",", ""))
                            tot = Val(Me.DGTrade.Item(iCmbBaecnt, 8).ToString().Replace(",", ""))

                            If cbWhere.SelectedIndex = 0 Then
                                amt = 0
                            End If

                            If tot > 0 Then
                                pSaletot = pSaletot + tot
                            Else
                                pBuytot = pBuytot + tot
                            End If
                            pTotal0 = pTotal0 + tot

                            If PrintBarcodeNot_Opt = "True" Then
                                pBarcode = HLeft(" ", 19)
                            Else
                                pBarcode = HLeft(PcodeToBcode(Me.DGTrade.Item(iCmbBaecnt, 11)), 19)
                            End If

                            tQty = HLeft(Me.DGTrade.Item(iCmbBaecnt, 1), 19)

                            If PrintNormNot_Opt = False Then
                                pPrice = HLeft(Me.DGTrade.Item(iCmbBaecnt, 2), 19)
                            Else
                                pPrice = ""
                            End If


                            If ChkAT970Prt_Sale1_Opt = "True" Then          '//품명 + 단가
                                print.PrnDef_TextPacketAddString(tQty + Format(pQty.ToString, "").PadLeft(3) + Format(p, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(pPrice + Format(pQty2.ToString, "").PadLeft(3) + Format(amt, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale3_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(pBarcode + Format(pTotal.ToString, "").PadLeft(3) + Format(tot, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale4_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(HLeft(Me.DGTrade.Item(iCmbBaecnt, 1) & "/" & Me.DGTrade.Item(iCmbBaecnt, 2), 19) + Format(pTotal.ToString, "").PadLeft(3) + Format(tot, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                print.PrnDef_TextPacketAddString("--------------------------------" + vbCrLf)
                            End If

                            pBuyqty += 1
                            If m_bPrintSpaceLine Then
                                If pBuyqty Mod 10 = 0 Then
                                    print.PrnDef_TextPacketAddString(vbCrLf)
                                End If
                            End If
                        End If
                    Else
                        '출력 수정
                        If Val(Me.DGTrade.Item(iCmbBaecnt, 6).ToString().Replace(",", "")) < 0 Then

                            ' Sale-table layout again, shifted one column right, with the code in
                            ' column 12.
                            pQty = Val(Me.DGTrade.Item(iCmbBaecnt, 5).ToString().Replace(",", ""))
                            pQty2 = Val(Me.DGTrade.Item(iCmbBaecnt, 4).ToString().Replace(",", ""))
                            pTotal = Val(Me.DGTrade.Item(iCmbBaecnt, 6).ToString().Replace(",", ""))
                            p = Val(Me.DGTrade.Item(iCmbBaecnt, 7).ToString().Replace(",", ""))
                            amt = Val(Me.DGTrade.Item(iCmbBaecnt, 8).ToString().Replace(",", ""))
                            tot = Val(Me.DGTrade.Item(iCmbBaecnt, 9).ToString().Replace(",", ""))

                            If cbWhere.SelectedIndex = 0 Then
                                amt = 0
                            End If

                            If tot > 0 Then
                                pSaletot = pSaletot + tot
                            Else
                                pBuytot = pBuytot + tot
                            End If
                            pTotal0 = pTotal0 + tot

                            If PrintBarcodeNot_Opt = "True" Then
                                pBarcode = HLeft(" ", 19)
                            Else
                                pBarcode = HLeft(PcodeToBcode(Me.DGTrade.Item(iCmbBaecnt, 12)), 19)
                            End If

                            tQty = HLeft(Me.DGTrade.Item(iCmbBaecnt, 2), 19)
                            If PrintNormNot_Opt = False Then
                                pPrice = HLeft(Me.DGTrade.Item(iCmbBaecnt, 3), 19)
                            Else
                                pPrice = ""
                            End If


                            If ChkAT970Prt_Sale1_Opt = "True" Then          '//품명 + 단가
                                print.PrnDef_TextPacketAddString(tQty + Format(pQty.ToString, "").PadLeft(3) + Format(p, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(pPrice + Format(pQty2.ToString, "").PadLeft(3) + Format(amt, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If ChkAT970Prt_Sale3_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(pBarcode + Format(pTotal.ToString, "").PadLeft(3) + Format(tot, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If


                            If ChkAT970Prt_Sale4_Opt = "True" Then          '//규격 바코드
                                print.PrnDef_TextPacketAddString(HLeft(Me.DGTrade.Item(iCmbBaecnt, 2) & "/" & Me.DGTrade.Item(iCmbBaecnt, 3), 19) + Format(pTotal.ToString, "").PadLeft(3) + Format(tot, "#,##0.###").PadLeft(10) + vbCrLf)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                print.PrnDef_TextPacketAddString("--------------------------------" + vbCrLf)
                            End If

                            pBuyqty += 1
                            If m_bPrintSpaceLine Then
                                If pBuyqty Mod 10 = 0 Then
                                    print.PrnDef_TextPacketAddString(vbCrLf)
                                End If
                            End If
                        End If

                    End If


                End If

                ' Same index-based flushing as in the first pass.
                If iCmbBaecnt Mod 10 = 0 Then
                    print.PrnDef_TextPacketSend()
                    PrintChk = print.PrnDef_PrintAndWaitComplete(50)
                    If PrintChk = 1 Then
                        MessageBox.Show("No Paper")
                    ElseIf PrintChk = 2 Then
                        MessageBox.Show("Ack Timerout")
                    ElseIf PrintChk = 3 Then
                        MessageBox.Show("Response TimeOut")
                    End If
                End If
            Next


            ''반품 매출 소계
            If pBuyqty > 0 AndAlso ChkAT970Prt_BuyT2_Opt = "True" Then

                ' pBuytot holds the non-positive line totals, so this figure is usually negative,
                ' e.g. -1,500 for one returned item.
                print.PrnDef_TextPacketAddString("반품매출액(" + pBuyqty.ToString.PadLeft(2) + "건):" & Format(pBuytot, "#,##0.###").PadLeft(15) + vbCrLf)
                print.PrnDef_TextPacketAddString("================================" + vbCrLf)

            End If


            ''합계 
            print.PrnDef_TextPacketAddString("소계(품목수량:" + totalcnt.ToString.PadLeft(2) + "건):" & Format(pTotal0, "#,##0.###").PadLeft(12) + vbCrLf)
            print.PrnDef_TextPacketAddString("--------------------------------" + vbCrLf)

            ' The grand total equals pSaletot + pBuytot. For example, lines of 3,000, 1,500 and
            ' -1,500 give 3,000.
            If ChkAT970Prt_Total_Opt = "True" Then
                print.PrnDef_TextPacketSetOptions(g_tboption_dt)
                print.PrnDef_TextPacketAddString("합계: " & Format(pTotal0, "#,##0.###").PadLeft(10) + vbCrLf)
                print.PrnDef_TextPacketSetOptions(g_tboption_ft)
            End If


            ' sSeq_Now ends as the smallest and sSeq_Min as the largest seq among checked rows.
            ' Example: seqs 3 and 5 give sSeq_Now = 3 and sSeq_Min = 5. With no checked row
            ' sSeq_Now is set to 99.
            If m_sTblnm = "sale" And g_DBver >= "002" Then

                ' The MaxValue start lets the first checked seq win the minimum test. The 0 start
                ' lets it win the maximum test.
                sSeq_Now = Integer.MaxValue
                sSeq_Min = 0

                For iCmbBaecnt = 0 To m_RowCount - 2
                    If Me.DGTrade.Item(iCmbBaecnt, 0) = "√" Then
                        ' Column 1 is the seq only in the sale-table layout, which is the only
                        ' path that reaches this loop.
                        If sSeq_Now > Val(Me.DGTrade.Item(iCmbBaecnt, 1)) Then sSeq_Now = Val(Me.DGTrade.Item(iCmbBaecnt, 1))
                        If sSeq_Min < Val(Me.DGTrade.Item(iCmbBaecnt, 1)) Then sSeq_Min = Val(Me.DGTrade.Item(iCmbBaecnt, 1))
                    End If
                Next
                If sSeq_Now = Integer.MaxValue Then sSeq_Now = 99


                ' This sums the customer's sale totals for all seqs before the smallest printed
                ' one, giving the balance that came before this receipt.
                Try
                    strQuery = ""
                    strQuery &= "SELECT sum(total) as total "
                    strQuery &= " FROM sale "
                    strQuery &= " WHERE ccode = '" + txtCcode.Text.Replace("'", "''") + "'"
                    ' With checked seqs 3 and 5, only seqs 1 and 2 are summed.
                    strQuery &= " AND seq < " & sSeq_Now

                    GetSqlReader(strQuery, reader)
                    If reader IsNot Nothing Then

                        While reader.Read()

                            ' With no earlier rows SUM returns NULL, whose ToString is "", and
                            ' Val("") is 0, so mOldTotal becomes 0.
                            mOldTotal = Val(reader("total").ToString)


                        End While

                    Else

                        mOldTotal = 0

                    End If

                Catch ex As Exception

                    ' A failed query only shows its message. mOldTotal stays at its earlier value
                    ' and printing continues.
                    MessageBox.Show(ex.Message)

                Finally
                    If reader IsNot Nothing Then reader.Close()

                End Try


            End If

            ' These two are passed to each deposit helper but are not read afterwards in this
            ' method.
            Dim dWoljul_At970_1 As Double = 0
            Dim dYSum_At970_1 As Double = 0

            ' Only the sale-table path with this option on works by seq. mSeqMisu then takes the
            ' value for the first seq, and nBacm the deposit for the printed range.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    nBacm = NowInputPrice2(txtCcode.Text, dWoljul_At970_1, dYSum_At970_1)
                Else
                    mSeqMisu = NowInputPriceSeq(txtCcode.Text, sSeq_Now, dWoljul_At970_1, dYSum_At970_1)
                    ' Checked seqs 3 and 5 call the Multi variant for 3 to 5. A single seq 4 gives
                    ' 4 and 4 and calls SeqNow. No checked rows give 99 and 0, which also calls
                    ' SeqNow with 99.
                    If sSeq_Now <> sSeq_Min And sSeq_Now < sSeq_Min Then
                        nBacm = NowInputPriceSeqMulti(txtCcode.Text, sSeq_Now, sSeq_Min, dWoljul_At970_1, dYSum_At970_1)
                    Else
                        nBacm = NowInputPriceSeqNow(txtCcode.Text, sSeq_Now, dWoljul_At970_1, dYSum_At970_1)
                    End If
                End If

            Else
                ' With the option off, even the sale-table layout uses the customer-wide deposit
                ' and does not call NowInputPriceSeq, so mSeqMisu stays 0.
                nBacm = NowInputPrice2(txtCcode.Text, dWoljul_At970_1, dYSum_At970_1)
            End If


            print.PrnDef_TextPacketAddString("--------------------------------" + vbCrLf)

            '입금액 	
            If ChkAT970Prt_Remo_Opt = "True" Then
                ' nBacm is the deposit from whichever helper ran above.
                print.PrnDef_TextPacketAddString("    입금액: " & Format(nBacm, "#,##0.###").PadLeft(20) + vbCrLf)
            End If

            '전미수액

            If ChkAT970Prt_Omisu_Opt = "True" Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    ' On this layout the earlier balance is the customer-table difference read at
                    ' the start.
                    print.PrnDef_TextPacketAddString("전  미수액: " & Format(mMisu, "#,##0.###").PadLeft(20) + vbCrLf)
                Else
                    ' The earlier sales before this seq range are added and the amount the seq
                    ' helper returned is taken off. For example, 30,000 + 20,000 - 5,000 prints
                    ' 45,000.
                    print.PrnDef_TextPacketAddString("전  미수액: " & Format(mMisu + mOldTotal - mSeqMisu, "#,##0.###").PadLeft(20) + vbCrLf)
                End If
            End If

            If ChkAT970Prt_Nmisu_Opt = "True" Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    ' In both layouts the current balance is the printed earlier balance plus this
                    ' receipt's total minus the deposit. For example, 30,000 + 4,500 - 10,000 =
                    ' 24,500.
                    nowMisu = pTotal0 + mMisu - nBacm
                Else
                    ' Adds the same mOldTotal - mSeqMisu adjustment as the earlier-balance line,
                    ' so the two printed figures stay consistent.
                    nowMisu = pTotal0 + mMisu - nBacm + mOldTotal - mSeqMisu
                End If

                print.PrnDef_TextPacketAddString("현  미수액: " & Format(nowMisu, "#,##0.###").PadLeft(20) + vbCrLf)
            End If

            Dim sAccountNum As String
            ' The account number is read even when its line is switched off. An unset option
            ' prints an empty value.
            sAccountNum = GetOptionValue("AccountNum", "")
            If ChkAT970Prt_Bank_Opt = "True" Then

                print.PrnDef_TextPacketAddString("계좌  번호: " & sAccountNum + vbCrLf)

            End If

            If ChkAT970Prt_Memo_Opt = "True" Then
                ' The memo and its separator are left out entirely when the memo text is empty.
                If PrintMemo_Opt <> "" Then
                    print.PrnDef_TextPacketAddString("================================" + vbCrLf)
                    print.PrnDef_TextPacketAddString(PrintMemo_Opt + vbCrLf)

                End If
            End If

            ' Blank lines around the double-width heading leave room for a handwritten signature
            ' between the two rules.
            If ChkAT970Prt_Sign_Opt = "True" Then
                print.PrnDef_TextPacketAddString("================================" + vbCrLf)
                print.PrnDef_TextPacketAddString(vbCrLf)

                print.PrnDef_TextPacketSetOptions(g_tboption_dt)
                print.PrnDef_TextPacketAddString("서명" + vbCrLf)
                print.PrnDef_TextPacketSetOptions(g_tboption_ft)

                print.PrnDef_TextPacketAddString(vbCrLf)
                print.PrnDef_TextPacketAddString("================================" + vbCrLf)
            End If

            ' The loop runs from 0, so it feeds one line more than the option value. "3" gives
            ' four blank lines, and an empty or non-numeric value gives one.
            For i = 0 To Val(OPT_PrtBlank)
                print.PrnDef_TextPacketAddString(vbCrLf)
            Next
            ' This final send carries everything queued since the last ten-row flush, including
            ' the subtotals and footer.
            print.PrnDef_TextPacketSend()
            PrintChk = print.PrnDef_PrintAndWaitComplete(50)

            If PrintChk = 1 Then

                MessageBox.Show("No Paper")
                ' These exits sit at the very end, so they act the same as falling through after
                ' the message.
                Exit Sub

            ElseIf PrintChk = 2 Then

                MessageBox.Show("Ack Timerout")
                Exit Sub

            ElseIf PrintChk = 3 Then
                MessageBox.Show("Response TimeOut")
                Exit Sub
            End If

        Catch ex As Exception
            ' Errors from the queries, the grid reads or the print calls all end here with their
            ' message.
            MessageBox.Show(ex.Message)
        Finally
        End Try


    End Sub

End Class
