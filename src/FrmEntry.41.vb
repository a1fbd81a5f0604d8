' Prints a trade statement slip on a receipt printer for the rows ticked with "√" in the DGTrade
' grid of the entry form. It first reads the office's own customer record (part 9) and the
' counterparty named in txtCcode (part <> 9) from the SQL CE database. It then opens
' PrinterControl and prints header blocks switched on by the ChkAT970Prt_* option strings. The
' ticked lines are printed in two passes, normal lines first and return lines second. Totals
' gathered in those passes feed the subtotal, the taxable and tax-exempt split, and the balance
' lines, which also use the NowInputPrice* helpers. When m_sTblnm is "sale" and g_DBver compares
' as "002" or later, every grid column index shifts up by one, and column 1 then holds the
' sequence number used to find earlier slips.
Imports System.Math
Imports System.Data.SqlServerCe
Imports M3PosDllNet
Imports TORLAREX.ModMain
Imports TORLAREX.ModDBFunc
Imports TORLAREX.ModString


Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole slip in one pass over the printer, with no return value. Every figure
    ''' printed after the item lines comes from accumulators filled in the two item loops, so those
    ''' loops must run before the summary section.
    ''' </summary>
    Private Sub Prt_STM7700_Box()
        Dim i, i2 As Integer
        Dim ip_total_a As Double
        Dim ip_before_a As Double
        ' sq1, sq2 and sp are declared String but receive numbers. The arithmetic below depends on
        ' implicit conversion back to Double.
        Dim sq1, sq2 As String
        Dim sp As String
        Dim sp_remo1, sp_remo2 As Double
        ' sp_remo_seq holds a line's discount and sp_remo_seq2 its unit price. sp_remo_seq3 is
        ' reused to hold the counterparty's phone number.
        Dim sp_remo_seq, sp_remo_seq2, sp_remo_seq3 As String
        ' sp_remo_seq_min holds the counterparty's carried-over balance, read at the second query.
        Dim sp_remo_seq_min, sp_remo_seq_max As Double
        Dim stmp As String
        Dim ip_sum1_a As Double
        Dim im_user_total_e As Double
        Dim sp_sum2_db2_e As Double
        Dim sp_total_a As Double
        Dim sp_tota_db2_e As Double
        Dim sp_Name, sp_sub1, sp_sub2 As String
        Dim result As Int32
        Dim snum As String = ""
        Dim str_body As String = ""
        Dim sdanwi(2) As Byte
        Dim DR As SqlCeDataReader = Nothing
        Dim strComp As String
        Dim strCeo As String
        Dim strAddr1 As String
        Dim strAddr2 As String
        Dim strTeleno1 As String
        Dim strCompSN As String
        Dim strCrntCorp As String
        Dim strFoodTyp As String
        Dim strDrtyTyp As String
        Dim strCustAddr1 As String
        Dim strCustAddr2 As String
        Dim strQry As String
        Dim bPrtOpen As Boolean = False
        ' Any exception here is caught and its message shown, and the printout stops wherever it
        ' failed.
        Try
            ' The own office is the customer row with part = 9. When SelectGongOfficeCode_Opt is
            ' 0, the office code falls back to g_nOcode.
            strQry = ""
            strQry = strQry & " SELECT compname, ceoname, addr1, addr2, telno1, compsn  "
            strQry = strQry & " FROM customer "
            strQry = strQry & " WHERE part = 9"
            If SelectGongOfficeCode_Opt = 0 Then
                strQry = strQry & " AND code = '" & g_nOcode & "' "
            Else
                strQry = strQry & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' GetSqlReader fills DR by reference, and a Nothing reader is treated as "no data".
            ' The message is then shown and the method ends before the printer is opened.
            GetSqlReader(strQry, DR)

            If Not DR Is Nothing Then
                ' Columns are read by position in SELECT order. Concatenating each one onto ""
                ' turns a NULL column into an empty string instead of an error.
                DR.Read()
                ' The person in charge printed on the slip is the logged-in user, not a database
                ' column.
                strCrntCorp = "" & g_sUsernm
                strComp = "" & DR.Item(0)
                strCeo = "" & DR.Item(1)
                strAddr1 = "" & DR.Item(2)
                strAddr2 = "" & DR.Item(3)
                strTeleno1 = "" & DR.Item(4)
                strCompSN = "" & DR.Item(5)
                DR.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            strQry = ""
            strQry = strQry & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            strQry = strQry & " FROM customer "
            ' The counterparty is looked up by the code typed in txtCcode, with single quotes
            ' doubled. The part <> 9 filter keeps the lookup from matching the office's own row.
            strQry = strQry & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            strQry = strQry & " AND part <> 9 "

            GetSqlReader(strQry, DR)

            If Not DR Is Nothing Then
                DR.Read()
                ' strFoodTyp receives the counterparty's company name and strDrtyTyp its
                ' representative's name. These are printed in the receiver block despite the
                ' variable names.
                strFoodTyp = "" & DR.Item(0)
                strDrtyTyp = "" & DR.Item(1)
                strCustAddr1 = "" & DR.Item(2)
                strCustAddr2 = "" & DR.Item(3)
                sp_remo_seq3 = "" & DR.Item(4)

                ' The carried-over balance is curn_baln_sale minus curn_baln_buy. For example,
                ' 150,000 minus 30,000 gives 120,000. Both columns must convert to numbers; if
                ' either fails, the outer Catch shows the message and nothing is printed, because
                ' the printer is not yet open.
                sp_remo_seq_min = DR.Item(6) - DR.Item(5)
                DR.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            Dim nFontBold As Long

            ' nFontBold is later added to 2000 for PrinterSetBold. An OPT_PrtBold of "True" gives
            ' 2002, and any other value gives 2000.
            If OPT_PrtBold = "True" Then
                nFontBold = 2
            Else
                nFontBold = 0
            End If

            ' bPrtOpen records that the printer is open, so the outer Catch knows whether it must
            ' close it.
            PrinterControl.PrinterOpen()
            bPrtOpen = True
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            ' The font language set here is switched to 2012 after printing, on both the normal
            ' path and the Catch path.
            PrinterControl.PrinterSetFontLang(2013)
            PrinterControl.PrinterSetSpacingLine(50)

            If ChkAT970Prt_Title_Opt = "True" Then
                ' The title is printed with the alternate font and size settings. The settings are
                ' then reset to the 2000 and 2100 baseline that the rest of the slip assumes.
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)
                PrinterControl.PrinterSetFontSize(2004, 2005)
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint(Me.m_sPrintTitle & vbCrLf)

                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
            End If

            PrinterControl.PrinterLineFeed(1)

            If ChkAT970Prt_Time_Opt = "True" Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterLineFeed(1)
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If


            ' This block prints the office's own details. cbWhere index 1 labels the office as the
            ' receiver, and any other index labels it as the supplier.
            If ChkAT970Prt_Give_Opt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                If Me.cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & strComp & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & strComp & vbCrLf)
                End If
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)

                PrinterControl.PrinterPrint("사업자  NO: " & strCompSN & vbCrLf)
                PrinterControl.PrinterPrint("대  표  자: " & strCeo & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & strCrntCorp & vbCrLf)
                ' The handset number comes from the global g_sUserhp rather than from the customer
                ' row.
                PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & strAddr1 & strAddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & strTeleno1 & vbCrLf)
            End If

            ' This block prints the counterparty and uses the opposite label to the block above
            ' for the same cbWhere index. When both blocks are on, the two parties always carry
            ' different roles.
            If ChkAT970Prt_Recive_Opt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                ' The bold setting chosen from OPT_PrtBold stays in force for the rest of the
                ' slip.
                PrinterControl.PrinterSetBold(CInt(2000 + nFontBold))
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)

                If cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & strFoodTyp & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & strFoodTyp & vbCrLf)
                End If
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("대  표  자: " & strDrtyTyp & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & strCustAddr1 & strCustAddr2 & vbCrLf)
                ' sp_remo_seq3 carries the counterparty's telno1.
                PrinterControl.PrinterPrint("전화  번호: " & sp_remo_seq3 & vbCrLf)
            End If

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(CInt(2000 + nFontBold))
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            ' Only the exact text "sale" selects the sales heading. Any other table name prints
            ' the purchase heading.
            If Me.m_sTblnm = "sale" Then
                PrinterControl.PrinterPrint("판     매" & vbCrLf)
            Else
                PrinterControl.PrinterPrint("구     매" & vbCrLf)
            End If
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            ' These header lines mirror the two per-item lines printed in the loops. Sale1 gives
            ' code, name and unit price, and Sale2 gives quantities and amount.
            If ChkAT970Prt_Sale1_Opt = "True" Then
                PrinterControl.PrinterPrint("상품명/규격                 단가" & vbCrLf)
            End If

            If ChkAT970Prt_Sale2_Opt = "True" Then
                PrinterControl.PrinterPrint("박스/낱개/총수량            금액" & vbCrLf)
            End If

            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            ' The ..._a/summ accumulators and ip_sum1_a collect normal lines. ip_sum2_e, sp_sum2_a
            ' and sp_sum1_e collect return lines. sp_vat_e collects VAT from both. nVatY and nVatN
            ' count the printed lines of each pass.
            sp_sum2_db2_e = 0
            sp_total_a = 0
            ip_sum1_a = 0
            Dim ip_sum2_e As Double = 0
            Dim sp_tota_e As Double = 0
            Dim nVatY As Integer = 0
            Dim nVatN As Integer = 0
            Dim sp_vat_e As Double = 0
            Dim sp_summ2_a As Double = 0
            Dim sp_summ1_a As Double = 0
            Dim sp_sum1_e As Double = 0
            Dim sp_sum2_a As Double = 0


            ' Rows 0 to m_RowCount - 2 are scanned, so the grid's final row is never printed. Only
            ' rows ticked with "√" in column 0 are used.
            For i = 0 To m_RowCount - 2
                If DGTrade(i, 0) = "√" Then
                    ' This is the older column layout: pieces 3, per box 4, boxes 5, price 6,
                    ' discount 7, supply 13, VAT 14. The Else branch handles sales on "002" or
                    ' later, where each of these is one column higher.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' The first pass takes only lines whose box count is zero or more.
                        ' Negative counts are left for the second pass, so returns print after all
                        ' normal lines.
                        If Val(DGTrade(i, 5).ToString.Replace(",", "")) >= 0 Then
                            ' 박스수
                            sq1 = Val(DGTrade(i, 5).ToString.Replace(",", ""))
                            ' 박스입수
                            sq2 = DGTrade(i, 4).ToString.Replace(",", "")
                            ' 낱개
                            sp = DGTrade(i, 3).ToString.Replace(",", "")    ' 낱개
                            sp_remo_seq2 = Trim(DGTrade(i, 6).ToString.Replace(",", ""))   '' 단가
                            sp_remo_seq = Trim(DGTrade(i, 7).ToString.Replace(",", ""))   ' 할인

                            ' With cbWhere at index 0, the discount is ignored for every line.
                            If Me.cbWhere.SelectedIndex = 0 Then
                                sp_remo_seq = 0
                            End If

                            ' The line amount is boxes times unit price minus discount. It is
                            ' formatted with separators and converted back to Double, which rounds
                            ' it to three decimals. For example, 3 boxes at 12,500 with 500 off
                            ' gives 37,000. An unconvertible price cell raises an error here and
                            ' ends the printout in the outer Catch.
                            sp_sum2_db2_e = Format(((sq1 * sp_remo_seq2) - sp_remo_seq), "#,##0.###")

                            ' 부가세
                            Dim cnt_db2_sy As Double = Val(DGTrade(i, 14).ToString.Replace(",", ""))
                            ' VAT is summed for every line regardless of how the line is classed
                            ' below.
                            sp_vat_e += Val(DGTrade(i, 14).ToString.Replace(",", ""))
                            ' 총합계
                            ip_sum1_a += sp_sum2_db2_e

                            ' A line counts as tax-exempt only when its VAT cell is exactly "" or
                            ' "0", and its supply amount goes to sp_summ1_a. Any other text, such
                            ' as "0.00", counts as taxable and goes to sp_summ2_a.
                            Select Case CStr(DGTrade(i, 14))
                                Case "", "0"
                                    ' 면세
                                    sp_summ1_a += Val(DGTrade(i, 13).ToString.Replace(",", ""))
                                    If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                        sp_Name = "*" & HLeft(DGTrade(i, 1), 17)
                                    Else
                                        sp_Name = HLeft(DGTrade(i, 1), 17)
                                    End If
                                Case Else
                                    ' 과세
                                    sp_summ2_a += Val(DGTrade(i, 13).ToString.Replace(",", ""))
                                    sp_Name = HLeft(DGTrade(i, 1), 17)
                            End Select

                            sp_sub1 = HLeft(DGTrade(i, 2), 21)    ' 상품명: 제품명
                            If PrintBarcodeNot_Opt = "True" Then
                                sp_sub2 = ""
                            Else
                                sp_sub2 = PcodeToBcode(DGTrade(i, 11).ToString)
                            End If
                            sp_sub2 = HLeft(sp_sub2, 22)
                            ' The code/name text and the pieces/per-box/boxes text are each passed
                            ' through HLeft with 20. The figure after each is right-aligned in 12
                            ' characters by PadLeft.
                            Dim temp As String = HLeft(DGTrade(i, 1) & "/" & DGTrade(i, 2), 20)      ' 상품번호
                            Dim temp1 As String = HLeft(sp & "/" & sq2 & "/" & sq1, 20)

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(temp & Format(CDbl(sp_remo_seq2), "#,##0.###").PadLeft(12) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                PrinterControl.PrinterPrint(temp1 & Format(sp_sum2_db2_e, "#,##0.###").PadLeft(12) & vbCrLf)
                            End If

                            ' Each printed normal line adds one to nVatY. The sum nVatY + nVatN
                            ' decides whether the subtotal section prints.
                            nVatY += 1
                        End If
                    Else
                        ' This is the same logic as the branch above, using the shifted column
                        ' layout of newer sales tables.
                        If Val(DGTrade(i, 6).ToString.Replace(",", "")) >= 0 Then
                            ' 박스수
                            sq1 = Val(DGTrade(i, 6).ToString.Replace(",", ""))
                            ' 박스입수
                            sq2 = DGTrade(i, 5).ToString.Replace(",", "")
                            ' 낱개
                            sp = DGTrade(i, 4).ToString.Replace(",", "")    ' 낱개
                            sp_remo_seq2 = Trim(DGTrade(i, 7).ToString.Replace(",", ""))   '' 단가
                            sp_remo_seq = Trim(DGTrade(i, 8).ToString.Replace(",", ""))   ' 할인

                            If Me.cbWhere.SelectedIndex = 0 Then
                                sp_remo_seq = 0
                            End If

                            ' With shifted columns, the amount is still boxes times price minus
                            ' discount, now read from columns 6, 7 and 8.
                            sp_sum2_db2_e = Format(((sq1 * sp_remo_seq2) - sp_remo_seq), "#,##0.###")

                            ' 부가세
                            Dim cnt_db2_sy As Double = Val(DGTrade(i, 15).ToString.Replace(",", ""))
                            sp_vat_e += Val(DGTrade(i, 15).ToString.Replace(",", ""))
                            ' 총합계
                            ip_sum1_a += sp_sum2_db2_e

                            ' The VAT text comes from column 15 here and the supply amount from
                            ' column 14. The "" or "0" rule for tax-exempt lines is unchanged.
                            Select Case CStr(DGTrade(i, 15))
                                Case "", "0"
                                    ' 면세
                                    sp_summ1_a += Val(DGTrade(i, 14).ToString.Replace(",", ""))
                                    If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                        sp_Name = "*" & HLeft(DGTrade(i, 2), 16)
                                    Else
                                        sp_Name = HLeft(DGTrade(i, 2), 16)
                                    End If
                                Case Else
                                    ' 과세
                                    sp_summ2_a += Val(DGTrade(i, 14).ToString.Replace(",", ""))
                                    sp_Name = HLeft(DGTrade(i, 2), 16)
                            End Select

                            sp_sub1 = HLeft(DGTrade(i, 3), 21)    ' 상품명: 제품명
                            If PrintBarcodeNot_Opt = "True" Then
                                sp_sub2 = ""
                            Else
                                sp_sub2 = PcodeToBcode(DGTrade(i, 12).ToString)
                            End If
                            sp_sub2 = HLeft(sp_sub2, 22)
                            Dim temp As String = HLeft(DGTrade(i, 2) & "/" & DGTrade(i, 3), 20)      ' 상품번호
                            Dim temp1 As String = HLeft(sp & "/" & sq2 & "/" & sq1, 20)

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(temp & Format(CDbl(sp_remo_seq2), "#,##0.###").PadLeft(12) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                PrinterControl.PrinterPrint(temp1 & Format(sp_sum2_db2_e, "#,##0.###").PadLeft(12) & vbCrLf)
                            End If

                            ' This counter is shared with the older-layout branch, so nVatY counts
                            ' normal lines from either layout.
                            nVatY += 1
                        End If

                    End If
                End If
            Next i

            ' The second pass prints return lines, meaning those with a negative box count, in the
            ' same grid order.
            For i = 0 To m_RowCount - 2
                If DGTrade(i, 0) = "√" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then

                        If Val(DGTrade(i, 5).ToString.Replace(",", "")) < 0 Then
                            ' 박스수
                            sq1 = IIf(Trim(DGTrade(i, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(i, 5).ToString.Replace(",", "")) ' 박스수
                            ' 박스입수
                            sq2 = IIf(Trim(DGTrade(i, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(i, 4).ToString.Replace(",", ""))   ' 박스 입수
                            ' 낱개
                            sp = IIf(Trim(DGTrade(i, 3).ToString.Replace(",", "")) = "0", "1", DGTrade(i, 3).ToString.Replace(",", ""))    ' 낱개
                            ' Above, a per-box or pieces value of "0" is shown as 1. The box count
                            ' is negative in this pass, so it is never replaced.
                            sp_remo_seq2 = Trim(DGTrade(i, 6).ToString.Replace(",", ""))   '' 단가
                            sp_remo_seq = Trim(DGTrade(i, 7))   ' 할인

                            If Me.cbWhere.SelectedIndex = 0 Then
                                sp_remo_seq = 0
                            End If

                            ' The amount comes out negative for returns. For example, -2 boxes at
                            ' 12,500 gives -25,000, which is added to ip_sum2_e.
                            sp_sum2_db2_e = Format(((sq1 * sp_remo_seq2) - sp_remo_seq), "#,##0.###")

                            ' 부가세
                            Dim cnt_db2_sy As Double = Val(DGTrade(i, 14).ToString.Replace(",", ""))
                            sp_vat_e += Val(DGTrade(i, 14).ToString.Replace(",", ""))
                            ' 총합계
                            ip_sum2_e += sp_sum2_db2_e

                            ' Return lines use their own split: tax-exempt supply goes to
                            ' sp_sum2_a and taxable supply to sp_sum1_e. The summary adds these to
                            ' the first pass's figures.
                            Select Case CStr(DGTrade(i, 14))
                                Case "", "0"
                                    ' 면세
                                    sp_sum2_a += Val(DGTrade(i, 13).ToString.Replace(",", ""))
                                    If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                        sp_Name = "*" & HLeft(DGTrade(i, 1), 16)
                                    Else
                                        sp_Name = HLeft(DGTrade(i, 1), 16)
                                    End If
                                Case Else
                                    ' 과세
                                    sp_sum1_e += Val(DGTrade(i, 13).ToString.Replace(",", ""))
                                    sp_Name = HLeft(DGTrade(i, 1), 16)
                            End Select

                            sp_sub1 = HLeft(DGTrade(i, 2), 21)    ' 상품명: 제품명
                            If PrintBarcodeNot_Opt = "True" Then
                                sp_sub2 = ""
                            Else
                                sp_sub2 = PcodeToBcode(DGTrade(i, 11).ToString)
                            End If
                            sp_sub2 = HLeft(sp_sub2, 22)
                            Dim temp As String = HLeft(DGTrade(i, 1) & "/" & DGTrade(i, 2), 20)      ' 상품번호
                            Dim temp1 As String = HLeft(sp & "/" & sq2 & "/" & sq1, 20)

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(temp & Format(CDbl(sp_remo_seq2), "#,##0.###").PadLeft(12) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                PrinterControl.PrinterPrint(temp1 & Format(sp_sum2_db2_e, "#,##0.###").PadLeft(12) & vbCrLf)
                            End If

                            ' Each printed return line adds one to nVatN.
                            nVatN += 1
                        End If

                    Else
                        If Val(DGTrade(i, 6).ToString.Replace(",", "")) < 0 Then
                            ' 박스수
                            sq1 = IIf(Trim(DGTrade(i, 6).ToString.Replace(",", "")) = "0", "1", DGTrade(i, 6).ToString.Replace(",", "")) ' 박스수
                            ' 박스입수
                            sq2 = IIf(Trim(DGTrade(i, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(i, 5).ToString.Replace(",", ""))   ' 박스 입수
                            ' 낱개
                            sp = IIf(Trim(DGTrade(i, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(i, 4).ToString.Replace(",", ""))    ' 낱개
                            sp_remo_seq2 = Trim(DGTrade(i, 7).ToString.Replace(",", ""))   '' 단가
                            sp_remo_seq = Trim(DGTrade(i, 8))   ' 할인

                            If Me.cbWhere.SelectedIndex = 0 Then
                                sp_remo_seq = 0
                            End If

                            ' This uses the same amount formula as the older-layout return branch,
                            ' with columns 6, 7 and 8.
                            sp_sum2_db2_e = Format(((sq1 * sp_remo_seq2) - sp_remo_seq), "#,##0.###")

                            ' 부가세
                            Dim cnt_db2_sy As Double = Val(DGTrade(i, 15).ToString.Replace(",", ""))
                            sp_vat_e += Val(DGTrade(i, 15).ToString.Replace(",", ""))
                            ' 총합계
                            ip_sum2_e += sp_sum2_db2_e

                            ' The VAT text comes from column 15 and the supply amount from column
                            ' 14, matching the other shifted branch.
                            Select Case CStr(DGTrade(i, 15))
                                Case "", "0"
                                    ' 면세
                                    sp_sum2_a += Val(DGTrade(i, 14).ToString.Replace(",", ""))
                                    If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                        sp_Name = "*" & HLeft(DGTrade(i, 2), 16)
                                    Else
                                        sp_Name = HLeft(DGTrade(i, 2), 16)
                                    End If
                                Case Else
                                    ' 과세
                                    sp_sum1_e += Val(DGTrade(i, 14).ToString.Replace(",", ""))
                                    sp_Name = HLeft(DGTrade(i, 2), 16)
                            End Select

                            sp_sub1 = HLeft(DGTrade(i, 3), 21)    ' 상품명: 제품명
                            If PrintBarcodeNot_Opt = "True" Then
                                sp_sub2 = ""
                            Else
                                sp_sub2 = PcodeToBcode(DGTrade(i, 12).ToString)
                            End If
                            sp_sub2 = HLeft(sp_sub2, 22)
                            Dim temp As String = HLeft(DGTrade(i, 2) & "/" & DGTrade(i, 3), 20)      ' 상품번호
                            Dim temp1 As String = HLeft(sp & "/" & sq2 & "/" & sq1, 20)

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(temp & Format(CDbl(sp_remo_seq2), "#,##0.###").PadLeft(12) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                PrinterControl.PrinterPrint(temp1 & Format(sp_sum2_db2_e, "#,##0.###").PadLeft(12) & vbCrLf)
                            End If

                            ' nVatN counts returns from both layouts.
                            nVatN += 1
                        End If

                    End If
                End If
            Next

            ' The summary prints only when at least one line was printed. Abs makes returns reduce
            ' the subtotal whatever sign their sum has. For example, 37,000 - Abs(-25,000) =
            ' 12,000, shown with the count padded to two characters, as "( 2건)".
            If (nVatY + nVatN) > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                PrinterControl.PrinterPrint("소계(품목수량:" & (nVatY + nVatN).ToString.PadLeft(2) & "건):" & Format((ip_sum1_a - Abs(ip_sum2_e)), "#,##0.###").PadLeft(12) & vbCrLf)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                ' Normal and return totals are printed separately. The return figure keeps its
                ' sign.
                If Me.m_sTblnm = "sale" Then
                    PrinterControl.PrinterPrint("정상매출액:" & Format(ip_sum1_a, "#,##0.###").PadLeft(21) & vbCrLf)
                    PrinterControl.PrinterPrint("반품매출액:" & Format(ip_sum2_e, "#,##0.###").PadLeft(21) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("정상매입액:" & Format(ip_sum1_a, "#,##0.###").PadLeft(21) & vbCrLf)
                    PrinterControl.PrinterPrint("반품매입액:" & Format(ip_sum2_e, "#,##0.###").PadLeft(21) & vbCrLf)
                End If

                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

                ' The tax split prints only when ChkHideAmt reads "True". Taxable supply joins
                ' sp_summ2_a and sp_sum1_e, and tax-exempt supply joins sp_summ1_a and sp_sum2_a,
                ' across both passes.
                If GetOptionValue("ChkHideAmt", "False") = "True" Then
                    PrinterControl.PrinterPrint("과세  공급가액: " & Format(sp_summ2_a + sp_sum1_e, "#,##0.###").PadLeft(16) & vbCrLf)
                    PrinterControl.PrinterPrint("부    가    세: " & Format(sp_vat_e, "#,##0.###").PadLeft(16) & vbCrLf)
                    PrinterControl.PrinterPrint("면세  공급가액: " & Format(sp_summ1_a + sp_sum2_a, "#,##0.###").PadLeft(16) & vbCrLf)
                End If
            End If

            ' The total is the same figure as the subtotal, printed in the alternate size. The
            ' baseline settings are restored afterwards.
            If ChkAT970Prt_Total_Opt = "True" Then
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterPrint("합계: " & Format((ip_sum1_a - Abs(ip_sum2_e)), "#,##0.###").PadLeft(10) & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
            End If

            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            ' Both values keep their default of 0 unless the sale branch below assigns them.
            ' Outside that branch, the later helper calls never read them.
            Dim nStartSeq As Integer
            Dim nEndSeq As Integer

            ' This finds the sequence range of the ticked rows from column 1. With no ticked row
            ' nStartSeq is set to 99 and nEndSeq stays 0.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' Integer.MaxValue serves as a "nothing seen yet" marker. For ticked rows with
                ' sequence numbers 4, 7 and 5, the range becomes 4 to 7.
                nStartSeq = Integer.MaxValue
                nEndSeq = 0
                For i = 0 To m_RowCount - 2
                    If DGTrade(i, 0) = "√" Then
                        If nStartSeq > Val(DGTrade(i, 1)) Then
                            nStartSeq = Val(DGTrade(i, 1))
                        End If
                        If nEndSeq < Val(DGTrade(i, 1)) Then
                            nEndSeq = Val(DGTrade(i, 1))
                        End If
                    End If
                Next i
                If nStartSeq = Integer.MaxValue Then nStartSeq = 99
                ' The query sums the totals of this customer's earlier slips, those with seq below
                ' the first ticked one. An error here is shown, but printing continues with the
                ' value sp_tota_db2_e already had.
                Try
                    strQry = ""
                    strQry = strQry & "SELECT sum(total) as total "
                    strQry = strQry & " FROM sale "
                    strQry = strQry & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
                    strQry = strQry & " AND seq < " & nStartSeq

                    GetSqlReader(strQry, DR)

                    If Not DR Is Nothing Then
                        Do While DR.Read
                            ' SUM returns one row. When no earlier slip exists, it is NULL, whose
                            ' text is empty, so Val gives 0.
                            sp_tota_db2_e = Val(DR.Item("total").ToString)
                        Loop
                    Else
                        sp_tota_db2_e = 0
                    End If

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    If Not DR Is Nothing Then DR.Close()
                End Try
            End If

            ' The balance section prints for sales, and for purchases only when ChkMibulUse reads
            ' "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then

                ' Both are zeroed before the helper calls. If the helper does not assign sp_remo1,
                ' it stays 0 and the discount line below is skipped.
                sp_remo2 = 0
                sp_remo1 = 0
                ' The option text is converted to Boolean, so only "True" or "False" text works
                ' here. The default is "True".
                If GetOptionValue("ChkSeqInputPrice", "True") Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ip_total_a = NowInputPrice2(txtCcode.Text, sp_remo2, sp_remo1)
                    Else
                        ' ip_before_a is the amount received before the first ticked sequence. It
                        ' is later subtracted from the earlier slips' total.
                        ip_before_a = NowInputPriceSeq(txtCcode.Text, nStartSeq, sp_remo2, sp_remo1)
                        ' The multi-slip helper is used when the ticked range covers more than one
                        ' sequence. Otherwise the single helper is used, including when no row is
                        ' ticked and nStartSeq is 99 while nEndSeq is 0.
                        If nStartSeq <> nEndSeq And nStartSeq < nEndSeq Then
                            '' 멀티
                            ip_total_a = NowInputPriceSeqMulti(txtCcode.Text, nStartSeq, nEndSeq, sp_remo2, sp_remo1)
                        Else
                            '' 싱글
                            ip_total_a = NowInputPriceSeqNow(txtCcode.Text, nStartSeq, sp_remo2, sp_remo1)
                        End If
                    End If
                Else
                    ' With ChkSeqInputPrice off, the non-sequence helper is used even for newer
                    ' sales tables.
                    ip_total_a = NowInputPrice2(txtCcode.Text, sp_remo2, sp_remo1)
                End If

                If ChkAT970Prt_Remo_Opt = "True" Then
                    ' The label depends on the same table and version test that chose the helper
                    ' above.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        PrinterControl.PrinterPrint("당일출금액: " & Format(ip_total_a, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("당일입금액: " & Format(ip_total_a, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If

                    If sp_remo1 <> 0 Then
                        PrinterControl.PrinterPrint("당일할인액: " & Format(sp_remo1, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                If ChkAT970Prt_Omisu_Opt = "True" Then
                    ' Older layouts print the stored balance as is. The sequence path adds earlier
                    ' slips and subtracts earlier receipts. For example, 120,000 + 300,000 -
                    ' 250,000 = 170,000.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        PrinterControl.PrinterPrint("전  미불액: " & Format(sp_remo_seq_min, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("전  미수액: " & Format(sp_remo_seq_min + sp_tota_db2_e - ip_before_a, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Returns are added with their own negative sign. For example, 37,000 +
                        ' (-25,000) + 120,000 - 50,000 = 82,000.
                        im_user_total_e = ip_sum1_a + ip_sum2_e + sp_remo_seq_min - ip_total_a
                        PrinterControl.PrinterPrint("현  미불액: " & Format(im_user_total_e, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        ' This adds the same earlier-slip adjustment as the previous balance line,
                        ' so the current balance equals the previous one plus this slip's net
                        ' minus today's amount.
                        im_user_total_e = ip_sum1_a + ip_sum2_e + sp_remo_seq_min - ip_total_a + sp_tota_db2_e - ip_before_a
                        PrinterControl.PrinterPrint("현  미수액: " & Format(im_user_total_e, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If

                End If

                Dim sPrt_AccounUm As String
                ' The account number is read every time but printed only when the bank option is
                ' on.
                sPrt_AccounUm = GetOptionValue("AccountNum", "")
                If ChkAT970Prt_Bank_Opt = "True" Then
                    PrinterControl.PrinterPrint("계좌  번호: " & sPrt_AccounUm & vbCrLf)
                End If

            End If

            If ChkAT970Prt_Memo_Opt = "True" Then
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                ' PrintMemo_Opt is printed as is, after its own separator rule.
                PrinterControl.PrinterPrint(PrintMemo_Opt & vbCrLf)
            End If

            ' The signature block leaves blank lines above and below the label, which is printed
            ' in the alternate size.
            If ChkAT970Prt_Sign_Opt = "True" Then
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint(vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterPrint("서명 : " & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterPrint(vbCrLf)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If
            ' Val turns an empty or non-numeric OPT_PrtBlank into 0 trailing blank lines.
            Dim nBlank As Int32 = Val(OPT_PrtBlank)
            PrinterControl.PrinterLineFeed(nBlank)

            ' The printer's status is collected only after all output has been sent. The language
            ' is then restored, and bPrtOpen is cleared so the Catch does not repeat the cleanup.
            result = PrinterControl.PrinterWaitComplete()
            PrinterControl.PrinterSetFontLang(2012)
            bPrtOpen = False

            ' Every result closes the printer here. 999 and any other result close silently, 1017 is
            ' reported as out of paper, and 1018 as overheating.
            If result = 999 Then
                PrinterControl.PrinterClose()
                Exit Sub
            ElseIf result = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Exit Sub
            ElseIf result = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                Exit Sub
            Else
                PrinterControl.PrinterClose()
            End If
            ' 전체 끝
        Catch ex As Exception
            ' The Catch closes the printer only if the failure happened between opening it and
            ' clearing the flag, restoring the font language first as the normal path does.
            If bPrtOpen Then
                PrinterControl.PrinterSetFontLang(2012)
                PrinterControl.PrinterClose()
            End If
            MessageBox.Show(ex.Message)
        Finally

        End Try

    End Sub

End Class
