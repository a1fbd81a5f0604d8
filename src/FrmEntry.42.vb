' Prints a sale or purchase statement for the checked rows of the DGTrade grid on a receipt
' printer driven through PrinterControl. It first loads the own-office row (part = 9) and the
' counterparty row (code from txtCcode, part <> 9) from the customer table, then opens the printer
' and prints header blocks, each gated by an option string that must equal "True". The checked
' rows are then printed in two passes over the grid: non-negative quantities first, then negative
' ones (returns). Both passes add into shared totals that feed the subtotals, the tax summary, the
' grand total and the balance section. Sales on database version "002" or later carry one extra
' leading grid column (a seq in column 1), so every column index in that layout is one higher. One
' reader variable is reused for all three queries. The bPrtOpen flag lets the Finally block close
' a printer that an exception left open.
Imports System.windows.forms
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads form state set elsewhere: m_sTblnm ("sale" or other), m_RowCount, DGTrade, txtCcode,
    ''' cbWhere and the option strings. It only prints and shows messages; no grid or database value
    ''' is changed.
    ''' </summary>
    Private Sub Prt_STM7700_2Line()
        Dim nAmt As Double
        Dim sPcode, sPname, sAmt, sVat, sSubVat As String
        ' Despite its name, this sums the line amounts of the return pass only (usually negative).
        ' It is the figure printed as the return subtotal.
        Dim mTotalSellingPrice As Double
        ' The four Contain/NonContain sums split supply amounts by whether the row's tax cell is
        ' empty or "0". Contain is that empty-tax case and NonContain is every other row, with
        ' sales and returns kept apart.
        Dim mContainSellingPrice As Double
        Dim mNonContainSellingPrice As Double
        Dim mContainReturnPrice As Double
        Dim mNonContainReturnPrice As Double
        Dim nCnt, nCntbae As Integer
        Dim nBae, nBae2 As String
        ' nTqty holds the current row's line amount, not a quantity. It is sAmt times nBae2 minus
        ' nBae, rounded to at most three decimals.
        Dim nTqty, nTbae, nTamt As Double
        Dim StrBack(2) As Byte
        Dim nret As Integer
        Dim bPrtOpen As Boolean = False
        Dim nBold As Long

        Dim myReader As SqlCeDataReader = Nothing

        Dim SqlCmd As String
        Dim m_BarCode As String

        Dim nRow As Integer

        Dim Cname1, Cname2, Cadd1, Cadd2, Ctel1 As String
        Dim Ccname As String
        Dim Rem2 As Double

        Dim nDile As Double
        Dim nRemain As Double

        Dim Buname, Bceo, Badd1, Badd2, Btel1 As String
        ' The counterparty's opening balance, computed as curn_baln_sale minus curn_baln_buy.
        Dim nEmisu As Double

        ' Set only on the seq-based sale path. It is subtracted from the earlier balance and the
        ' current balance there.
        Dim nSeq1 As Double
        Dim nSupplySum As Double
        Dim nSeqAmt As Double
        ' Running sum of the line amounts from the non-negative (sale) pass. It feeds the sale
        ' subtotal, the grand total and the current balance.
        Dim tmpAmt As Double

        Dim FirstSeq As Integer
        Dim lastSeq As Integer
        ' Sum of sale totals for this counterparty with a seq below the first checked seq. It
        ' stays 0 outside the seq-based sale path.
        Dim olddata As Double

        Dim sBarcode As String = ""

        Dim pSaupcode As String

        '계좌번호(일지소제목)추가
        Dim sBankAcct As String

        ' Any exception in the body ends the method and shows its message. The earlier-balance
        ' query below reports its own error.
        Try
            'Loading sangho

            SqlCmd = ""
            ' The own-office row. It is selected by part = 9 and an office code, and its six
            ' columns are read by position below.
            SqlCmd = SqlCmd & " SELECT compname, ceoname, addr1, addr2, telno1, compsn  "
            SqlCmd = SqlCmd & " FROM customer "
            SqlCmd = SqlCmd & " WHERE part = 9"
            ' An option value of 0 means "use the logged-in office g_nOcode". Any other value is
            ' used as the office code itself.
            If SelectGongOfficeCode_Opt = 0 Then
                SqlCmd = SqlCmd & " AND code = '" & CStr(g_nOcode) & "' "
            Else
                SqlCmd = SqlCmd & " AND code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If

            Call GetSqlReader(SqlCmd, myReader)

            ' Only a null reader leads to the "no data" message and an early exit. An empty result
            ' reaches the field reads instead, and their exception is shown by the outer Catch.
            ' Exit Sub here still runs Finally, but with bPrtOpen False it does not touch the
            ' printer.
            If Not myReader Is Nothing Then

                myReader.Read()

                Ccname = g_sUsernm        '담당자'
                Cname1 = myReader(0)      '상호'
                Cname2 = myReader(1)      '대표자'
                Cadd1 = myReader(2)       '주소'
                Cadd2 = myReader(3)       '주소2'
                Ctel1 = myReader(4)       '전화번호'
                pSaupcode = myReader(5)   '사업자번호'
                ' Closed before the next GetSqlReader call, because the same myReader variable is
                ' reused for the counterparty query.
                myReader.Close()
            Else

                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            SqlCmd = ""
            SqlCmd = SqlCmd & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            SqlCmd = SqlCmd & " FROM customer "
            ' Single quotes in the code text are doubled so the value stays one SQL string
            ' literal. part <> 9 keeps the own-office row out of the match.
            SqlCmd = SqlCmd & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            SqlCmd = SqlCmd & " AND part <> 9 "

            Call GetSqlReader(SqlCmd, myReader)

            If Not myReader Is Nothing Then

                myReader.Read()


                Bceo = myReader(1)      '대표자'
                Buname = myReader(0)    '상호'
                Badd1 = myReader(2)     '주소'
                Badd2 = myReader(3)     '주소2'
                Btel1 = myReader(4)     '전화번호'
                ' Columns 6 and 5 are curn_baln_sale and curn_baln_buy. For example, 7,000 - 2,000
                ' gives an opening balance of 5,000.
                nEmisu = myReader(6) - myReader(5)     '미수금액'

                myReader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' Added to &H7D0 in the PrinterSetBold calls below, so the argument is either &H7D0 or
            ' &H7D2.
            If OPT_PrtBold = "True" Then
                nBold = &H2
            Else
                nBold = &H0
            End If

            ' bPrtOpen is set right after opening. From here on, an exception still leads Finally
            ' to close the printer.
            PrinterControl.PrinterOpen()
            bPrtOpen = True
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            PrinterControl.PrinterSetFontLang(2013)
            PrinterControl.PrinterSetSpacingLine(50)

            '특정 멜번에서 비정상 출력되는것 수정[20160607]

            If ChkAT970Prt_Title_Opt = "True" Then
                ' 공통 머릿말 설정
                PrinterControl.PrinterSetFont(&H7D1, &H7D0, &H7D0, &H7D0, &H7D3)
                PrinterControl.PrinterSetFontSize(&H7D4, &H7D5)
                PrinterControl.PrinterSetAlign(&H835)
                ' The title is printed with a different font, size and alignment. The following
                ' three calls restore the settings every later body line uses.
                PrinterControl.PrinterPrint(m_sPrintTitle & vbCrLf)

                PrinterControl.PrinterSetFont(&H7D1, &H7D0, &H7D0, &H7D0, &H7D0)
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)

            End If

            PrinterControl.PrinterLineFeed(1)

            If ChkAT970Prt_Time_Opt = "True" Then
                PrinterControl.PrinterSetFont(&H7D0, &H7D0, &H7D0, &H7D0, &H7D0)
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)
                PrinterControl.PrinterLineFeed(1)
                ' Issue time is taken from the local clock at print time, not from the trade rows.
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If

            If ChkAT970Prt_Give_Opt = "True" Then
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                ' cbWhere.SelectedIndex = 1 labels the own office as the recipient; any other
                ' index labels it as the supplier. The counterparty block below always takes the
                ' opposite label, so the two blocks never share a role.
                If cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                    PrinterControl.PrinterSetAlign(&H835)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                    PrinterControl.PrinterSetAlign(&H834)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & Cname1 & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                    PrinterControl.PrinterSetAlign(&H835)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                    PrinterControl.PrinterSetAlign(&H834)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & Cname1 & vbCrLf)
                End If
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)
                PrinterControl.PrinterPrint("사업자  NO: " & pSaupcode & vbCrLf)
                PrinterControl.PrinterPrint("대  표  자: " & Cname2 & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & Ccname & vbCrLf)
                PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & Cadd1 & Cadd2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & Ctel1 & vbCrLf)
            End If

            ' Prints the counterparty fields loaded from the second query. Its bold setting
            ' carries on into the rest of the slip until it is set again.
            If ChkAT970Prt_Recive_Opt = "True" Then

                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)

                PrinterControl.PrinterSetBold(&H7D0 + nBold)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                PrinterControl.PrinterSetAlign(&H835)
                If cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                    PrinterControl.PrinterSetAlign(&H835)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                    PrinterControl.PrinterSetAlign(&H834)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & CStr(Buname) & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                    PrinterControl.PrinterSetAlign(&H835)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                    PrinterControl.PrinterSetAlign(&H834)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & CStr(Buname) & vbCrLf)
                End If

                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)
                PrinterControl.PrinterPrint("대  표  자: " & CStr(Bceo) & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & CStr(Badd1) & CStr(Badd2) & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & Btel1 & vbCrLf)

            End If

            PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
            PrinterControl.PrinterSetAlign(&H834)

            PrinterControl.PrinterSetBold(&H7D0 + nBold)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)

            PrinterControl.PrinterSetAlign(&H835)
            ' Heading is the sale label when m_sTblnm is "sale" and the purchase label for any
            ' other table name.
            If m_sTblnm = "sale" Then
                PrinterControl.PrinterPrint("판     매" & vbCrLf)
            Else
                PrinterControl.PrinterPrint("구     매" & vbCrLf)
            End If

            PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)

            PrinterControl.PrinterSetAlign(&H834)

            PrinterControl.PrinterPrint("================================" & vbCrLf)

            ' The two column-header lines match the two per-row lines printed in the loops. Each
            ' option turns both its header and its row line on or off.
            If ChkAT970Prt_Sale1_Opt = "True" Then
                PrinterControl.PrinterPrint("상품명           수량       단가" & vbCrLf)
            End If

            If ChkAT970Prt_Sale2_Opt = "True" Then
                PrinterControl.PrinterPrint("바코드                      금액" & vbCrLf)
            End If

            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            ' Every accumulator is reset before the passes. The later sections add the sale and
            ' return values together, so stale values would shift every total.
            nTqty = 0
            nTbae = 0
            tmpAmt = 0
            mTotalSellingPrice = 0
            nTamt = 0
            nCnt = 0
            nCntbae = 0
            nSupplySum = 0
            nDile = 0
            mNonContainSellingPrice = 0
            mContainSellingPrice = 0
            mNonContainReturnPrice = 0
            mContainReturnPrice = 0
            nSeqAmt = 0
            Rem2 = 0

            ' Rows 0 to m_RowCount - 2 are visited, so the last of the m_RowCount rows is never
            ' printed. With m_RowCount of 1 or less, nothing is printed and every total stays 0.
            For nRow = 0 To m_RowCount - 2
                ' Only rows whose selection cell holds the "√" mark are printed or counted.
                If DGTrade.Item(nRow, 0) = "√" Then
                    ' g_DBver is compared as a string. Purchases, and sales on versions below
                    ' "002", use the base column layout. Sales on "002" or later take the ElseIf
                    ' branch, where each index is one higher.
                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then '판매 DB 버전 002 이하시.

                        ' This pass takes rows whose quantity cell, with commas removed, is zero
                        ' or positive; an empty cell counts as 0. Negative rows are left for the
                        ' return pass, so each checked row is printed once.
                        If Val(DGTrade.Item(nRow, 5).ToString().Replace(",", "")) >= 0 Then

                            ' A cell of exactly "0" is replaced by "1". A zero-quantity row is
                            ' therefore still priced once: quantity 0 and price 1,500 give a line
                            ' amount of 1,500.
                            sAmt = IIf(Trim(DGTrade.Item(nRow, 5).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 5).ToString().Replace(",", ""))
                            sVat = IIf(Trim(DGTrade.Item(nRow, 4).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 4).ToString().Replace(",", ""))
                            sSubVat = IIf(Trim(DGTrade.Item(nRow, 3).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 3).ToString().Replace(",", ""))

                            nBae2 = Trim(DGTrade.Item(nRow, 6).ToString().Replace(",", ""))
                            nBae = Trim(CStr(DGTrade.Item(nRow, 7.ToString().Replace(",", ""))))
                            ' With cbWhere index 0 the deduction nBae is ignored, so the line
                            ' amount is simply quantity times price.
                            If cbWhere.SelectedIndex = 0 Then
                                nBae = 0
                            End If

                            ' The product is formatted and converted back to Double, so it keeps
                            ' at most three decimals. For example, quantity 3, price 1,500 and
                            ' nBae 200 give 3 * 1500 - 200 = 4,300.
                            nTqty = Format((CDbl(sAmt) * CDbl(nBae2) - CDbl(nBae)), "#,##0.###")
                            nAmt = Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))
                            ' nDile and nSeqAmt both collect column 14, the value later printed as
                            ' VAT. nSupplySum collects column 13, the supply amount.
                            nDile += Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))
                            nSupplySum += Val(DGTrade.Item(nRow, 13).ToString().Replace(",", ""))

                            tmpAmt += nTqty
                            nSeqAmt = nSeqAmt + Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))

                            'First part contain sellng price
                            Select Case CStr(DGTrade.Item(nRow, 14))
                                ' The match is on the raw cell text. Only an empty cell or exactly
                                ' "0" falls in the first case, and any other text, such as "0.0",
                                ' counts as taxed. Such rows add their supply amount to the sum
                                ' printed as the tax-exempt supply.
                                Case "", "0"
                                    mContainSellingPrice = mContainSellingPrice + Val(DGTrade.Item(nRow, 13).ToString().Replace(",", ""))

                                    ' When ChkStarOpt is "True" (its default), tax-exempt rows get
                                    ' a leading "*" on the printed name.
                                    If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                        sPcode = "*" & HLeft(DGTrade.Item(nRow, 1), 16, False)
                                    Else
                                        sPcode = HLeft(DGTrade.Item(nRow, 1), 16, False)
                                    End If

                                Case Else
                                    mNonContainSellingPrice = mNonContainSellingPrice + Val(DGTrade.Item(nRow, 13).ToString().Replace(",", ""))
                                    sPcode = HLeft(DGTrade.Item(nRow, 1), 16, False)
                            End Select

                            sPname = HLeft(DGTrade.Item(nRow, 2), 21, False)

                            ' The barcode comes from column 11 through PcodeToBcode. The option
                            ' blanks it, and HLeft then cuts it to width 21.
                            If PrintBarcodeNot_Opt = "True" Then
                                m_BarCode = ""
                            Else
                                m_BarCode = PcodeToBcode(DGTrade.Item(nRow, 11).ToString())
                            End If
                            m_BarCode = HLeft(m_BarCode, 21, False)
                            nCnt = nCnt + 1

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                ' The name part comes first, then sAmt right-aligned in 4
                                ' characters and nBae2 in 11, to line up under the first column
                                ' header.
                                PrinterControl.PrinterPrint("" & sPcode & Format(sAmt, "").PadLeft(4) & Format(CDbl(nBae2), "#,##0.###").PadLeft(11) & vbCrLf)

                            End If
                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                PrinterControl.PrinterPrint("" & m_BarCode & Format(nTqty, "#,##0.###").PadLeft(11) & vbCrLf)
                            End If

                        End If
                    ElseIf Val(DGTrade.Item(nRow, 6).ToString().Replace(",", "")) >= 0 Then
                        ' The same steps as above for the shifted layout, reading quantity from
                        ' column 6, price from 7, deduction from 8, supply from 14, VAT from 15
                        ' and barcode from 12.
                        sAmt = IIf(Trim(DGTrade.Item(nRow, 6).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 6).ToString().Replace(",", ""))
                        sVat = IIf(Trim(DGTrade.Item(nRow, 5).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 5).ToString().Replace(",", ""))
                        sSubVat = IIf(Trim(DGTrade.Item(nRow, 4).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 4).ToString().Replace(",", ""))

                        nBae2 = Trim(DGTrade.Item(nRow, 7).ToString().Replace(",", ""))
                        nBae = Trim(CStr(DGTrade.Item(nRow, 8.ToString().Replace(",", ""))))
                        If cbWhere.SelectedIndex = 0 Then
                            nBae = 0
                        End If

                        nTqty = Format((CDbl(sAmt) * CDbl(nBae2) - CDbl(nBae)), "#,##0.###")
                        nAmt = Val(DGTrade.Item(nRow, 15).ToString().Replace(",", ""))
                        nDile += Val(DGTrade.Item(nRow, 15).ToString().Replace(",", ""))
                        nSupplySum += Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))

                        tmpAmt += nTqty
                        nSeqAmt = nSeqAmt + Val(DGTrade.Item(nRow, 15).ToString().Replace(",", ""))

                        ' As in the base layout, an empty or exactly "0" cell in the shifted VAT
                        ' column puts the row in the tax-exempt sums.
                        Select Case CStr(DGTrade.Item(nRow, 15))
                            Case "", "0"

                                mContainSellingPrice = mContainSellingPrice + Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))

                                If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                    sPcode = "*" & HLeft(DGTrade.Item(nRow, 2), 16, False)
                                Else
                                    sPcode = HLeft(DGTrade.Item(nRow, 2), 16, False)
                                End If

                            Case Else

                                mNonContainSellingPrice = mNonContainSellingPrice + Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))
                                sPcode = HLeft(DGTrade.Item(nRow, 2), 16, False)
                        End Select

                        sPname = HLeft(DGTrade.Item(nRow, 3), 21, False)

                        If PrintBarcodeNot_Opt = "True" Then
                            m_BarCode = ""
                        Else
                            m_BarCode = PcodeToBcode(DGTrade.Item(nRow, 12).ToString())
                        End If
                        m_BarCode = HLeft(m_BarCode, 21, False)

                        nCnt = nCnt + 1

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            PrinterControl.PrinterPrint("" & sPcode & Format(sAmt, "").PadLeft(4) & Format(CDbl(nBae2), "#,##0.###").PadLeft(11) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            PrinterControl.PrinterPrint("" & m_BarCode & Format(nTqty, "#,##0.###").PadLeft(11) & vbCrLf)
                        End If

                    End If
                End If
            Next

            ' Subtotal and closing rule print only when at least one sale row was printed. The
            ' count is padded to two characters and the amount to 17.
            If nCnt > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

                PrinterControl.PrinterSetFont(&H7D1, &H7D2, &H7D0, &H7D0, &H7D0)

                If m_sTblnm = "sale" Then
                    PrinterControl.PrinterPrint("판매합계(" & nCnt.ToString().PadLeft(2) & "건):" & Format(tmpAmt, "#,##0.###").PadLeft(17) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("구매합계(" & nCnt.ToString().PadLeft(2) & "건):" & Format(tmpAmt, "#,##0.###").PadLeft(17) & vbCrLf)
                End If

                PrinterControl.PrinterSetFont(&H7D1, &H7D0, &H7D0, &H7D0, &H7D0)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            '반품부분 특정 건만.
            For nRow = 0 To m_RowCount - 2

                ' The return pass uses the same row range, check mark and layout choice as the
                ' sale pass. It takes only rows whose quantity is below zero.
                If DGTrade.Item(nRow, 0) = "√" Then
                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then '판매 DB 버전 002 이하시.
                        If Val(DGTrade.Item(nRow, 5).ToString().Replace(",", "")) < 0 Then

                            sAmt = IIf(Trim(DGTrade.Item(nRow, 5).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 5).ToString().Replace(",", ""))
                            sVat = IIf(Trim(DGTrade.Item(nRow, 4).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 4).ToString().Replace(",", ""))
                            sSubVat = IIf(Trim(DGTrade.Item(nRow, 3).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 3).ToString().Replace(",", ""))

                            nBae2 = Trim(DGTrade.Item(nRow, 6).ToString().Replace(",", ""))
                            nBae = Trim(DGTrade.Item(nRow, 7).ToString().Replace(",", ""))
                            If cbWhere.SelectedIndex = 0 Then
                                nBae = 0
                            End If

                            ' Negative quantity gives a negative line amount. For example, -2 at
                            ' 1,000 with no deduction gives -2,000, which is added to
                            ' mTotalSellingPrice and not to tmpAmt.
                            nTqty = Format((CDbl(sAmt) * CDbl(nBae2) - CDbl(nBae)), "#,##0.###")
                            mTotalSellingPrice += nTqty
                            nAmt = Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))
                            nDile += Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))
                            nSupplySum += Val(DGTrade.Item(nRow, 13).ToString().Replace(",", ""))
                            ' Rem2 gathers the returns' VAT column so the printed VAT can add the
                            ' sale and return parts.
                            Rem2 += Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))

                            'First part contain sellng price
                            Select Case CStr(DGTrade.Item(nRow, 14))
                                Case "", "0"
                                    mContainReturnPrice = mContainReturnPrice + Val(DGTrade.Item(nRow, 13).ToString().Replace(",", ""))
                                    If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                        sPcode = "*" & HLeft(DGTrade.Item(nRow, 1), 16, False)
                                    Else
                                        sPcode = HLeft(DGTrade.Item(nRow, 1), 16, False)
                                    End If
                                Case Else
                                    mNonContainReturnPrice = mNonContainReturnPrice + Val(DGTrade.Item(nRow, 13).ToString().Replace(",", ""))
                                    sPcode = HLeft(DGTrade.Item(nRow, 1), 16, False)
                            End Select
                            sPname = HLeft(DGTrade.Item(nRow, 2), 21, False)
                            If PrintBarcodeNot_Opt = "True" Then
                                m_BarCode = ""
                            Else
                                m_BarCode = PcodeToBcode(DGTrade.Item(nRow, 11).ToString())
                            End If
                            m_BarCode = HLeft(m_BarCode, 21, False)

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint("" & sPcode & Format(sAmt, "").PadLeft(4) & Format(CDbl(nBae2), "#,##0.###").PadLeft(11) & vbCrLf)
                            End If
                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                PrinterControl.PrinterPrint("" & m_BarCode & Format(nTqty, "#,##0.###").PadLeft(11) & vbCrLf)
                            End If
                            ' nCntbae counts printed return rows. It is kept apart from nCnt so
                            ' each subtotal shows its own count.
                            nCntbae = nCntbae + 1
                        End If
                    ElseIf Val(DGTrade.Item(nRow, 6).ToString().Replace(",", "")) < 0 Then
                        ' Shifted-layout return rows: the same steps with every column index one
                        ' higher.
                        sAmt = IIf(Trim(DGTrade.Item(nRow, 6).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 6).ToString().Replace(",", ""))
                        sVat = IIf(Trim(DGTrade.Item(nRow, 5).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 5).ToString().Replace(",", ""))
                        sSubVat = IIf(Trim(DGTrade.Item(nRow, 4).ToString().Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 4).ToString().Replace(",", ""))

                        nBae2 = Trim(DGTrade.Item(nRow, 7).ToString().Replace(",", ""))
                        nBae = Trim(DGTrade.Item(nRow, 8).ToString().Replace(",", ""))
                        If cbWhere.SelectedIndex = 0 Then
                            nBae = 0
                        End If

                        nTqty = Format((CDbl(sAmt) * CDbl(nBae2) - CDbl(nBae)), "#,##0.###")
                        mTotalSellingPrice += nTqty
                        nAmt = Val(DGTrade.Item(nRow, 15).ToString().Replace(",", ""))
                        nDile += Val(DGTrade.Item(nRow, 15).ToString().Replace(",", ""))
                        nSupplySum += Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))
                        Rem2 += Val(DGTrade.Item(nRow, 15).ToString().Replace(",", ""))

                        Select Case CStr(DGTrade.Item(nRow, 15))
                            Case "", "0"
                                mContainReturnPrice = mContainReturnPrice + Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))
                                If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                    sPcode = "*" & HLeft(DGTrade.Item(nRow, 2), 16, False)
                                Else
                                    sPcode = HLeft(DGTrade.Item(nRow, 2), 16, False)
                                End If
                            Case Else
                                mNonContainReturnPrice = mNonContainReturnPrice + Val(DGTrade.Item(nRow, 14).ToString().Replace(",", ""))
                                sPcode = HLeft(DGTrade.Item(nRow, 2), 16, False)
                        End Select
                        sPname = HLeft(DGTrade.Item(nRow, 3), 21, False)
                        If PrintBarcodeNot_Opt = "True" Then
                            m_BarCode = ""
                        Else
                            m_BarCode = PcodeToBcode(DGTrade.Item(nRow, 12).ToString())
                        End If
                        m_BarCode = HLeft(m_BarCode, 21, False)

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            PrinterControl.PrinterPrint("" & sPcode & Format(sAmt, "").PadLeft(4) & Format(CDbl(nBae2), "#,##0.###").PadLeft(11) & vbCrLf)
                        End If
                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            PrinterControl.PrinterPrint("" & m_BarCode & Format(nTqty, "#,##0.###").PadLeft(11) & vbCrLf)
                        End If
                        nCntbae = nCntbae + 1
                    End If
                End If
            Next

            ' Return subtotal prints the signed sum of return line amounts, so it usually shows as
            ' negative.
            If nCntbae > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

                PrinterControl.PrinterSetFont(&H7D1, &H7D2, &H7D0, &H7D0, &H7D0)

                PrinterControl.PrinterPrint("반품합계(" & nCntbae.ToString().PadLeft(2) & "건):" & Format(mTotalSellingPrice, "#,##0.###").PadLeft(17) & vbCrLf)

                PrinterControl.PrinterSetFont(&H7D1, &H7D0, &H7D0, &H7D0, &H7D0)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' The tax summary is printed only when at least one row was printed and ChkHideAmt is
            ' "True".
            If (nCnt + nCntbae) > 0 _
            AndAlso GetOptionValue("ChkHideAmt", "False") = "True" Then
                ' Each figure adds the sale and return parts of the same category. Return parts
                ' are usually negative, so they reduce the sale figures.
                PrinterControl.PrinterPrint("과세  공급가액: " & Format(mNonContainSellingPrice + mNonContainReturnPrice, "#,##0.###").PadLeft(16) & vbCrLf)
                PrinterControl.PrinterPrint("부    가    세: " & Format(nSeqAmt + Rem2, "#,##0.###").PadLeft(16) & vbCrLf)
                PrinterControl.PrinterPrint("면세  공급가액: " & Format(mContainSellingPrice + mContainReturnPrice, "#,##0.###").PadLeft(16) & vbCrLf)
            End If

            If ChkAT970Prt_Total_Opt = "True" Then
                PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                ' Math.Abs makes the returns reduce the total whatever their sign. For example,
                ' sales 10,000 and returns -2,000 give 10,000 - 2,000 = 8,000.
                PrinterControl.PrinterPrint("합계: " & Format((tmpAmt - Math.Abs(mTotalSellingPrice)), "#,##0.###").PadLeft(10) & vbCrLf)
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)

            End If

            ' The payment and balance section is printed for sales always, and for other tables
            ' only when ChkMibulUse is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                ' Only seq-based sales need the seq range and the earlier total. This condition is
                ' the exact opposite of the one used for helper selection below, so FirstSeq is
                ' always set wherever it is read.
                If m_sTblnm = "sale" And g_DBver >= "002" Then '판매 DB 버전 002 이후시
                    ' FirstSeq and lastSeq become the lowest and highest seq among checked rows.
                    ' With no checked rows they are 99 and 0.
                    FirstSeq = Integer.MaxValue
                    lastSeq = 0
                    For nRow = 0 To m_RowCount - 2
                        If DGTrade.Item(nRow, 0) = "√" Then
                            If FirstSeq > Val(DGTrade.Item(nRow, 1)) Then
                                FirstSeq = Val(DGTrade.Item(nRow, 1))
                            End If
                            If lastSeq < Val(DGTrade.Item(nRow, 1)) Then
                                lastSeq = Val(DGTrade.Item(nRow, 1))
                            End If
                        End If
                    Next
                    If FirstSeq = Integer.MaxValue Then FirstSeq = 99

                    Try
                        SqlCmd = ""
                        SqlCmd = SqlCmd & "SELECT sum(total) as total "
                        SqlCmd = SqlCmd & " FROM sale "
                        SqlCmd = SqlCmd & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                        ' Sums every earlier sale total for this counterparty, taking all seq
                        ' values below the first checked one.
                        SqlCmd = SqlCmd & " AND seq < " & CStr(FirstSeq)

                        Call GetSqlReader(SqlCmd, myReader)

                        If Not myReader Is Nothing Then
                            ' SUM returns a single row. A NULL sum turns into an empty string, and
                            ' Val gives 0 for it.
                            Do While myReader.Read()
                                olddata = Val(myReader.Item("total").ToString())
                            Loop
                        Else
                            olddata = 0
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    Finally
                        If Not myReader Is Nothing Then
                            myReader.Close()
                        End If
                    End Try
                End If

                ' tmpPrice and totalAmt start at 0 and are passed to the payment helper. totalAmt
                ' is printed afterwards as the day's discount.
                Dim result As Double, tmpPrice As Double = 0, totalAmt As Double = 0

                ' Seq-based payment lookups are used only when ChkSeqInputPrice is "True" and the
                ' slip is a sale on version "002" or later. Every other case uses NowInputPrice2.
                If CBool(GetOptionValue("ChkSeqInputPrice", "True")) = True Then
                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then
                        result = NowInputPrice2(txtCcode.Text, tmpPrice, totalAmt)
                    Else
                        nSeq1 = NowInputPriceSeq(txtCcode.Text, FirstSeq, tmpPrice, totalAmt)
                        ' Several checked seqs use the range helper. A single seq, or no checked
                        ' rows (FirstSeq 99, lastSeq 0), uses the single-seq helper.
                        If FirstSeq <> lastSeq And FirstSeq < lastSeq Then
                            result = NowInputPriceSeqMulti(txtCcode.Text, FirstSeq, lastSeq, tmpPrice, totalAmt)
                        Else
                            result = NowInputPriceSeqNow(txtCcode.Text, FirstSeq, tmpPrice, totalAmt)
                        End If
                    End If
                Else
                    result = NowInputPrice2(txtCcode.Text, tmpPrice, totalAmt)
                End If

                '입금액 설정
                If ChkAT970Prt_Remo_Opt = "True" Then
                    ' The same amount is labelled as a withdrawal for purchases and older sales,
                    ' and as a deposit for seq-based sales.
                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then
                        PrinterControl.PrinterPrint("당일출금액: " & Format(result, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("당일입금액: " & Format(result, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                    ' The discount line is skipped when the helper leaves totalAmt at 0.
                    If totalAmt <> 0 Then
                        PrinterControl.PrinterPrint("당일할인액: " & Format(totalAmt, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                '전미불액
                If ChkAT970Prt_Omisu_Opt = "True" Then
                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then
                        PrinterControl.PrinterPrint("전  미불액: " & Format(nEmisu, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        ' Seq-based sales adjust the stored balance. For example, 5,000 opening
                        ' plus 3,000 earlier sales minus 1,000 from NowInputPriceSeq gives 7,000.
                        PrinterControl.PrinterPrint("전  미수액: " & Format(nEmisu + olddata - nSeq1, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                ' 현 미 불 액
                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then
                        ' Here returns are added with their sign, not through Abs. For example,
                        ' 10,000 sales, -2,000 returns, 5,000 opening and 3,000 paid give 10,000.
                        nRemain = tmpAmt + mTotalSellingPrice + nEmisu - result
                        PrinterControl.PrinterPrint("현  미불액: " & Format(nRemain, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        ' Adds the same earlier-sales and nSeq1 adjustment used in the earlier
                        ' balance line. The current balance therefore equals that line plus this
                        ' slip's sales and returns, minus the payment.
                        nRemain = tmpAmt + mTotalSellingPrice + nEmisu - result + olddata - nSeq1
                        PrinterControl.PrinterPrint("현  미수액: " & Format(nRemain, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                '계좌번호(일지소제목)추가
                sBankAcct = GetOptionValue("AccountNum", "")

                ' The account text is read from the AccountNum option whenever this section runs,
                ' but it is printed only with the bank option.
                If ChkAT970Prt_Bank_Opt = "True" Then
                    PrinterControl.PrinterPrint("계좌  번호: " & sBankAcct & vbCrLf)
                End If


            End If

            ' Free memo text from PrintMemo_Opt is printed as given, with no width cut.
            If ChkAT970Prt_Memo_Opt = "True" Then
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint(PrintMemo_Opt & vbCrLf)
            End If

            ' Prints a blank signature area between two 32-character rules, with the label in the
            ' larger size.
            If ChkAT970Prt_Sign_Opt = "True" Then
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint(vbCrLf)
                PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                PrinterControl.PrinterPrint("서명 : " & vbCrLf)
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterPrint(vbCrLf)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' Trailing blank lines come from OPT_PrtBlank. Val turns non-numeric text into 0, so
            ' no lines are fed.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' Status is read only after the job completes. Every code closes the printer, and
            ' 1017 and 1018 also show an error.
            nret = PrinterControl.PrinterWaitComplete()
            PrinterControl.PrinterSetFontLang(&H7DC)
            If nret = 999 Then
                PrinterControl.PrinterClose()
            ElseIf nret = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf nret = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If
            ' Cleared after the explicit close so that Finally does not close the printer a second
            ' time.
            bPrtOpen = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Reached with bPrtOpen still True only when an exception struck between opening and
            ' the normal close.
            If bPrtOpen Then
                PrinterControl.PrinterClose()
            End If
            ' Closes a reader left open when an exception struck between a query and its own Close
            ' call.
            If Not myReader Is Nothing AndAlso Not myReader.IsClosed Then
                myReader.Close()
            End If
        End Try
    End Sub

End Class
