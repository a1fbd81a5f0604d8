' Prints a trade statement for the customer in txtCcode through PrinterControl. STM7100_Print
' first reads the own office's customer record (part 9) and the counterpart's record and balance.
' It then opens the printer and prints both party blocks, two lines per checked grid row, and the
' subtotals. When the mode or an option calls for it, it also prints deposits and outstanding
' balances. Grid column positions, and whether sale sequence numbers bound the deposit lookup,
' both depend on m_sTblnm being "sale" with g_DBver at least "002"; the printer must be open
' before any print call and is closed once, either in the completion-code branch or in Finally, as
' tracked by bPrtOpen.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    Private Const COL_비고2 As Integer = 17

#Region " Windows 폼 디자이너에서 생성한 코드 "
#End Region

    ''' <summary>
    ''' Mode switch read by string comparison: "sale" prints sale labels and, with g_DBver at least
    ''' "002", uses the sequence-numbered column layout; any other value prints purchase labels with
    ''' the older layout.
    ''' </summary>
    Dim m_sTblnm As String
    '출력 관련 변수
    Dim m_RowCount As Integer
    Private n As Boolean
    Private r As Boolean

    ''' <summary>
    ''' Output order is fixed: the two lookups run before PrinterOpen, so an early Exit Sub there
    ''' leaves no printer to close; everything after PrinterOpen relies on Finally or the
    ''' completion-code branch to close it.
    ''' </summary>
    Private Sub STM7100_Print()

        Dim dRamnt As Double
        Dim seqMin As Integer
        Dim seqMax As Integer
        Dim dpAmnt As Double ' 입금액
        Dim dbAmnt As Double ' 현재미수액
        Dim slAmnt As Double '판매액 합
        Dim srAmnt As Double '반품액 합

        Dim rsData As SqlCeDataReader = Nothing
        ' Set True right after PrinterOpen succeeds and cleared once a completion code has already
        ' closed the printer, so Finally closes it only when nothing else has.
        Dim bPrtOpen As Boolean = False
        Dim sSql As String
        Dim prtnote As String
        Dim prtDanBarcode As String  '구분자 바코드
        Dim iRow As Integer     '현재 행번호

        Dim itmBar As String    '품목바코드
        Dim itmName As String   '품목명
        Dim itmDC As Double     '할인액
        Dim itmQty As Double    '수량
        Dim itmPrice As Double  '단가
        Dim itmSan As Double    '금액

        Dim strAccount As String
        Dim sDanga As String
        Dim sQty1 As String

        Dim firstDamt As Double '1번재 입금액
        Dim bBaln As Double '전미수액
        Dim gfDamt As Double '금전출납 입금액
        Dim dMibul As Double

        Dim strOwnerName As String
        Dim strAddress1 As String
        Dim strAddress2 As String
        Dim strTelephone As String
        Dim strGongName As String
        Dim strGongTel As String
        Dim strNumber As String
        Dim strClnt As String     '거래처명
        Dim strCeo As String      '대표자명
        Dim strAdd1 As String         '주소1
        Dim strAdd2 As String         '주소2
        Dim strTel As String      '전화번호

        Try
            ' A single space that, padded, blanks out the quantity or price column when those are
            ' hidden by option.
            prtnote = " "

            sSql = ""
            ' Own-office record: the office code comes from SelectGongOfficeCode_Opt, or from
            ' g_nOcode when that option is 0.
            sSql &= " SELECT compname, ceoname, addr1, addr2, telno1, compsn FROM customer "
            sSql &= " WHERE part= 9"
            '2020.02.25 지점사용으로변경
            If SelectGongOfficeCode_Opt = 0 Then
                sSql &= " AND code = '" & g_nOcode & "' "
            Else
                sSql &= " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' Exit Sub inside Try still runs Finally, which only closes a reader that is still
            ' open.
            Call GetSqlReader(sSql, rsData)
            If Not rsData Is Nothing Then
                rsData.Read()
                strOwnerName = g_sUsernm
                strClnt = CStr(rsData.Item(0))
                strCeo = CStr(rsData.Item(1))
                strAdd1 = CStr(rsData.Item(2))
                strAdd2 = CStr(rsData.Item(3))
                strTel = CStr(rsData.Item(4))
                strNumber = CStr(rsData.Item(5))
                rsData.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            sSql = ""
            ' Counterpart record, excluding part 9 so the own office can never be matched here
            ' even if it shares the code.
            sSql &= " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale FROM customer " '20120729
            sSql &= " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sSql &= " AND part <> 9 "
            Call GetSqlReader(sSql, rsData)
            If Not rsData Is Nothing Then
                rsData.Read()
                strGongName = CStr(rsData.Item(0))
                ' Column 1 is ceoname, so strGongTel holds the counterpart's representative name
                ' and is printed on the 대표자 line below.
                strGongTel = CStr(rsData.Item(1))

                strAddress1 = CStr(rsData.Item(2))
                strAddress2 = CStr(rsData.Item(3))
                strTelephone = CStr(rsData.Item(4))
                ' Previous balance is the sale balance minus the buy balance; for example
                ' curn_baln_sale 12,000 and curn_baln_buy 2,000 give bBaln 10,000.
                bBaln = rsData.Item(6) - rsData.Item(5) '20120729
                rsData.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            '볼드체출력
            Dim pbold As Long
            ' pbold is added to the base bold value passed to PrinterSetBold, so the option only
            ' shifts that argument by 2.
            If OPT_PrtBold = "True" Then
                pbold = 2
            Else
                pbold = 0
            End If

            ' The barcode and font setters must follow PrinterOpen; the constants are passed
            ' through to the printer unchanged.
            PrinterControl.PrinterOpen()
            bPrtOpen = True
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            '한글
            PrinterControl.PrinterSetFontLang(2012)
            '폰트
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            '폰트사이즈
            PrinterControl.PrinterSetFontSize(2004, 2005)
            '문자정렬
            PrinterControl.PrinterSetAlign(2101)
            ' The title uses the larger size setting and the first alignment value; size and
            ' alignment are reset straight after so the body prints in the base settings.
            PrinterControl.PrinterPrint(m_sPrintTitle + vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)

            '문자정렬
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + pbold)
            PrinterControl.PrinterPrint("발행일시: " + Format(Now, "yyyy-MM-dd HH:mm") + vbCrLf)
            PrinterControl.PrinterPrint("==========================================" + vbCrLf)

            '업체인지 구분
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            ' cbWhere index 1 prints the own office under the receiving-party heading; any other
            ' index prints it as the supplier, and the second block below swaps the heading the
            ' other way.
            If cbWhere.SelectedIndex = 1 Then
                PrinterControl.PrinterPrint("공급받는자" + vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("==========================================" + vbCrLf)

                PrinterControl.PrinterPrint("공급받는자: " + strClnt + vbCrLf)
            Else
                PrinterControl.PrinterPrint("공  급  자" + vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("==========================================" + vbCrLf)

                PrinterControl.PrinterPrint("공  급  자: " + strClnt + vbCrLf)
            End If
            PrinterControl.PrinterPrint("사업자  NO: " + strNumber + vbCrLf)
            PrinterControl.PrinterPrint("대  표  자: " + strCeo + vbCrLf)
            PrinterControl.PrinterPrint("담  당  자: " + strOwnerName + vbCrLf)
            PrinterControl.PrinterPrint("주       소: " + strAdd1 + strAdd2 + vbCrLf)
            PrinterControl.PrinterPrint("전화 번호: " + strTel + vbCrLf)
            PrinterControl.PrinterPrint("==========================================" + vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            If cbWhere.SelectedIndex = 1 Then
                PrinterControl.PrinterPrint("공  급  자" + vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("==========================================" + vbCrLf)

                PrinterControl.PrinterPrint("공  급  자: " + strGongName + vbCrLf)

            Else
                PrinterControl.PrinterPrint("공급받는자" + vbCrLf)

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("==========================================" + vbCrLf)

                PrinterControl.PrinterPrint("공급받는자: " + strGongName + vbCrLf)

            End If


            PrinterControl.PrinterPrint("대  표  자: " + strGongTel + vbCrLf)
            PrinterControl.PrinterPrint("주      소: " + strAddress1 + strAddress2 + vbCrLf)
            PrinterControl.PrinterPrint("전화   번호: " + strTelephone + vbCrLf)
            PrinterControl.PrinterPrint(" " + vbCrLf)

            '-----------------------------------------------------------------
            PrinterControl.PrinterPrint("==========================================" + vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            ' Any table name other than "sale" is labelled as a purchase.
            If m_sTblnm = "sale" Then
                PrinterControl.PrinterPrint("판     매" + vbCrLf)
            Else
                PrinterControl.PrinterPrint("구     매" + vbCrLf)
            End If
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" + vbCrLf)
            PrinterControl.PrinterPrint(" 상품명/규격                       " + vbCrLf)
            PrinterControl.PrinterPrint(" 수량           단가            금액" + vbCrLf)
            PrinterControl.PrinterPrint("------------------------------------------" + vbCrLf)


            '--------------------------------------------------------------------

            Dim SumPlajuk As Double

            ' Totals start at zero for each print: SumPlajuk collects positive amounts, srAmnt
            ' zero or negative ones, slAmnt all of them.
            itmSan = 0
            slAmnt = 0
            SumPlajuk = 0
            srAmnt = 0
            ' The option strings are copied once so every row uses the same column visibility.
            sDanga = PrintDangaNot_Opt
            sQty1 = PrintQutNot_Opt

            ' Checked rows are counted in a separate pass because the subtotal line reports the
            ' count of all checked rows; rows run from 0 to m_RowCount - 2, so with m_RowCount 5
            ' rows 0 to 3 are read.
            Dim ichkCount As Integer = 0
            For iRow = 0 To (m_RowCount - 2)
                If DGTrade.Item(iRow, 0) = "√" Then ichkCount += 1
            Next

            Dim seqCnt As Integer = 0
            For iRow = 0 To (m_RowCount - 2)
                If DGTrade.Item(iRow, 0) = "√" Then

                    ' In the sequence layout column 1 holds the sale sequence number, so name,
                    ' spec, quantity, price, discount, amount and product code sit one column
                    ' further right than in this branch.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        '20030102 바코드 텍스트출력 삭제
                        If PrintBarcodeNot_Opt = "True" Then
                            prtDanBarcode = ""
                        Else
                            prtDanBarcode = PcodeToBcode(DGTrade.Item(iRow, 11).ToString)
                        End If
                        '바코드길이 고정하지않음 00.1.21

                        itmBar = prtDanBarcode
                        ' Commas are stripped before numeric conversion; a quantity of exactly "0"
                        ' prints as 1, while "1,200" becomes 1200.
                        itmQty = IIf(Trim(DGTrade.Item(iRow, 5).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(iRow, 5).ToString.Replace(",", ""))
                        itmPrice = Trim(DGTrade.Item(iRow, 6).ToString.Replace(",", ""))
                        itmDC = Trim(DGTrade.Item(iRow, 7).ToString.Replace(",", ""))
                        itmSan = Trim(DGTrade.Item(iRow, 8).ToString.Replace(",", ""))
                        ' Zero amounts fall into the return total; for rows of 5,000 and -2,000,
                        ' SumPlajuk is 5,000, srAmnt -2,000 and slAmnt 3,000.
                        If itmSan > 0 Then
                            SumPlajuk = SumPlajuk + itmSan
                        Else
                            srAmnt = srAmnt + itmSan
                        End If

                        slAmnt = slAmnt + itmSan

                        ' The spec is appended after a slash unless PrintNormNot_Opt converts to
                        ' True, and the result is passed to HLeft with a width of 32.
                        itmName = DGTrade.Item(iRow, 1) ''이것만출력
                        If Not CBool(PrintNormNot_Opt) Then
                            itmName &= "/" & DGTrade.Item(iRow, 2)
                        End If

                        '16칸맞추기
                        itmName = HLeft(itmName, 32, False)

                        ' The body line pads quantity to 5 and price and amount to 17 characters
                        ' each; a hidden column is replaced by the padded blank in prtnote.
                        If sDanga = "False" Then   ' /여백 출력모드에서 정상 출력 모드로 수정 (수량,단가,금액)

                            If sQty1 = "False" Then
                                '첫라인
                                PrinterControl.PrinterPrint(itmName + vbCrLf)
                                PrinterControl.PrinterPrint("  " + Format(itmQty, "").PadLeft(5) + " " + Format(itmPrice, "#,##0.###").PadLeft(17) + Format(itmSan, "#,##0.###").PadLeft(17) + vbCrLf)
                            Else
                                '첫라인

                                PrinterControl.PrinterPrint(itmName + vbCrLf)
                                PrinterControl.PrinterPrint("  " + prtnote.PadLeft(5) + " " + Format(itmPrice, "#,##0.###").PadLeft(17) + Format(itmSan, "#,##0.###").PadLeft(17) + vbCrLf)

                                '첫라인
                            End If
                        Else                                  ' /여백 출력모드 기존에 것

                            ' With the price hidden, the quantity is blanked only when its option
                            ' is exactly "True", whereas with the price shown it is printed only
                            ' when its option is exactly "False".
                            If sQty1 = "True" Then
                                '첫라인
                                PrinterControl.PrinterPrint(itmName + vbCrLf)
                                PrinterControl.PrinterPrint("  " + prtnote.PadLeft(5) + " " + prtnote.PadLeft(17) + Format(itmSan, "#,##0.###").PadLeft(17) + vbCrLf)

                            Else
                                '첫라인
                                PrinterControl.PrinterPrint(itmName + vbCrLf)
                                PrinterControl.PrinterPrint("  " + Format(itmQty, "").PadLeft(5) + " " + prtnote.PadLeft(17) + Format(itmSan, "#,##0.###").PadLeft(17) + vbCrLf)

                            End If
                        End If

                        If PrintDivLine_Opt = "True" Then '구분선출력(20110503)
                            PrinterControl.PrinterPrint("------------------------------------------" + vbCrLf)
                        End If
                        seqCnt = seqCnt + 1
                        ' seqCnt counts printed items, so with m_bPrintSpaceLine a blank line
                        ' follows the 10th, 20th and later multiples of 10.
                        If m_bPrintSpaceLine Then
                            If (seqCnt Mod 10) = 0 Then PrinterControl.PrinterPrint(vbCrLf)
                        End If
                    Else
                        '20030102 바코드 텍스트출력 삭제
                        If PrintBarcodeNot_Opt = "True" Then
                            prtDanBarcode = ""
                        Else
                            prtDanBarcode = PcodeToBcode(DGTrade.Item(iRow, 12).ToString)
                        End If
                        '바코드길이 고정하지않음 00.1.21

                        itmBar = prtDanBarcode
                        ' Same conversions as the other branch, read one column to the right.
                        itmQty = IIf(Trim(DGTrade.Item(iRow, 6).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(iRow, 6).ToString.Replace(",", ""))
                        itmPrice = Trim(DGTrade.Item(iRow, 7).ToString.Replace(",", ""))
                        itmDC = Trim(DGTrade.Item(iRow, 8).ToString.Replace(",", ""))
                        itmSan = Trim(DGTrade.Item(iRow, 9).ToString.Replace(",", ""))
                        ' Same split into normal and return totals as the other branch.
                        If itmSan > 0 Then
                            SumPlajuk = SumPlajuk + itmSan
                        Else
                            srAmnt = srAmnt + itmSan
                        End If

                        slAmnt = slAmnt + itmSan

                        ' Name and spec come from columns 2 and 3 because column 1 holds the
                        ' sequence number here.
                        itmName = DGTrade.Item(iRow, 2)
                        If Not CBool(PrintNormNot_Opt) Then
                            itmName &= "/" & DGTrade.Item(iRow, 3)
                        End If

                        '16칸맞추기
                        itmName = HLeft(itmName, 32, False)

                        ' Same four column-visibility combinations as the other branch.
                        If sDanga = "False" Then   ' /여백 출력모드에서 정상 출력 모드로 수정 수량,단가,금액

                            If sQty1 = "False" Then
                                '첫라인
                                PrinterControl.PrinterPrint(itmName + vbCrLf)
                                PrinterControl.PrinterPrint("  " + Format(itmQty, "").PadLeft(5) + " " + Format(itmPrice, "#,##0.###").PadLeft(17) + Format(itmSan, "#,##0.###").PadLeft(17) + vbCrLf)
                            Else
                                '첫라인
                                PrinterControl.PrinterPrint(itmName + vbCrLf)
                                PrinterControl.PrinterPrint("  " + prtnote.PadLeft(5) + " " + Format(itmPrice, "#,##0.###").PadLeft(17) + Format(itmSan, "#,##0.###").PadLeft(17) + vbCrLf)
                                '첫라인
                            End If
                        Else                                  ' /여백 출력모드 기존에 것

                            ' The quantity is blanked only when its option is exactly "True".
                            If sQty1 = "True" Then
                                '첫라인
                                PrinterControl.PrinterPrint(itmName + vbCrLf)
                                PrinterControl.PrinterPrint("  " + prtnote.PadLeft(5) + " " + prtnote.PadLeft(17) + Format(itmSan, "#,##0.###").PadLeft(17) + vbCrLf)
                            Else
                                '첫라인
                                PrinterControl.PrinterPrint(itmName + vbCrLf)
                                PrinterControl.PrinterPrint("  " + Format(itmQty, "").PadLeft(5) + " " + prtnote.PadLeft(17) + Format(itmSan, "#,##0.###").PadLeft(17) + vbCrLf)
                            End If
                        End If


                        If PrintDivLine_Opt = "True" Then '구분선출력(20110503)
                            PrinterControl.PrinterPrint("------------------------------------------" + vbCrLf)
                        End If
                        seqCnt = seqCnt + 1
                        If m_bPrintSpaceLine Then
                            If (seqCnt Mod 10) = 0 Then PrinterControl.PrinterPrint(vbCrLf)
                        End If
                    End If

                End If
            Next

            PrinterControl.PrinterPrint("------------------------------------------" + vbCrLf)
            ' The count shown is ichkCount, padded to 3 characters, and the amount is slAmnt, the
            ' net of normal and return rows.
            PrinterControl.PrinterPrint("소계(품목수량:" + ichkCount.ToString.PadLeft(3) + "건):" + Format(slAmnt, "#,##0.###").PadLeft(17) + vbCrLf)

            PrinterControl.PrinterPrint("==========================================" + vbCrLf)

            ' SumPlajuk and srAmnt are printed separately so returns appear as their own negative
            ' figure.
            If m_sTblnm = "sale" Then
                PrinterControl.PrinterPrint("정상매출액: " + Format(SumPlajuk, "#,##0.###").PadLeft(26) + vbCrLf)
                PrinterControl.PrinterPrint("반품매출액: " + Format(srAmnt, "#,##0.###").PadLeft(26) + vbCrLf)
            Else
                PrinterControl.PrinterPrint("정상매입액: " + Format(SumPlajuk, "#,##0.###").PadLeft(26) + vbCrLf)
                PrinterControl.PrinterPrint("반품매입액: " + Format(srAmnt, "#,##0.###").PadLeft(26) + vbCrLf)
            End If

            PrinterControl.PrinterPrint("------------------------------------------" + vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            ' The grand total repeats slAmnt in the larger size setting, which is then reset for
            ' the lines after it.
            PrinterControl.PrinterPrint("합계: " + Format(slAmnt, "#,##0.###").PadLeft(14) + vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)

            PrinterControl.PrinterPrint(" " + vbCrLf)

            ' g_DBver is compared as a string, so "001" and "002" order as expected for version
            ' strings of the same width.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' With no checked row, seqMin is set to 99 and seqMax stays 0. Non-numeric cells count as 0
                ' through Val.
                seqMin = Integer.MaxValue
                ' seqMin and seqMax give the lowest and highest sequence numbers among checked
                ' rows, read from column 1 through Val.
                seqMax = 0
                For iRow = 0 To (m_RowCount - 2)
                    If DGTrade.Item(iRow, 0) = "√" Then
                        ' For checked sequences 3, 5 and 4, seqMin ends at 3 and seqMax at 5.
                        If seqMin > Val(DGTrade.Item(iRow, 1)) Then
                            seqMin = CInt(Val(DGTrade.Item(iRow, 1)))
                        End If

                        If seqMax < Val(DGTrade.Item(iRow, 1)) Then
                            seqMax = CInt(Val(DGTrade.Item(iRow, 1)))
                        End If
                    End If
                Next
                If seqMin = Integer.MaxValue Then seqMin = 99

                Try
                    sSql = ""
                    sSql &= "SELECT sum(total) as total "
                    sSql &= " FROM sale "
                    sSql &= " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' Sums this customer's sale totals before the first checked sequence; with
                    ' seqMin 3 only sequences 1 and 2 are added.
                    sSql &= " AND seq < " & seqMin

                    Call GetSqlReader(sSql, rsData)
                    If Not rsData Is Nothing Then
                        ' The aggregate returns one row, so the loop keeps that single value; a
                        ' null sum converts through Val to 0.
                        Do While rsData.Read()
                            firstDamt = Val(rsData.Item("total").ToString)
                        Loop
                    Else
                        firstDamt = 0
                    End If
                Catch exp As Exception
                    MessageBox.Show(exp.Message)
                Finally
                    If Not rsData Is Nothing Then rsData.Close()
                End Try

            End If

            ' Deposit and balance lines print for sales always, and for purchases only when the
            ' ChkMibulUse option is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                gfDamt = 0
                dMibul = 0
                '20090413 수정
                If GetOptionValue("ChkSeqInputPrice", "True") Then
                    ' The older layout has no sequence numbers, so only the customer-wide deposit
                    ' lookup applies.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        dpAmnt = NowInputPrice2(txtCcode.Text, gfDamt, dMibul)
                    Else
                        ' dRamnt comes from the lookup at seqMin and is later subtracted from the
                        ' previous balance; on every other path it stays at its default of 0.
                        dRamnt = NowInputPriceSeq(txtCcode.Text, seqMin, gfDamt, dMibul)
                        ' This reduces to seqMin < seqMax: checked sequences 3 and 5 use the range
                        ' lookup, while a single sequence, or no checked row (seqMin 99, seqMax
                        ' 0), uses the single-sequence lookup.
                        If Not (seqMin = seqMax) And seqMin < seqMax Then
                            dpAmnt = NowInputPriceSeqMulti(txtCcode.Text, seqMin, seqMax, gfDamt, dMibul)
                        Else
                            dpAmnt = NowInputPriceSeqNow(txtCcode.Text, seqMin, gfDamt, dMibul)
                        End If
                    End If
                Else
                    dpAmnt = NowInputPrice2(txtCcode.Text, gfDamt, dMibul)
                End If

                PrinterControl.PrinterPrint("------------------------------------------" + vbCrLf)
                PrinterControl.PrinterPrint("     입금액: " + Format(dpAmnt, "#,##0.###").PadLeft(26) + vbCrLf)

                ' Older layout: current balance is the subtotal plus the stored balance minus
                ' deposits, for example 3,000 + 10,000 - 5,000 = 8,000.
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    PrinterControl.PrinterPrint("전   미수액: " + Format((RoundArith(bBaln, g_iWonDecNum)), "#,##0.###").PadLeft(26) + vbCrLf)
                    dbAmnt = slAmnt + bBaln - dpAmnt
                Else
                    ' Sequence layout: the previous balance adds sales before seqMin and removes
                    ' dRamnt; with bBaln 10,000, firstDamt 2,000 and dRamnt 500 it prints 11,500,
                    ' and with slAmnt 3,000 and dpAmnt 5,000 the current balance is 9,500.
                    PrinterControl.PrinterPrint("전   미수액: " + Format((RoundArith(bBaln + firstDamt - dRamnt, g_iWonDecNum)), "#,##0.###").PadLeft(26) + vbCrLf)
                    dbAmnt = slAmnt + bBaln - dpAmnt + firstDamt - dRamnt
                End If

                ' RoundArith with g_iWonDecNum is applied only to the printed figure; dbAmnt
                ' itself is computed from unrounded values.
                PrinterControl.PrinterPrint("현   미수액: " + Format((RoundArith(dbAmnt, g_iWonDecNum)), "#,##0.###").PadLeft(26) + vbCrLf)

                ' The account number option defaults to an empty value, in which case only the
                ' label is printed.
                strAccount = GetOptionValue("AccountNum", "")
                PrinterControl.PrinterPrint("계좌   번호: " + strAccount + vbCrLf)
            End If
            ' The memo block, with its separator, prints only when the memo option is not empty.
            If PrintMemo_Opt <> "" Then
                PrinterControl.PrinterPrint("==========================================" + vbCrLf)
                PrinterControl.PrinterPrint(PrintMemo_Opt + vbCrLf)
            End If

            PrinterControl.PrinterPrint("==========================================" + vbCrLf)
            PrinterControl.PrinterPrint("" + vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterPrint("서명 : " + vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterPrint("" + vbCrLf)
            PrinterControl.PrinterPrint("==========================================" + vbCrLf)
            ' Extra line feeds come before the wait, so they are part of the job whose completion
            ' code is checked.
            PrinterControl.PrinterLineFeed(4)

            ' PrinterWaitComplete blocks until the job ends and returns a code that the branches
            ' below test.
            Dim RCval As Integer = PrinterControl.PrinterWaitComplete()
            ' For codes 999, 1017 and 1018 the branches below close the printer themselves, so
            ' bPrtOpen is cleared to keep Finally from closing it a second time.
            bPrtOpen = Not (RCval = 999 Or RCval = 1017 Or RCval = 1018)


            ' Code 999 closes the printer without a message.
            If RCval = 999 Then
                PrinterControl.PrinterClose()
                Exit Sub
            ElseIf RCval = 1017 Then
                PrinterControl.PrinterClose()

                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Exit Sub
            ElseIf RCval = 1018 Then
                ' Unlike the two codes above, this branch does not exit, but nothing follows it
                ' except Finally, which skips the close because bPrtOpen is already False.
                PrinterControl.PrinterClose()

                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If

        Catch exp As Exception
            ' Any exception, whether from the lookups, the conversions or the printer, ends in
            ' this single message, and the Finally block still runs.
            MessageBox.Show("STM-7100 출력 오류")
        Finally
            ' Checking IsClosed avoids a second Close on a reader that the lookups already closed.
            If Not rsData Is Nothing AndAlso Not rsData.IsClosed Then rsData.Close()
            ' Reached after exceptions and on normal completion, so the printer is closed whenever
            ' bPrtOpen is still True.
            If bPrtOpen Then PrinterControl.PrinterClose()
        End Try
    End Sub
End Class
