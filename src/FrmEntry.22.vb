' Prints a sale or purchase slip for the rows checked with "√" in DGTrade on a Bluebird mobile
' printer. The method first reads the own-company record (customer part 9) and the counterparty
' named in txtCcode. It then opens the printer and writes the party blocks, three lines per
' checked item, the normal and return totals, an optional tax breakdown and, for sales or when
' ChkMibulUse is set, the payment and balance lines. Which grid columns hold which value depends
' on m_sTblnm and g_DBver. cbWhere.SelectedIndex decides both the sign of the stored balance and
' whether supplier or recipient headings and payable or receivable labels are used. Most lines are
' switched by string options compared with "True", and the printer is released in the Finally
' block.
Imports System.Data.SqlServerCe
Imports TORLAREX.ModString

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every loop reads grid rows 0 to m_RowCount - 2, so the last of m_RowCount rows is never
    ''' printed or totalled. Item lines are built from fixed widths that add up to the 32-character
    ''' rule lines.
    ''' </summary>
    Private Sub Blue_Print1300_Big_DC()
        Dim i As Integer, k As Integer
        Dim mtNmisu As Double

        ' Total paid, as returned by whichever NowInputPrice helper is chosen further down. It is
        ' subtracted when the current balance is computed.
        Dim mtSum As Double

        ' Payments made before the first checked seq, from NowInputPriceSeq. It stays 0 outside
        ' the sale layout with g_DBver of "002" or later.
        Dim mtTotalSum2 As Double
        ' Sum of sale.total for this customer with seq below the first checked seq. Like
        ' mtTotalSum2, it stays 0 outside that layout.
        Dim mtTotalSum3 As Double

        Dim mtVatSum As Double
        Dim mtVatSum2 As Double

        Dim Prn As New Bluebird.BIP.Printer.Printer
        Dim sSql As String
        Dim nRes As Long

        Dim sSubul As String
        Dim sCvalue As String
        ' Value printed under the discount heading. It is forced to 0 when cbWhere.SelectedIndex
        ' is 0.
        Dim dSaleNonVat As Double
        Dim mySqlReader As SqlCeDataReader = Nothing

        sSql = ""

        Dim sCompnm2 As String
        Dim sCeonm2 As String
        Dim sAddr1_2 As String
        Dim sAddr2_2 As String
        Dim sTelno1_2 As String

        ' Stored balance of the counterparty. Its sign is chosen by cbWhere.
        Dim dNowMoney As Double
        Dim sUsernm As String
        Dim sCompnm As String
        Dim sCeonm As String
        Dim sAddr1 As String
        Dim sAddr2 As String
        Dim sTelno1 As String
        Dim dQty_T As Double
        Dim dDan_T As Double
        Dim dAmt_T As Double
        Dim sBarcd_T As String
        Dim sPcode_T As String
        Dim sAccountNo As String

        Dim sCompsn As String

        Dim strQuery As String

        ' dEmpty1 sums positive line amounts and dEmptyVat1 sums the rest (returns and zero
        ' amounts). dEmpty2/dEmpty3 and dEmptyVat2/dEmptyVat3 split supply amounts into tax-free
        ' and taxable, each by non-negative versus negative quantity.
        Dim dEmpty1 As Double
        Dim dEmpty2 As Double
        Dim dEmpty3 As Double

        Dim dEmptyVat1 As Double
        Dim dEmptyVat2 As Double
        Dim dEmptyVat3 As Double

        ' Net of all checked line amounts. It is printed as the subtotal and the total and is used
        ' in the current balance.
        Dim dTotalSum1 As Double

        ' nCheckCnt counts checked rows for the subtotal line and nPrintCnt counts printed items
        ' for blank-line spacing. nNumFrSeq and nNumToSeq hold the lowest and highest checked seq.
        Dim nCheckCnt As Integer
        Dim nPrintCnt As Integer
        Dim nNumFrSeq As Integer
        Dim nNumToSeq As Integer

        Dim strDanga_Print As String

        Dim strQut_Print As String

        ' Deposit and discount amounts for the payment block. Both are reset to 0 just before the
        ' helper call whose results are printed.
        Dim mtSalareIpgum As Double
        Dim mtSalareDcout As Double

        Dim sVatChk As String
        Dim sVatChk2 As String

        Dim sNowMisu As String = ""
        Dim byBuf(2) As Byte

        Try
            strQuery = ""
            strQuery = strQuery & "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            strQuery = strQuery & " FROM customer "
            strQuery = strQuery & " WHERE part= 9" '상호잇는 부분
            ' The own company is looked up by the office code in SelectGongOfficeCode_Opt when
            ' that is non-zero, and by g_nOcode otherwise.
            If SelectGongOfficeCode_Opt = 0 Then
                strQuery = strQuery & " AND code = '" & g_nOcode & "' "
            Else
                strQuery = strQuery & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' A Nothing reader is treated as no data: the message is shown and the method returns
            ' before the printer is opened.
            Call GetSqlReader(strQuery, mySqlReader) 'SqlCeDataReader 생성

            If Not mySqlReader Is Nothing Then '판매 주체인 공급자 정보 
                ' Only the first row is read, and its fields fill the own-company block.
                mySqlReader.Read()

                sUsernm = g_sUsernm
                sCompnm = mySqlReader.Item(0).ToString
                sCeonm = mySqlReader.Item(1).ToString
                sAddr1 = mySqlReader.Item(2).ToString
                sAddr2 = mySqlReader.Item(3).ToString
                sTelno1 = mySqlReader.Item(4).ToString
                sCompsn = mySqlReader.Item(5).ToString

                mySqlReader.Close()

            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub

            End If

            strQuery = ""
            strQuery = strQuery & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            strQuery = strQuery & " FROM customer "
            ' Single quotes in the typed customer code are doubled so the literal stays well
            ' formed. Part 9 rows are excluded so only a counterparty matches.
            strQuery = strQuery & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            strQuery = strQuery & " AND part <> 9 " '상호잇는 부분

            Call GetSqlReader(strQuery, mySqlReader) 'SqlCeDataReader 생성

            If Not mySqlReader Is Nothing Then '판매 상대방 고객 정보 
                mySqlReader.Read()

                sCompnm2 = mySqlReader.Item(0)
                sCeonm2 = mySqlReader.Item(1)
                sAddr1_2 = mySqlReader.Item(2)
                sAddr2_2 = mySqlReader.Item(3)
                sTelno1_2 = mySqlReader.Item(4)

                ' With index 1 the balance is curn_baln_buy minus curn_baln_sale, otherwise the
                ' reverse. For example, buy 50,000 and sale 80,000 give -30,000 or 30,000.
                If cbWhere.SelectedIndex = 1 Then
                    dNowMoney = mySqlReader.Item(5) - mySqlReader.Item(6)
                Else
                    dNowMoney = mySqlReader.Item(6) - mySqlReader.Item(5)
                End If


                mySqlReader.Close()

            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub

            End If
            ' nRes is the text attribute passed with most lines. Headings add 8 to it, while the
            ' total and signature labels pass 8 alone, so the bold option does not reach those
            ' two.
            If OPT_PrtBold = "True" Then
                nRes = 1
            Else
                nRes = 0
            End If
            '///////////////////프린터 설정 부분 BEGIN////////////////////////////
            If Prn.Open(0) = False Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            ' These settings are applied only after a successful Open; a failed Open shows a
            ' message and leaves the method.
            Prn.SetDensity(4)
            Prn.SetLineSpacing(24)

            Prn.RegisterFontType(2)
            If ChkAT970Prt_Title_Opt = "True" Then
                Prn.PrintText(m_sPrintTitle + vbCrLf, 58)
            End If
            Prn.PrintText(" " & vbCrLf, nRes)

            If ChkAT970Prt_Time_Opt = "True" Then
                Prn.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, nRes)
            End If

            ' The own-company block is headed as recipient with index 1 and as supplier otherwise.
            ' The counterparty block below takes the opposite heading, so the two blocks are never
            ' titled alike.
            If ChkAT970Prt_Give_Opt = "True" Then
                If cbWhere.SelectedIndex = 1 Then
                    Prn.PrintText("================================" & vbCrLf, nRes)
                    Prn.PrintText("   공급받는자   " & vbCrLf, 8 + nRes)
                    Prn.PrintText("================================" & vbCrLf, nRes)
                    Prn.PrintText("공급받는자: " & sCompnm & vbCrLf, nRes)
                Else
                    Prn.PrintText("================================" & vbCrLf, nRes)
                    Prn.PrintText("   공  급  자   " & vbCrLf, 8 + nRes)
                    Prn.PrintText("================================" & vbCrLf, nRes)
                    Prn.PrintText("공  급  자: " & sCompnm & vbCrLf, nRes)
                End If
                Prn.PrintText("사업자  NO: " & sCompsn & vbCrLf, nRes)
                Prn.PrintText("대  표  자: " & sCeonm & vbCrLf, nRes)
                Prn.PrintText("담  당  자: " & sUsernm & vbCrLf, nRes)
                Prn.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, nRes)

                Prn.PrintText("주      소: " & sAddr1 & sAddr2 & vbCrLf, nRes)
                Prn.PrintText("전화  번호: " & sTelno1 & vbCrLf, nRes)

            End If

            ' Counterparty block, filled from the second query. Unlike the own-company block, it
            ' has no business number, user or phone lines.
            If ChkAT970Prt_Recive_Opt = "True" Then
                If cbWhere.SelectedIndex = 1 Then
                    Prn.PrintText("================================" & vbCrLf, nRes)
                    Prn.PrintText("   공  급  자   " & vbCrLf, 8 + nRes)
                    Prn.PrintText("================================" & vbCrLf, nRes)
                    Prn.PrintText("공  급  자: " & sCompnm2 & vbCrLf, nRes)
                Else
                    Prn.PrintText("================================" & vbCrLf, nRes)
                    Prn.PrintText("   공급받는자   " & vbCrLf, 8 + nRes)
                    Prn.PrintText("================================" & vbCrLf, nRes)
                    Prn.PrintText("공급받는자: " & sCompnm2 & vbCrLf, nRes)
                End If
                Prn.PrintText("대  표  자: " & sCeonm2 & vbCrLf, nRes)
                Prn.PrintText("주      소: " & sAddr1_2 & sAddr2_2 & vbCrLf, nRes)
                Prn.PrintText("전화  번호: " & sTelno1_2 & vbCrLf, nRes)
            End If

            Prn.PrintText(" " & vbCrLf, nRes)
            '매출
            Prn.PrintText("================================" & vbCrLf, nRes)
            ' A m_sTblnm of "sale" selects sale wording here and in the totals; any other value
            ' prints purchase wording.
            If m_sTblnm = "sale" Then
                Prn.PrintText("    판    매    " & vbCrLf, 8 + nRes)
            Else
                Prn.PrintText("    구    매    " & vbCrLf, 8 + nRes)
            End If
            Prn.PrintText("================================" & vbCrLf, nRes)

            ' The three heading lines describe the three lines printed per item: name, quantity
            ' and price; spec and discount; barcode and amount.
            If ChkAT970Prt_Sale1_Opt = "True" Then
                Prn.PrintText(" 상품명/규격     수량      단가 " & vbCrLf, nRes)
            End If
            If ChkAT970Prt_Sale2_Opt = "True" Then
                Prn.PrintText(" 규격                      할인 " & vbCrLf, nRes)
            End If
            If ChkAT970Prt_Sale3_Opt = "True" Then
                Prn.PrintText(" 바코드                    금액 " & vbCrLf, nRes)
            End If

            Prn.PrintText("--------------------------------" & vbCrLf, nRes)

            dAmt_T = 0
            dTotalSum1 = 0
            dEmpty1 = 0
            dEmptyVat1 = 0
            dEmptyVat2 = 0
            dEmpty2 = 0
            dEmptyVat3 = 0
            dEmpty3 = 0
            mtVatSum = 0
            mtVatSum2 = 0

            ' Both options are strings. Only the exact text "False" selects the branches that
            ' print the unit price and the quantity.
            strDanga_Print = PrintDangaNot_Opt
            strQut_Print = PrintQutNot_Opt
            '20170401 전문봐야.. 행수 버그 방지해....
            nCheckCnt = 0

            ' Counts checked rows in either layout; the count is printed in the subtotal line.
            For i = 0 To m_RowCount - 2

                If (DGTrade.Item(i, 0)) = "√" Then
                    nCheckCnt = nCheckCnt + 1
                End If

            Next i

            nPrintCnt = 0
            For i = 0 To m_RowCount - 2

                If (DGTrade.Item(i, 0)) = "√" Then
                    ' For purchases or g_DBver below "002", name, spec, quantity, price, discount
                    ' and amount sit in columns 1, 2, 5, 6, 7 and 8, with the product code in 11,
                    ' supply amount in 13 and VAT in 14. The other branch shifts each column by
                    ' one because column 1 holds the seq. g_DBver is compared as text, so "002"
                    ' and "010" both count as at least "002".
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then

                        '<바코드 찍을 경우 작성>

                        If PrintBarcodeNot_Opt = "True" Then
                            ' With PrintBarcodeNot_Opt "True" the barcode part is blank, but the
                            ' amount line is still printed.
                            sBarcd_T = ""
                        Else

                            sBarcd_T = PcodeToBcode(DGTrade.Item(i, 11).ToString)

                        End If
                        ' The barcode text from PcodeToBcode is cut to 19 columns so that the
                        ' amount padded to 13 fills a 32-column line.
                        sCvalue = HLeft(sBarcd_T, 19, False)

                        '<바코드 입력시>
                        dQty_T = IIf(Trim(DGTrade.Item(i, 5).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(i, 5).ToString.Replace(",", ""))
                        ' The quantity above reads "0" as 1; for example, "0" gives 1 and "1,200"
                        ' gives 1200. Price, discount and amount lose their commas and are
                        ' converted to Double. A cell that is not a number raises an exception,
                        ' which the outer Catch shows, and the remaining lines are skipped.
                        dDan_T = Trim(DGTrade.Item(i, 6).ToString.Replace(",", "")) 'CURRENCY 통화(원화 형식)

                        dSaleNonVat = Trim(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                        dAmt_T = Trim(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                        ' With cbWhere index 0 the discount line prints 0, whatever the grid
                        ' holds.
                        If cbWhere.SelectedIndex = 0 Then
                            dSaleNonVat = 0
                        End If
                        '<찍어야 정상, 반품 구분>
                        If dAmt_T > 0 Then
                            ' Positive amounts count as normal and anything else as returns. For
                            ' example, amounts 10,000 and -3,000 give 10,000 and -3,000, and a
                            ' subtotal of 7,000.
                            dEmpty1 = dEmpty1 + dAmt_T
                        Else
                            dEmptyVat1 = dEmptyVat1 + dAmt_T
                        End If
                        dTotalSum1 = dTotalSum1 + dAmt_T

                        ' VAT is summed with Val, so an empty cell adds 0. The tax-free test below
                        ' compares the raw text, and only an empty cell or exactly "0" counts as
                        ' tax-free.
                        mtVatSum = mtVatSum + Val(DGTrade.Item(i, 14).ToString.Replace(",", ""))

                        sVatChk = DGTrade.Item(i, 14)
                        If sVatChk = "" Or sVatChk = "0" Then
                            If dQty_T >= 0 Then
                                dEmpty2 = dEmpty2 + Val(DGTrade.Item(i, 13).ToString.Replace(",", ""))
                            Else
                                dEmpty3 = dEmpty3 + Val(DGTrade.Item(i, 13).ToString.Replace(",", ""))
                            End If
                            ' The star marks tax-free items, and the option defaults to "True". In
                            ' this layout the star is added before HLeft, so it uses one of the
                            ' 17 columns. In the other layout it is added after truncation
                            ' and lengthens the line by one.
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                sSubul = "*" & DGTrade.Item(i, 1).ToString
                            Else
                                sSubul = DGTrade.Item(i, 1).ToString
                            End If

                            sSubul = HLeft(sSubul, 17, False)
                        Else

                            ' Taxable supply amounts go to dEmptyVat3 for negative quantities and
                            ' to dEmptyVat2 otherwise; the two are added together when printed.
                            If dQty_T >= 0 Then
                                dEmptyVat2 = dEmptyVat2 + Val(DGTrade.Item(i, 13).ToString.Replace(",", ""))
                            Else
                                dEmptyVat3 = dEmptyVat3 + Val(DGTrade.Item(i, 13).ToString.Replace(",", ""))
                            End If
                            sSubul = HLeft(DGTrade.Item(i, 1).ToString, 17, False)

                        End If

                        ' When PrintNormNot_Opt is False, the spec is cut to 19 columns, leaving
                        ' 13 for the discount.
                        If PrintNormNot_Opt = False Then
                            sPcode_T = HLeft(DGTrade.Item(i, 2), 19, False)
                        Else
                            sPcode_T = ""
                        End If

                        ' With strDanga_Print "False" the unit price is printed and all three item
                        ' lines print, whatever the Sale1 to Sale3 options hold. strQut_Print
                        ' "False" also puts the quantity on the first line.
                        If strDanga_Print = "False" Then

                            If strQut_Print = "False" Then

                                ' The name is cut to 17 columns, then quantity padded to 4
                                ' and price to 10, so these must fit the 32-character rule lines.
                                Prn.PrintText(sSubul + Format(dQty_T, "").PadLeft(4) + Format(dDan_T, "#,##0.###").PadLeft(10) + vbCrLf, nRes)


                                ' Spec (19) plus discount padded to 13, and then barcode (19) plus
                                ' amount padded to 13, each make 32 columns.
                                Prn.PrintText(sPcode_T + Format(dSaleNonVat, "#,##0.###").PadLeft(13) + vbCrLf, nRes)


                                Prn.PrintText(sCvalue + Format(dAmt_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)

                            Else

                                ' Without the quantity, the price is padded to 13, which gives 30
                                ' columns after a 17-column name.
                                Prn.PrintText(sSubul + Format(dDan_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                Prn.PrintText(sPcode_T + Format(dSaleNonVat, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                Prn.PrintText(sCvalue + Format(dAmt_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)

                            End If

                        Else
                            ' No unit price is printed here, and each line follows its Sale
                            ' option. strQut_Print "True" leaves the name alone on its line;
                            ' otherwise the quantity follows it, padded to 3.
                            If strQut_Print = "True" Then
                                If ChkAT970Prt_Sale1_Opt = "True" Then
                                    Prn.PrintText(sSubul + vbCrLf, nRes)
                                End If
                                If ChkAT970Prt_Sale2_Opt = "True" Then
                                    Prn.PrintText(sPcode_T + Format(dSaleNonVat, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                End If
                                If ChkAT970Prt_Sale3_Opt = "True" Then
                                    Prn.PrintText(sCvalue + Format(dAmt_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                End If

                            Else
                                If ChkAT970Prt_Sale1_Opt = "True" Then
                                    Prn.PrintText(sSubul + Format(dQty_T, "").PadLeft(3) + vbCrLf, nRes)
                                End If
                                If ChkAT970Prt_Sale2_Opt = "True" Then
                                    Prn.PrintText(sPcode_T + Format(dSaleNonVat, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                End If
                                If ChkAT970Prt_Sale3_Opt = "True" Then
                                    Prn.PrintText(sCvalue + Format(dAmt_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                End If

                            End If
                        End If

                        ' Optional rule line after each item.
                        If PrintDivLine_Opt = "True" Then
                            Prn.PrintText("--------------------------------" & vbCrLf, nRes)
                        End If

                        ' With m_bPrintSpaceLine a blank line follows every tenth printed item,
                        ' for example after items 10 and 20.
                        nPrintCnt = nPrintCnt + 1
                        If m_bPrintSpaceLine Then
                            If (nPrintCnt Mod 10) = 0 Then
                                Prn.PrintText(vbCrLf, nRes)
                            End If
                        End If

                    Else

                        '<바코드 찍을 경우 작성>

                        If PrintBarcodeNot_Opt = "True" Then
                            sBarcd_T = ""
                        Else

                            ' In this layout the product code for the barcode comes from column
                            ' 12.
                            sBarcd_T = PcodeToBcode(DGTrade.Item(i, 12).ToString)

                        End If
                        sCvalue = HLeft(sBarcd_T, 19, False)

                        '<바코드 입력시>
                        dQty_T = IIf(Trim(DGTrade.Item(i, 6).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(i, 6).ToString.Replace(",", ""))
                        dDan_T = Trim(DGTrade.Item(i, 7).ToString.Replace(",", "")) 'CURRENCY 통화(원화 형식)

                        dSaleNonVat = Trim(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                        dAmt_T = Trim(DGTrade.Item(i, 9).ToString.Replace(",", ""))
                        If cbWhere.SelectedIndex = 0 Then
                            dSaleNonVat = 0
                        End If
                        '<찍어야 정상, 반품 구분>
                        If dAmt_T > 0 Then
                            dEmpty1 = dEmpty1 + dAmt_T
                        Else
                            dEmptyVat1 = dEmptyVat1 + dAmt_T
                        End If
                        dTotalSum1 = dTotalSum1 + dAmt_T

                        ' VAT from column 15 goes to mtVatSum2, kept apart from mtVatSum; the two
                        ' are added in the tax lines.
                        mtVatSum2 = mtVatSum2 + Val(DGTrade.Item(i, 15).ToString.Replace(",", ""))

                        sVatChk2 = DGTrade.Item(i, 15)
                        If sVatChk2 = "" Or sVatChk2 = "0" Then
                            If dQty_T >= 0 Then
                                dEmpty2 = dEmpty2 + Val(DGTrade.Item(i, 14).ToString.Replace(",", ""))
                            Else
                                dEmpty3 = dEmpty3 + Val(DGTrade.Item(i, 14).ToString.Replace(",", ""))
                            End If
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                ' Here the star is added after HLeft, so a tax-free name can take
                                ' 18 columns.
                                sSubul = "*" & HLeft(DGTrade.Item(i, 2).ToString, 17, False)
                            Else
                                sSubul = HLeft(DGTrade.Item(i, 2).ToString, 17, False)
                            End If
                        Else

                            If dQty_T >= 0 Then
                                dEmptyVat2 = dEmptyVat2 + Val(DGTrade.Item(i, 14).ToString.Replace(",", ""))
                            Else
                                dEmptyVat3 = dEmptyVat3 + Val(DGTrade.Item(i, 14).ToString.Replace(",", ""))
                            End If
                            sSubul = HLeft(DGTrade.Item(i, 2).ToString, 17, False)

                        End If

                        If PrintNormNot_Opt = False Then
                            sPcode_T = HLeft(DGTrade.Item(i, 3), 19, False)
                        Else
                            sPcode_T = ""
                        End If

                        If strDanga_Print = "False" Then

                            If strQut_Print = "False" Then

                                Prn.PrintText(sSubul + Format(dQty_T, "").PadLeft(4) + Format(dDan_T, "#,##0.###").PadLeft(10) + vbCrLf, nRes)


                                Prn.PrintText(sPcode_T + Format(dSaleNonVat, "#,##0.###").PadLeft(13) + vbCrLf, nRes)


                                Prn.PrintText(sCvalue + Format(dAmt_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)

                            Else

                                ' The price is padded to 14 here, one more than in the other
                                ' layout, so a starred 18-column name reaches 32 columns.
                                Prn.PrintText(sSubul + Format(dDan_T, "#,##0.###").PadLeft(14) + vbCrLf, nRes)
                                Prn.PrintText(sPcode_T + Format(dSaleNonVat, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                Prn.PrintText(sCvalue + Format(dAmt_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)

                            End If

                        Else
                            If strQut_Print = "True" Then
                                If ChkAT970Prt_Sale1_Opt = "True" Then
                                    Prn.PrintText(sSubul + vbCrLf, nRes)
                                End If
                                If ChkAT970Prt_Sale2_Opt = "True" Then
                                    Prn.PrintText(sPcode_T + Format(dSaleNonVat, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                End If
                                If ChkAT970Prt_Sale3_Opt = "True" Then
                                    Prn.PrintText(sCvalue + Format(dAmt_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                End If

                            Else
                                If ChkAT970Prt_Sale1_Opt = "True" Then
                                    Prn.PrintText(sSubul + Format(dQty_T, "").PadLeft(3) + vbCrLf, nRes)
                                End If
                                If ChkAT970Prt_Sale2_Opt = "True" Then
                                    Prn.PrintText(sPcode_T + Format(dSaleNonVat, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                End If
                                If ChkAT970Prt_Sale3_Opt = "True" Then
                                    Prn.PrintText(sCvalue + Format(dAmt_T, "#,##0.###").PadLeft(13) + vbCrLf, nRes)
                                End If

                            End If
                        End If

                        If PrintDivLine_Opt = "True" Then
                            Prn.PrintText("--------------------------------" & vbCrLf, nRes)
                        End If

                        nPrintCnt = nPrintCnt + 1
                        If m_bPrintSpaceLine Then
                            If (nPrintCnt Mod 10) = 0 Then
                                Prn.PrintText(vbCrLf, nRes)
                            End If
                        End If

                    End If
                End If

            Next i

            ' All totals below cover only the checked rows.
            Prn.PrintText("--------------------------------" & vbCrLf, nRes)

            ' For example, 3 checked rows totalling 7,000 print the count padded to 2 and 7,000
            ' right-aligned in 12 columns.
            Prn.PrintText("소계(품목수량:" & nCheckCnt.ToString.PadLeft(2) & "건):" & Format(dTotalSum1, "#,##0.###").PadLeft(12) + vbCrLf, nRes)
            Prn.PrintText("================================" & vbCrLf, nRes)

            ' Normal and return amounts, in sale or purchase wording. The return figure is zero or
            ' negative.
            If ChkAT970Prt_BuyT1_Opt = "True" Then
                If m_sTblnm = "sale" Then
                    Prn.PrintText("정상매출액: " + Format(dEmpty1, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                Else
                    Prn.PrintText("정상매입액: " + Format(dEmpty1, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                End If
            End If
            If ChkAT970Prt_BuyT2_Opt = "True" Then
                If m_sTblnm = "sale" Then
                    Prn.PrintText("반품매출액: " + Format(dEmptyVat1, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                Else
                    Prn.PrintText("반품매입액: " + Format(dEmptyVat1, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                End If
            End If

            Prn.PrintText("--------------------------------" & vbCrLf, nRes)

            ' With ChkHideAmt "True" (default "False") the tax breakdown prints: taxable supply is
            ' dEmptyVat2 + dEmptyVat3, VAT is mtVatSum + mtVatSum2 and tax-free supply is dEmpty2
            ' + dEmpty3. Negative quantities therefore reduce each figure.
            If GetOptionValue("ChkHideAmt", "False") = "True" Then
                Prn.PrintText("과세  공급가액: " + Format(dEmptyVat2 + dEmptyVat3, "#,##0.###").PadLeft(16) + vbCrLf, nRes)
                Prn.PrintText("부    가    세: " + Format(mtVatSum + mtVatSum2, "#,##0.###").PadLeft(16) + vbCrLf, nRes)
                Prn.PrintText("면세  공급가액: " + Format(dEmpty2 + dEmpty3, "#,##0.###").PadLeft(16) + vbCrLf, nRes)
            End If

            If ChkAT970Prt_Total_Opt = "True" Then

                ' The total line passes attribute 8 without nRes and pads the amount to 10.
                Prn.PrintText("합계: " + Format(dTotalSum1, "#,##0.###").PadLeft(10) + vbCrLf, 8)

            End If

            Prn.PrintText(" " & vbCrLf, nRes)


            '미수,입금 관련...
            '------------------------------------------------

            If m_sTblnm = "sale" And g_DBver >= "002" Then

                ' After this loop nNumFrSeq holds the smallest checked seq. With no checked rows
                ' it is set to 99 and nNumToSeq stays 0. For example, checked seqs 3 and 5 give
                ' 3 to 5.
                nNumFrSeq = Integer.MaxValue
                nNumToSeq = 0
                For i = 0 To m_RowCount - 2

                    If (DGTrade.Item(i, 0)) = "√" Then
                        ' Seq cells are read with Val, so a non-numeric cell counts as 0.
                        If nNumFrSeq > Val(DGTrade.Item(i, 1)) Then
                            nNumFrSeq = Val(DGTrade.Item(i, 1))
                        End If
                        If nNumToSeq < Val(DGTrade.Item(i, 1)) Then
                            nNumToSeq = Val(DGTrade.Item(i, 1))
                        End If
                    End If

                Next i
                If nNumFrSeq = Integer.MaxValue Then
                    nNumFrSeq = 99
                End If

                '==========================================================================================
                '고객의 전체 매출금액 
                Try
                    ' Sums earlier sales for this customer, meaning seqs below the first checked
                    ' one. With no checked row nNumFrSeq is 99, so every seq below 99 counts.
                    strQuery = ""
                    strQuery = strQuery & "SELECT sum(total) as total "
                    strQuery = strQuery & " FROM sale "
                    strQuery = strQuery & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    strQuery = strQuery & " AND seq < " & nNumFrSeq

                    Call GetSqlReader(strQuery, mySqlReader) 'SqlCeDataReader 생성

                    If Not mySqlReader Is Nothing Then
                        Do While mySqlReader.Read()
                            ' SUM yields one row. Val turns a null total into 0, and the column is
                            ' read by its alias.
                            mtTotalSum3 = Val((mySqlReader.Item("total")).ToString)

                        Loop
                    Else
                        mtTotalSum3 = 0

                    End If

                Catch ex As Exception
                    ' A failure here only shows the message. Printing continues with mtTotalSum3
                    ' at whatever value it holds, 0 if it was never set.
                    MessageBox.Show(ex.Message)
                Finally
                    mySqlReader.Close()
                End Try

            End If
            '------------------------------------------------

            mtSalareIpgum = 0
            mtSalareDcout = 0

            ' ChkSeqInputPrice (default "True") is used directly as the condition, so its text is
            ' converted to Boolean.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                ' Purchases and older databases use the customer-wide helper. Sales with g_DBver
                ' "002" or later use the seq-based ones.
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    mtSum = NowInputPrice2(txtCcode.Text, mtSalareIpgum, mtSalareDcout)
                Else
                    ' Payments before the first checked seq are stored in mtTotalSum2, which
                    ' offsets mtTotalSum3 in the previous balance.
                    mtTotalSum2 = NowInputPriceSeq(txtCcode.Text, nNumFrSeq, mtSalareIpgum, mtSalareDcout)

                    ' The two tests reduce to nNumFrSeq < nNumToSeq. Checked seqs 3 and 5 use the
                    ' range helper; a single seq 4, or the no-row case (99 and 0), uses
                    ' NowInputPriceSeqNow.
                    If nNumFrSeq <> nNumToSeq And nNumFrSeq < nNumToSeq Then
                        mtSum = NowInputPriceSeqMulti(txtCcode.Text, nNumFrSeq, nNumToSeq, mtSalareIpgum, mtSalareDcout)
                    Else
                        mtSum = NowInputPriceSeqNow(txtCcode.Text, nNumFrSeq, mtSalareIpgum, mtSalareDcout)
                    End If
                End If
            Else
                mtSum = NowInputPrice2(txtCcode.Text, mtSalareIpgum, mtSalareDcout)

            End If

            '입금[불러오기, 주석]

            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                ' The payment and balance block prints for sales, or for purchases when
                ' ChkMibulUse is "True".
                Prn.PrintText("--------------------------------" & vbCrLf, nRes)


                ' Deposit and discount are printed as they stand after the helper call above;
                ' mtSum is printed as the total paid.
                If ChkAT970Prt_Remo_Opt = "True" Then
                    Prn.PrintText("    입금액: " + Format(mtSalareIpgum, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                    Prn.PrintText("    할인액: " + Format(mtSalareDcout, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                    Prn.PrintText("  총입금액: " + Format(mtSum, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                End If

                If ChkAT970Prt_Omisu_Opt = "True" Then
                    ' For purchases or older databases the previous balance is the stored balance
                    ' alone, labelled payable or receivable by cbWhere. For sales on newer
                    ' databases it is dNowMoney + mtTotalSum3 - mtTotalSum2 with the receivable
                    ' label; for example, 100,000 + 30,000 - 10,000 = 120,000.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        If cbWhere.SelectedIndex = 1 Then
                            Prn.PrintText("전  미불액: " + Format(dNowMoney, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                        Else
                            Prn.PrintText("전  미수액: " + Format(dNowMoney, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                        End If
                    Else
                        Prn.PrintText("전  미수액: " + Format(dNowMoney + mtTotalSum3 - mtTotalSum2, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                    End If
                End If

                '현미수금
                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Current balance is this slip plus the stored balance minus payments; for
                        ' example, 50,000 + 20,000 - 30,000 = 40,000. The sale branch also adds
                        ' mtTotalSum3 - mtTotalSum2.
                        mtNmisu = dTotalSum1 + dNowMoney - mtSum
                    Else
                        mtNmisu = dTotalSum1 + dNowMoney - mtSum + mtTotalSum3 - mtTotalSum2
                    End If
                    If cbWhere.SelectedIndex = 1 Then
                        Prn.PrintText("현  미불액: " + Format(mtNmisu, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                    Else
                        Prn.PrintText("현  미수액: " + Format(mtNmisu, "#,##0.###").PadLeft(20) + vbCrLf, nRes)
                    End If

                End If

                If ChkAT970Prt_Bank_Opt = "True" Then ''<////////계좌번호/////////
                    ' The account number comes from the AccountNum option and is blank if that
                    ' option is unset.
                    sAccountNo = GetOptionValue("AccountNum", "")
                    Prn.PrintText("계좌  번호: " + sAccountNo + vbCrLf, nRes) ''<////////계좌번호/////////
                End If


            End If


            '메모부분 사이즈 조절
            If ChkAT970Prt_Memo_Opt = "True" Then
                ' The memo text from PrintMemo_Opt is printed as it stands after a rule line.
                Prn.PrintText("================================" & vbCrLf, nRes)
                Prn.PrintText(PrintMemo_Opt & vbCrLf, nRes)
            End If

            ' Signature block between two rule lines; the label uses attribute 8 without nRes.
            If ChkAT970Prt_Sign_Opt = "True" Then
                Prn.PrintText("================================" & vbCrLf, nRes)
                Prn.PrintText(vbCrLf, nRes)
                Prn.PrintText("서명 : " & vbCrLf, 8)
                Prn.PrintText(vbCrLf, nRes)
                Prn.PrintText("================================" & vbCrLf, nRes)
            End If


            ' The loop runs Val(OPT_PrtBlank) + 1 times. For example, "3" feeds 4 blank lines and
            ' an empty option feeds 1.
            For k = 0 To Val(OPT_PrtBlank)
                Prn.PrintText(vbCrLf, 0)
            Next k

        Catch ex As Exception
            ' Any exception in the body shows its message, and the remaining lines are skipped.
            MessageBox.Show(ex.Message)
        Finally

            ' CarriageControl 객체는 Prn.WaitUntilPrintBegin 에서 객체를 사용하지 않는다.
            ' 따라서, 바로 close 를 해주어도 된다.

            Prn.WaitUntilPrintEnd()
            ' The wait and Close sit in Finally, so they run whether the body completed, returned
            ' early or threw.
            Prn.Close()

        End Try
    End Sub

End Class
