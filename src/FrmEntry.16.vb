' Prints a trade slip for the customer code in txtCcode on the STM7100 receipt printer, using rows
' checked with "√" in the DGTrade grid. It first reads two customer records: the issuing business
' (part 9) and the counterpart (part not 9). Then it opens the printer and prints the optional
' header blocks. It prints the checked rows in two passes, first rows whose box-quantity column is
' zero or more and then rows where it is negative, and adds each row's total into running sums. It
' ends with subtotal, total and balance lines, memo and signature blocks, a line feed, a wait for
' the printer to finish, and close. One reader, drPrint, is reused by every query, and
' bPrinterOpened tells the Catch whether the printer must be closed.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits Form


#Region "PrintFucntions"
    ''' <summary>
    ''' Builds and prints one slip from the current form state. If either customer query returns no
    ''' reader, it shows a message and returns before the printer is opened, so nothing is printed.
    ''' </summary>
    Private Sub STM7100_Print_Another()
        ' Shared by the supplier query, the customer query and the earlier-sales sum query. Each
        ' use closes it before the next, and the outer Finally closes it if an exception left it
        ' open.
        Dim drPrint As SqlCeDataReader = Nothing
        ' Set only after PrinterOpen returns, so a failure during the database reads does not make
        ' the Catch close a printer that was never opened.
        Dim bPrinterOpened As Boolean = False
        Try

            ' Passed with DmisuVat to the NowInputPrice helpers below. Its value is not printed.
            Dim MisuMsg As Double


            ' The Rec* variables and Givesaupnum are all filled from the part-9 record and printed
            ' in the supplier (공급자) block. The other Give* variables come from the counterpart
            ' record.
            Dim Reccompname As String
            Dim Receoname As String
            Dim Recaddr1 As String
            Dim Recaddr2 As String
            Dim Recsaupnum As String
            Dim Rectelno1 As String

            Dim Givecompname As String
            Dim Giveceoname As String
            Dim Giveaddr1 As String
            Dim Giveaddr2 As String
            Dim Givesaupnum As String
            Dim Givetelno1 As String


            ' The counterpart's balance before this slip: curn_baln_sale minus curn_baln_buy.
            Dim Prevbaln As Double
            Dim InputAmount As Double
            ' Added to 2000 for PrinterSetBold, giving 2000 or 2002 depending on the OPT_PrtBold
            ' option.
            Dim UPrtBold As Long
            Dim PrintDanga As String
            Dim PrintCount As Integer
            Dim PrintCount2 As Integer
            Dim j As Integer
            Dim PrintUnit As String
            Dim PrintQty As String
            Dim PrintSum As Double
            Dim PrintNorm As String
            Dim PrintQut As String
            Dim PrintAmount As Double
            Dim PrintTotal As Double

            Dim PrintPosName As String
            Dim PrintPosNorm As String
            Dim PrintBarcode As String

            Dim TTSum As Double

            Dim sSql1 As String

            ' Lowest and highest values in grid column 1 among checked rows. These are used only
            ' when the table is sale and g_DBver is "002" or later.
            Dim MinSeq As Integer
            Dim MaxSeq As Integer

            Dim DmisuVat As Double

            ' Sums of row totals: totals above zero go to PlusTTSum, all others go to MinusTTSum.
            ' TTSum is their net, across both print passes.
            Dim MinusTTSum As Double
            Dim PlusTTSum As Double
            Dim PlusTTTotal As Double
            Dim PlusTTVat As Double

            ' Looks up the issuing business record (part = 9). Its code is
            ' SelectGongOfficeCode_Opt, or g_nOcode when that option is 0.
            sSql1 = ""
            sSql1 += "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            sSql1 += " FROM customer "
            sSql1 += " WHERE part= 9"
            If SelectGongOfficeCode_Opt = 0 Then
                sSql1 += " AND code = '" & g_nOcode & "' "
            Else
                sSql1 += " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' A Nothing reader after the call is the no-data signal tested below.
            GetSqlReader(sSql1, drPrint)
            If drPrint IsNot Nothing Then
                ' The Read result is not checked. If no row comes back, the drPrint(n) reads below
                ' throw and the outer Catch shows the exception message.
                drPrint.Read()

                ' The logged-in user's name is printed as the person in charge (담당자), with
                ' g_sUserhp as their phone.
                Recsaupnum = g_sUsernm
                Reccompname = CType(drPrint(0), String) '공급자 사업장이름
                Receoname = CType(drPrint(1), String) '공급자 사업주이름

                Recaddr1 = CType(drPrint(2), String) '공급자 사업장 주소
                Recaddr2 = CType(drPrint(3), String)
                Rectelno1 = CType(drPrint(4), String) '공급자 사업장 전화번호
                ' The business registration number is taken from the compsn column of the issuer
                ' record.
                Givesaupnum = CType(drPrint(5), String) '공급자 사업자번호

                ' Closed here so drPrint can be handed to GetSqlReader again for the counterpart
                ' query.
                drPrint.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Return
            End If

            sSql1 = ""
            sSql1 += "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sSql1 += " FROM customer "
            ' Single quotes in the typed code are doubled so the value stays inside the SQL string
            ' literal.
            sSql1 += " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            ' Excludes the issuer record, so a customer code shared with the office record
            ' resolves to the counterpart.
            sSql1 += " AND part <> 9 "
            GetSqlReader(sSql1, drPrint)
            If drPrint IsNot Nothing Then
                drPrint.Read()

                Givecompname = CType(drPrint(0), String) '공급받는 사업장이름
                Giveceoname = CType(drPrint(1), String) '공급받는 사업주이름
                Giveaddr1 = CType(drPrint(2), String) '공급받는 사업장 주소
                Giveaddr2 = CType(drPrint(3), String)
                Givetelno1 = CType(drPrint(4), String) '공급받는 사업장 전화번호
                ' Worked example: curn_baln_sale 150000 and curn_baln_buy 30000 give Prevbaln
                ' 120000. This value is the basis for both receivable lines at the end.
                Prevbaln = drPrint(6) - drPrint(5)
                drPrint.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Return
            End If

            ' Options are stored as strings, so only the exact text "True" enables bold.
            If OPT_PrtBold = "True" Then
                UPrtBold = 2
            Else
                UPrtBold = 0
            End If

            '프린트 오픈..
            ModSTM7100Prt.PrinterControl.PrinterOpen()
            ' From here on, any exception goes to the Catch, which closes the printer before
            ' showing the message.
            bPrinterOpened = True
            ' Barcode and font-language settings are applied once, right after opening and before
            ' any text is sent.
            ModSTM7100Prt.PrinterControl.PrinterSetBarCodeHeight(50)
            ModSTM7100Prt.PrinterControl.PrinterSetBarCodeWidth(2211)
            ModSTM7100Prt.PrinterControl.PrinterSetBarcodeText(2222)
            ModSTM7100Prt.PrinterControl.PrinterSetFontLang(2012)

            ' Title block: m_sPrintTitle in the larger font size, centred, followed by one blank
            ' line.
            If ChkAT970Prt_Title_Opt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2005)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)   '중앙정렬
                ModSTM7100Prt.PrinterControl.PrinterPrint(m_sPrintTitle & vbCrLf)


                '빈줄삽입
                ModSTM7100Prt.PrinterControl.PrinterLineFeed(1)
            End If



            ' Issue time, printed with the current clock in yyyy-MM-dd HH:mm format.
            If ChkAT970Prt_Time_Opt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)   '좌측정렬
                ' Bold is set again in each block because the title block may have changed the
                ' font state.
                ModSTM7100Prt.PrinterControl.PrinterSetBold(2000 + UPrtBold)
                ModSTM7100Prt.PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If


            ' Supplier block. Its heading is printed in the larger size and centred, then the size
            ' and alignment go back to normal for the detail lines.
            If ChkAT970Prt_Give_Opt = "True" Then
                '공급자
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)   '좌측정렬
                ModSTM7100Prt.PrinterControl.PrinterSetBold(2000 + UPrtBold)
                ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)

                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)   '중앙정렬
                ModSTM7100Prt.PrinterControl.PrinterPrint("공  급  자" & vbCrLf)


                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)   '좌측정렬
                ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)

                ' Company name, registration number, representative, person in charge, their
                ' phone, the two address parts joined with no separator, and the phone number.
                ModSTM7100Prt.PrinterControl.PrinterPrint("공  급  자: " & Reccompname & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("사업자  NO: " & Givesaupnum & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("대  표  자: " & Receoname & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("담  당  자: " & Recsaupnum & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("주      소: " & Recaddr1 & Recaddr2 & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("전화  번호: " & Rectelno1 & vbCrLf)
            End If


            ' Recipient (공급받는자) block, built the same way from the counterpart record. It has no
            ' registration-number line.
            If ChkAT970Prt_Recive_Opt = "True" Then
                '공급받는자
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)   '좌측정렬
                ModSTM7100Prt.PrinterControl.PrinterSetBold(2000 + UPrtBold)
                ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)

                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)   '중앙정렬
                ModSTM7100Prt.PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)   '좌측정렬
                ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)

                ModSTM7100Prt.PrinterControl.PrinterPrint("공급받는자: " & Givecompname & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("대  표  자: " & Giveceoname & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("주      소: " & Giveaddr1 & Giveaddr2 & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("전화  번호: " & Givetelno1 & vbCrLf)
            End If

            ' This section heading is always printed, whatever the options are.
            ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
            ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)   '좌측정렬
            ModSTM7100Prt.PrinterControl.PrinterSetBold(2000 + UPrtBold)
            ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)

            ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
            ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)   '중앙정렬
            ' The heading reads 판매 (sale) for the sale table and 구매 (purchase) for any other
            ' table.
            If m_sTblnm = "sale" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("판     매" & vbCrLf)

            Else
                ModSTM7100Prt.PrinterControl.PrinterPrint("구     매" & vbCrLf)
            End If
            ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
            ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)   '좌측정렬
            ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)


            ' Each column-header line is enabled on its own. Each one matches the detail line
            ' printed for every row under the same option in both passes.
            If ChkAT970Prt_Sale1_Opt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("상품명                       낱개     단가" & vbCrLf)

            End If

            If ChkAT970Prt_Sale2_Opt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("규격                         박스     할인" & vbCrLf)
            End If

            If ChkAT970Prt_Sale3_Opt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("바코드                     총수량   합계액" & vbCrLf)
            End If

            If ChkAT970Prt_Sale4_Opt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("상품명/규격                총수량   합계액" & vbCrLf)
            End If
            ModSTM7100Prt.PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)

            ' The sums and the pass counter start at zero here. The sums carry over between the
            ' two passes, but PrintCount2 is reset before the second pass.
            PrintCount2 = 0
            PrintTotal = 0
            TTSum = 0
            PlusTTSum = 0
            MinusTTSum = 0

            PrintDanga = PrintDangaNot_Opt
            PrintQut = PrintQutNot_Opt
            ' PrintCount counts every checked row regardless of sign. It is shown in the subtotal
            ' line.
            PrintCount = 0
            ' Rows 0 to m_RowCount - 2 are scanned, so the last grid row is never read. For
            ' example, m_RowCount 5 scans rows 0 through 3.
            For j = 0 To m_RowCount - 2
                If DGTrade(j, 0) = "√" Then
                    PrintCount = PrintCount + 1
                End If

            Next

            ' First pass: checked rows whose box-quantity column is zero or more.
            For j = 0 To m_RowCount - 2

                If DGTrade(j, 0) = "√" Then

                    ' The string comparison picks the column layout. In the sale table with
                    ' g_DBver "002" or later, every column sits one place to the right because
                    ' column 1 holds the seq number. For example, "001" < "002" selects the older
                    ' layout.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' The sign test that splits rows between the two passes. Commas are
                        ' removed first so that Val reads "1,234" as 1234 and not 1.
                        If Val(DGTrade(j, 5).ToString.Replace(",", "")) >= 0 Then
                            ' PrintQty, PrintUnit and PrintNorm are Strings, so the Double from
                            ' Val is turned into its text form here.
                            PrintQty = Val(DGTrade(j, 4).ToString.Replace(",", "")) 'qty
                            PrintUnit = Val(DGTrade(j, 3).ToString.Replace(",", "")) 'dan
                            PrintNorm = Val(DGTrade(j, 5).ToString.Replace(",", "")) 'bqty
                            PrintAmount = Val(DGTrade(j, 6).ToString.Replace(",", "")) 'unit
                            PrintSum = Val(DGTrade(j, 7).ToString.Replace(",", "")) 'sum
                            PrintTotal = Val(DGTrade(j, 8).ToString.Replace(",", ""))

                            '정상금액 합계 계산
                            If cbWhere.SelectedIndex = 0 Then
                                PrintSum = 0
                            End If

                            ' A row total of exactly 0 goes into MinusTTSum but changes nothing.
                            If PrintTotal > 0 Then
                                PlusTTSum += PrintTotal
                            Else
                                MinusTTSum += PrintTotal
                            End If

                            ' TTSum is the net of all checked rows. For example, totals 10000,
                            ' 5000 and -2000 give TTSum 13000, PlusTTSum 15000 and MinusTTSum
                            ' -2000.
                            TTSum += PrintTotal

                            If PrintBarcodeNot_Opt = "True" Then
                                PrintBarcode = ""
                            Else
                                ' Column 11 holds the product code, which PcodeToBcode turns into
                                ' the barcode text shown on the Sale3 line.
                                PrintBarcode = HLeft(PcodeToBcode(DGTrade(j, 11)), 29, False)
                            End If
                            PrintPosName = HLeft(DGTrade(j, 1), 29, False) ' 상품명
                            If PrintNormNot_Opt = True Then
                                PrintPosNorm = ""
                            Else
                                PrintPosNorm = HLeft(DGTrade(j, 2), 29, False)  ' 규격

                            End If
                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                ' The quantity is right-aligned to 3 characters and the amount to
                                ' 10. PadLeft never cuts, so a 4-digit quantity widens the line.
                                ' "#,##0.###" prints 12500 as "12,500" and 1.5 as "1.5".
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintPosName & Format(PrintQty.ToString, "").PadLeft(3) & Format(PrintAmount, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintPosNorm & Format(PrintUnit.ToString, "").PadLeft(3) & Format(PrintSum, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintBarcode & Format(PrintNorm.ToString, "").PadLeft(3) & Format(PrintTotal, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If
                            If ChkAT970Prt_Sale4_Opt = "True" Then
                                ' The Sale4 line joins name and spec with "/" before the width
                                ' cut, in place of separate name and spec lines.
                                ModSTM7100Prt.PrinterControl.PrinterPrint(HLeft(DGTrade(j, 1) & "/" & DGTrade(j, 2), 29, False) & Format(PrintNorm.ToString, "").PadLeft(3) & Format(PrintTotal, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)
                            End If

                            ' Counts the rows printed in this pass. When m_bPrintSpaceLine is set,
                            ' a blank line follows every 10th row (rows 10, 20 and so on).
                            PrintCount2 = PrintCount2 + 1
                            If m_bPrintSpaceLine = True AndAlso PrintCount2 Mod 10 = 0 Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                            End If
                        End If
                    Else
                        ' Same steps as the branch above, with each column index one higher: name
                        ' 2, spec 3, product code 12.
                        If Val(DGTrade(j, 6).ToString.Replace(",", "")) >= 0 Then
                            PrintQty = Val(DGTrade(j, 5).ToString.Replace(",", "")) 'qty
                            PrintUnit = Val(DGTrade(j, 4).ToString.Replace(",", "")) 'dan
                            PrintNorm = Val(DGTrade(j, 6).ToString.Replace(",", "")) 'bqty
                            PrintAmount = Val(DGTrade(j, 7).ToString.Replace(",", "")) 'unit
                            PrintSum = Val(DGTrade(j, 8).ToString.Replace(",", "")) 'sum
                            PrintTotal = Val(DGTrade(j, 9).ToString.Replace(",", ""))

                            '정상금액 합계 계산
                            If cbWhere.SelectedIndex = 0 Then
                                PrintSum = 0
                            End If

                            If PrintTotal > 0 Then
                                PlusTTSum += PrintTotal
                            Else
                                MinusTTSum += PrintTotal
                            End If

                            TTSum += PrintTotal

                            If PrintBarcodeNot_Opt = "True" Then
                                PrintBarcode = ""
                            Else
                                ' Product code for the barcode, taken from column 12 in this
                                ' layout.
                                PrintBarcode = HLeft(PcodeToBcode(DGTrade(j, 12)), 29, False)
                            End If
                            PrintPosName = HLeft(DGTrade(j, 2), 29, False) ' 상품명
                            If PrintNormNot_Opt = True Then
                                PrintPosNorm = ""
                            Else
                                PrintPosNorm = HLeft(DGTrade(j, 3), 29, False)  ' 규격

                            End If
                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintPosName & Format(PrintQty.ToString, "").PadLeft(3) & Format(PrintAmount, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintPosNorm & Format(PrintUnit.ToString, "").PadLeft(3) & Format(PrintSum, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintBarcode & Format(PrintNorm.ToString, "").PadLeft(3) & Format(PrintTotal, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If
                            If ChkAT970Prt_Sale4_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(HLeft(DGTrade(j, 2) & "/" & DGTrade(j, 3), 29, False) & Format(PrintNorm.ToString, "").PadLeft(3) & Format(PrintTotal, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)
                            End If

                            PrintCount2 = PrintCount2 + 1
                            If m_bPrintSpaceLine = True AndAlso PrintCount2 Mod 10 = 0 Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                            End If
                        End If
                    End If


                End If
            Next

            ' The normal-amount line appears only if the first pass printed at least one row. It
            ' shows PlusTTSum as it stands after the first pass.
            If PrintCount2 > 0 Then
                If ChkAT970Prt_BuyT1_Opt = "True" Then
                    If m_sTblnm = "sale" Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint("정상매출액(" & PrintCount2.ToString.PadLeft(2) & "건):" & Format(PlusTTSum, "#,##0.###").PadLeft(25) & vbCrLf)
                    Else
                        ModSTM7100Prt.PrinterControl.PrinterPrint("정상매입액(" & PrintCount2.ToString.PadLeft(2) & "건):" & Format(PlusTTSum, "#,##0.###").PadLeft(25) & vbCrLf)
                    End If

                    ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                End If
            End If

            ' Second pass: checked rows whose box-quantity column is negative (returns). These go
            ' through the same column mapping and line formats as the first pass.
            PrintCount2 = 0
            For j = 0 To m_RowCount - 2
                If DGTrade(j, 0) = "√" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Strictly negative here, so every checked row with a readable value is
                        ' printed in exactly one of the two passes.
                        If Val(DGTrade(j, 5).ToString.Replace(",", "")) < 0 Then
                            PrintQty = Val(DGTrade(j, 4).ToString.Replace(",", "")) 'qty
                            PrintUnit = Val(DGTrade(j, 3).ToString.Replace(",", "")) 'dan
                            PrintNorm = Val(DGTrade(j, 5).ToString.Replace(",", "")) 'bqty
                            PrintAmount = Val(DGTrade(j, 6).ToString.Replace(",", "")) 'unit
                            PrintSum = Val(DGTrade(j, 7).ToString.Replace(",", "")) 'sum
                            PrintTotal = Val(DGTrade(j, 8).ToString.Replace(",", ""))

                            '정상금액 합계 계산
                            If cbWhere.SelectedIndex = 0 Then
                                PrintSum = 0
                            End If

                            ' A positive total in this pass still raises PlusTTSum. That does not
                            ' change the normal line, which has already been printed.
                            If PrintTotal > 0 Then
                                PlusTTSum += PrintTotal
                            Else
                                MinusTTSum += PrintTotal
                            End If

                            TTSum += PrintTotal

                            If PrintBarcodeNot_Opt = "True" Then
                                PrintBarcode = ""
                            Else
                                PrintBarcode = HLeft(PcodeToBcode(DGTrade(j, 11)), 29, False)
                            End If

                            PrintPosName = HLeft(DGTrade(j, 1), 29, False) ' 상품명
                            If PrintNormNot_Opt = True Then
                                PrintPosNorm = ""
                            Else
                                PrintPosNorm = HLeft(DGTrade(j, 2), 29, False)  ' 규격

                            End If
                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintPosName & Format(PrintQty.ToString, "").PadLeft(3) & Format(PrintAmount, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintPosNorm & Format(PrintUnit.ToString, "").PadLeft(3) & Format(PrintSum, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintBarcode & Format(PrintNorm.ToString, "").PadLeft(3) & Format(PrintTotal, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale4_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(HLeft(DGTrade(j, 1) & "/" & DGTrade(j, 2), 29, False) & Format(PrintNorm.ToString, "").PadLeft(3) & Format(PrintTotal, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)
                            End If

                            PrintCount2 = PrintCount2 + 1
                            If m_bPrintSpaceLine = True AndAlso PrintCount2 Mod 10 = 0 Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                            End If
                        End If
                    Else
                        If Val(DGTrade(j, 6).ToString.Replace(",", "")) < 0 Then
                            PrintQty = Val(DGTrade(j, 5).ToString.Replace(",", "")) 'qty
                            PrintUnit = Val(DGTrade(j, 4).ToString.Replace(",", "")) 'dan
                            PrintNorm = Val(DGTrade(j, 6).ToString.Replace(",", "")) 'bqty
                            PrintAmount = Val(DGTrade(j, 7).ToString.Replace(",", "")) 'unit
                            PrintSum = Val(DGTrade(j, 8).ToString.Replace(",", "")) 'sum
                            PrintTotal = Val(DGTrade(j, 9).ToString.Replace(",", ""))

                            '정상금액 합계 계산
                            If cbWhere.SelectedIndex = 0 Then
                                PrintSum = 0
                            End If

                            If PrintTotal > 0 Then
                                PlusTTSum += PrintTotal
                            Else
                                MinusTTSum += PrintTotal
                            End If

                            TTSum += PrintTotal

                            If PrintBarcodeNot_Opt = "True" Then
                                PrintBarcode = ""
                            Else
                                PrintBarcode = HLeft(PcodeToBcode(DGTrade(j, 12)), 29, False)
                            End If

                            PrintPosName = HLeft(DGTrade(j, 2), 29, False) ' 상품명
                            If PrintNormNot_Opt = True Then
                                PrintPosNorm = ""
                            Else
                                PrintPosNorm = HLeft(DGTrade(j, 3), 29, False)  ' 규격

                            End If
                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintPosName & Format(PrintQty.ToString, "").PadLeft(3) & Format(PrintAmount, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintPosNorm & Format(PrintUnit.ToString, "").PadLeft(3) & Format(PrintSum, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(PrintBarcode & Format(PrintNorm.ToString, "").PadLeft(3) & Format(PrintTotal, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If ChkAT970Prt_Sale4_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(HLeft(DGTrade(j, 2) & "/" & DGTrade(j, 3), 29, False) & Format(PrintNorm.ToString, "").PadLeft(3) & Format(PrintTotal, "#,##0.###").PadLeft(10) & vbCrLf)
                            End If

                            If PrintDivLine_Opt = "True" Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)
                            End If

                            PrintCount2 = PrintCount2 + 1
                            If m_bPrintSpaceLine = True AndAlso PrintCount2 Mod 10 = 0 Then
                                ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                            End If
                        End If
                    End If

                End If
            Next

            ' The return line shows MinusTTSum, which includes totals of zero or below from both
            ' passes.
            If PrintCount2 > 0 Then
                If ChkAT970Prt_BuyT2_Opt = "True" Then
                    If m_sTblnm = "sale" Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint("반품매출액(" & PrintCount2.ToString.PadLeft(2) & "건):" & Format(MinusTTSum, "#,##0.###").PadLeft(25) & vbCrLf)
                    Else
                        ModSTM7100Prt.PrinterControl.PrinterPrint("반품매입액(" & PrintCount2.ToString.PadLeft(2) & "건):" & Format(MinusTTSum, "#,##0.###").PadLeft(25) & vbCrLf)
                    End If
                    ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                End If
            End If

            ' The subtotal uses PrintCount (all checked rows) and the net TTSum. Its padding is 22
            ' because the label is longer than the pass summary labels.
            ModSTM7100Prt.PrinterControl.PrinterPrint("소계(품목수량:" & PrintCount.ToString.PadLeft(2) & "건):" & Format(TTSum, "#,##0.###").PadLeft(22) & vbCrLf)
            ModSTM7100Prt.PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)


            ' The optional total repeats TTSum in the larger font size, then sets the normal size
            ' back for the lines that follow.
            If ChkAT970Prt_Total_Opt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                ModSTM7100Prt.PrinterControl.PrinterPrint("합계: " & Format(TTSum, "#,##0.###").PadLeft(15) & vbCrLf)

                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
            End If
            ' For the sale table with the newer layout, column 1 of each checked row holds a seq
            ' number. The lowest and highest seq bound the slips being printed.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' MinSeq starts at Integer.MaxValue and MaxSeq at 0, so the first checked row sets
                ' both.
                MinSeq = Integer.MaxValue
                MaxSeq = 0

                For j = 0 To m_RowCount - 2
                    If DGTrade(j, 0) = "√" Then
                        ' Val returns a Double, which is converted to Integer when assigned. For
                        ' example, seqs 3, 5 and 4 give MinSeq 3 and MaxSeq 5.
                        If MinSeq > Val(DGTrade(j, 1)) Then
                            MinSeq = Val(DGTrade(j, 1))
                        End If

                        If MaxSeq < Val(DGTrade(j, 1)) Then
                            MaxSeq = Val(DGTrade(j, 1))
                        End If
                    End If
                Next
                ' With no checked rows, MinSeq stays at Integer.MaxValue and is replaced by 99.
                If MinSeq = Integer.MaxValue Then MinSeq = 99

                ' Sums the total of this customer's sale rows with seq below MinSeq, that is,
                ' slips earlier than the printed ones. The result feeds the previous- and
                ' current-receivable lines.
                Try
                    sSql1 = ""
                    sSql1 += "SELECT sum(total) as total "
                    sSql1 += " FROM sale "
                    sSql1 += " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    sSql1 += " AND seq < " & MinSeq

                    GetSqlReader(sSql1, drPrint)
                    If drPrint IsNot Nothing Then
                        ' SUM yields a single row. When no rows match it is NULL, whose ToString
                        ' is empty, and Val of an empty string gives 0.
                        While drPrint.Read
                            PlusTTVat = Val(drPrint("total").ToString)
                        End While
                    Else
                        PlusTTVat = 0
                    End If

                Catch ex As Exception

                    ' A failure here shows the message but does not stop printing. PlusTTVat keeps
                    ' whatever value it had.
                    MessageBox.Show(ex.Message)

                Finally
                    ' Closed here so the outer Finally finds the reader already closed.
                    If drPrint IsNot Nothing Then
                        drPrint.Close()
                    End If
                End Try
            End If


            ' The balance section is printed for sales, or for purchases when the ChkMibulUse
            ' option is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                DmisuVat = 0
                MisuMsg = 0

                Dim nowInput As Double

                ' The ChkSeqInputPrice option defaults to "True" when it is not set.
                If CBool(GetOptionValue("ChkSeqInputPrice", "True")) = True Then

                    If m_sTblnm <> "sale" Or g_DBver < "002" Then


                        ' The older layout and non-sale tables use one deposit figure for the
                        ' whole customer.
                        InputAmount = NowInputPrice2(txtCcode.Text, DmisuVat, MisuMsg)
                    Else

                        ' nowInput is the deposit for the first printed seq. Below, it is
                        ' subtracted from the earlier balance so that amount is not counted twice.
                        nowInput = NowInputPriceSeq(txtCcode.Text, MinSeq, DmisuVat, MisuMsg)

                        ' MinSeq below MaxSeq means several slips were checked, so the deposit
                        ' covers the whole seq range. Otherwise only the single seq is used.
                        If MinSeq <> MaxSeq And MinSeq < MaxSeq Then

                            InputAmount = NowInputPriceSeqMulti(txtCcode.Text, MinSeq, MaxSeq, DmisuVat, MisuMsg)

                        Else

                            InputAmount = NowInputPriceSeqNow(txtCcode.Text, MinSeq, DmisuVat, MisuMsg)

                        End If


                    End If
                Else
                    ' With ChkSeqInputPrice off, nowInput stays 0 even in the newer sale layout.
                    InputAmount = NowInputPrice2(txtCcode.Text, DmisuVat, MisuMsg)
                End If

                ModSTM7100Prt.PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)


                If ChkAT970Prt_Remo_Opt = "True" Then

                    ' The deposit amount (입금액) is right-aligned to 30 characters.
                    ModSTM7100Prt.PrinterControl.PrinterPrint("    입금액: " & Format(InputAmount, "#,##0.###").PadLeft(30) & vbCrLf)

                End If

                If ChkAT970Prt_Omisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then


                        ' The older layout prints the stored balance as the previous receivable (전
                        ' 미수액).
                        ModSTM7100Prt.PrinterControl.PrinterPrint("전  미수액: " & Format(Prevbaln, "#,##0.###").PadLeft(30) & vbCrLf)

                    Else

                        ' Worked example: Prevbaln 100000, PlusTTVat 40000 and nowInput 10000
                        ' print 130000.
                        ModSTM7100Prt.PrinterControl.PrinterPrint("전  미수액: " & Format(Prevbaln + PlusTTVat - nowInput, "#,##0.###").PadLeft(30) & vbCrLf)

                    End If


                End If


                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then


                        ' Worked example: TTSum 13000, Prevbaln 120000 and InputAmount 50000 give
                        ' a current receivable of 83000.
                        PlusTTTotal = TTSum + Prevbaln - InputAmount

                    Else

                        ' Adds the earlier slips' sales and subtracts their deposit, matching the
                        ' previous-receivable figure printed above.
                        PlusTTTotal = TTSum + Prevbaln - InputAmount + PlusTTVat - nowInput

                    End If
                    ModSTM7100Prt.PrinterControl.PrinterPrint("현  미수액: " & Format(PlusTTTotal, "#,##0.###").PadLeft(30) & vbCrLf)


                End If


                Dim AccountInfoTxt As String
                ' The account number is read from the options whether or not the bank line is
                ' enabled. An unset option gives an empty string.
                AccountInfoTxt = GetOptionValue("AccountNum", "")

                '계좌번호
                If ChkAT970Prt_Bank_Opt = "True" Then
                    ModSTM7100Prt.PrinterControl.PrinterPrint("계좌  번호: " & AccountInfoTxt & vbCrLf)
                End If

            End If

            ' The memo is printed only when the memo option is on and PrintMemo_Opt is not empty.
            If ChkAT970Prt_Memo_Opt = "True" Then
                If PrintMemo_Opt <> "" Then
                    ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterPrint(PrintMemo_Opt & vbCrLf)
                End If

            End If

            ' Signature area: a divider, a blank line, the 서명 label in the larger font size, the
            ' size set back to normal, another blank line, and a closing divider.
            If ChkAT970Prt_Sign_Opt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                ModSTM7100Prt.PrinterControl.PrinterPrint("서명 : " & vbCrLf)

                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            End If

            '빈줄삽입
            ModSTM7100Prt.PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))


            Dim nReturnCode As Integer
            ' Blocks until the printer reports a status code for the job.
            nReturnCode = ModSTM7100Prt.PrinterControl.PrinterWaitComplete

            '프린트 Close...
            If nReturnCode = 999 Then

                ' Code 999 closes the printer with no message.
                ModSTM7100Prt.PrinterControl.PrinterClose()

            ElseIf nReturnCode = 1017 Then
                ' Code 1017 closes the printer and shows the out-of-paper message.
                ModSTM7100Prt.PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf nReturnCode = 1018 Then
                ' Code 1018 closes the printer and shows the overhead message.
                ModSTM7100Prt.PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If


        Catch ex As Exception
            ' Any failure above ends the print and shows its message.
            If bPrinterOpened Then
                ' Closes the printer only if PrinterOpen had returned, so a database failure does
                ' not call PrinterClose.
                ModSTM7100Prt.PrinterControl.PrinterClose()
            End If
            MessageBox.Show(ex.Message)
            Exit Sub

        Finally
            ' Covers exceptions thrown between a reader's Read and its Close, such as a query that
            ' returned no row.
            If drPrint IsNot Nothing AndAlso Not drPrint.IsClosed Then
                drPrint.Close()
            End If
        End Try

    End Sub

#End Region

End Class
