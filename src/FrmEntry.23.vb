' Prints a receipt on a mobile printer for the checked rows of the DGTrade grid. It first reads
' the issuing office and the counterparty from the customer table, then opens the printer and
' prints header blocks chosen by option flags. It then walks the grid twice: once to count checked
' rows, and once to print each checked row while adding amounts into buckets by sign and tax
' state. For sale records with DB version "002" or later, it also reads earlier sales and
' sequence-based payments to derive the previous and current outstanding balances.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits Form

    ''' <summary>
    ''' Takes no parameters and reads only form state: txtCcode (counterparty code), cbWhere (index
    ''' 1 swaps the supplier and receiver roles and the balance sign), m_sTblnm, m_RowCount, DGTrade
    ''' and the option globals.
    ''' </summary>
    Private Sub Blue_Print1300_Big2()
        ' dRes is the carried balance taken from the counterparty row. nDanwi counts checked rows,
        ' not quantities. nMinSeq and nMaxSeq are the sequence range of the printed rows in the
        ' newer sale layout.
        Dim dRes As Double, dCashSum As Double, nDanwi As Integer
        Dim nSaledTot As Integer, nMinSeq As Integer, nMaxSeq As Integer
        ' nPrev is the sum of earlier sale totals below nMinSeq. dSeqInput is the payment figure
        ' returned up to nMinSeq. nTmp is the total payment printed and subtracted from the
        ' balance.
        Dim nTmp As Double, nPrev As Double, dSeqInput As Double

        '매입
        Dim nSumIpaoVay As Double, nSumIpaoComm As Double, nSumIpaoComm2 As Double
        Dim nSumBanpumComm As Double

        '매출
        Dim nSumMaechul As Double, nSumBanpumDc As Double
        ' nSumMaechul is the signed sum of line amounts. nSumMaechulVal holds only the positive
        ' amounts and nSumBanpumDc the rest, so for 10,000 and -2,000 they are 10,000, -2,000 and
        ' 8,000.
        Dim nSumJungsangMe As Double, nSumTotalMe As Double
        Dim nSumMaechulVal As Double

        Dim Supply_Name As String, Standard As String
        Dim Buffers() As Byte
        ' The printer object is created before the Try so that the outer Finally can always wait
        ' on it and close it.
        Dim Printer As New Bluebird.BIP.Printer.Printer
        Dim buf As String
        Dim BoldFlag As Long
        Dim i As Integer
        Dim A1_1 As Double, A1_2 As Double, A1_3 As Double, A1_4 As String, A1_Danwi As Double
        Dim sBarcode As String
        Dim nCash As Double '입금액
        Dim sTax As String, sTax2 As String
        Dim rdr As SqlCeDataReader = Nothing
        buf = ""
        Dim tmpCName As String, tmpCCeo As String, tmpCAddr1 As String, tmpCAddr2 As String
        Dim tmpCTel1 As String, tmpCUserNm As String, tmpUserNm As String
        Dim tmpSName As String, tmpSCEOName As String, tmpSAddr1 As String, tmpSAddr2 As String
        Dim tmpSTel1 As String
        Dim tmpQuery As String
        Dim tmpSCompsn As String
        Dim nPrinCnt As Integer
        Dim i4 As Double, i5 As String
        Dim sDangaNot As String, sQutNot As String
        ReDim Buffers(2)

        Try
            '-공급자 정보-
            tmpQuery = ""
            ' Customer rows with part 9 are the issuing offices. The code comes from
            ' SelectGongOfficeCode_Opt, or from g_nOcode when that option is 0.
            tmpQuery = tmpQuery & "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            tmpQuery = tmpQuery & " FROM customer "
            tmpQuery = tmpQuery & " WHERE part= 9"

            If SelectGongOfficeCode_Opt = 0 Then
                tmpQuery = tmpQuery & " AND code = '" & g_nOcode & "' "
            Else
                tmpQuery = tmpQuery & " AND code = '" & SelectGongOfficeCode_Opt & "' "
            End If
            Call GetSqlReader(tmpQuery, rdr)
            ' A Nothing reader shows a message and returns. Return still runs the outer Finally,
            ' which closes the printer even though it was not yet opened.
            If Not rdr Is Nothing Then
                ' The result of Read is not checked, so an empty result set makes the Item reads
                ' below throw, and the outer Catch shows that as a message.
                rdr.Read()

                tmpUserNm = g_sUsernm
                tmpSName = rdr.Item(0)
                tmpSCEOName = rdr.Item(1)
                tmpSAddr1 = rdr.Item(2)
                tmpSAddr2 = rdr.Item(3)
                tmpSTel1 = rdr.Item(4)
                tmpSCompsn = rdr.Item(5)
                rdr.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Return
            End If


            ' When the office registration number equals this literal, the rows use the fixed
            ' two-line layout under the first tmpCUserNm case. Any other number uses the
            ' option-driven layout.
            Select Case tmpSCompsn
                Case "000-00-00000"
                    tmpCUserNm = "가온"
                Case Else
                    tmpCUserNm = ""
            End Select
            '-공급받는자 정보-
            tmpQuery = ""
            tmpQuery = tmpQuery & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            tmpQuery = tmpQuery & " FROM customer "
            ' Single quotes in the code are doubled so the value stays one SQL literal. The part
            ' <> 9 filter keeps office rows out of the counterparty lookup.
            tmpQuery = tmpQuery & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            tmpQuery = tmpQuery & " AND part <> 9 "
            Call GetSqlReader(tmpQuery, rdr)
            If Not rdr Is Nothing Then
                rdr.Read()

                tmpCName = rdr.Item(0)
                tmpCCeo = rdr.Item(1)
                tmpCAddr1 = rdr.Item(2)
                tmpCAddr2 = rdr.Item(3)
                tmpCTel1 = rdr.Item(4)
                ' With index 1 the balance is purchases minus sales, otherwise sales minus
                ' purchases. For example, curn_baln_buy 50,000 and curn_baln_sale 20,000 give
                ' 30,000 with index 1 and -30,000 otherwise.
                If cbWhere.SelectedIndex = 1 Then
                    dRes = rdr.Item(5) - rdr.Item(6) ' 미수금
                Else
                    dRes = rdr.Item(6) - rdr.Item(5) ' 미수금
                End If

                rdr.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Return
            End If

            ' BoldFlag is 1 or 0 and is passed as the text attribute on almost every line, so one
            ' option switches bold for the whole receipt.
            If OPT_PrtBold = "True" Then
                BoldFlag = 1
            Else
                BoldFlag = 0
            End If


            ' A failed Open(0) leaves through Exit Sub, but the outer Finally still calls
            ' WaitUntilPrintEnd and Close on the printer.
            If Not Printer.Open(0) Then  'blue
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            ' Density, line spacing and font type are set once, before any text is sent, so every
            ' printed line uses them.
            Printer.SetDensity(4)
            Printer.SetLineSpacing(24)
            Printer.RegisterFontType(2)

            ' 타이틀 출력 : 굵게 배수 출력
            If ChkAT970Prt_Title_Opt = "True" Then
                ' The title uses its own fixed attribute combination without BoldFlag, so the bold
                ' option does not change it.
                Printer.PrintText(m_sPrintTitle & vbCrLf, &H28 Or &H10 Or &H2)
            End If

            ' 일반 출력
            If ChkAT970Prt_Time_Opt = "True" Then
                Printer.PrintText(" " & vbCrLf, BoldFlag)
                Printer.PrintText("발행  일시: " & Format$(Now, "yyyy-MM-dd HH:mm") & vbCrLf, BoldFlag)
            End If
            If ChkAT970Prt_Give_Opt = "True" Then  '공급자 정보(사업자,대표자,담당자,주소,전화번호)
                ' When cbWhere index is 1, the office block is labelled as the receiver here, and
                ' the counterparty block below is labelled as the supplier.
                If cbWhere.SelectedIndex = 1 Then
                    Printer.PrintText("================================" & vbCrLf, BoldFlag)
                    ' Adding &H8 to BoldFlag acts like Or, because BoldFlag is only 0 or 1. Bold
                    ' plus emphasis gives 9, and emphasis alone gives 8.
                    Printer.PrintText("   공급받는자   " & vbCrLf, &H8 + BoldFlag)       ' 제목 강조
                    Printer.PrintText("================================" & vbCrLf, BoldFlag)
                    Printer.PrintText("공급받는자: " & tmpSName & vbCrLf, BoldFlag)
                Else
                    Printer.PrintText("================================" & vbCrLf, BoldFlag)
                    Printer.PrintText("   공  급  자   " & vbCrLf, &H8 + BoldFlag)       ' 제목 강조
                    Printer.PrintText("================================" & vbCrLf, BoldFlag)
                    Printer.PrintText("공  급  자: " & tmpSName & vbCrLf, BoldFlag)
                End If
                Printer.PrintText("사업자  NO: " & tmpSCompsn & vbCrLf, BoldFlag)
                Printer.PrintText("대  표  자: " & tmpSCEOName & vbCrLf, BoldFlag)
                Printer.PrintText("담  당  자: " & tmpUserNm & vbCrLf, BoldFlag)
                Printer.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, BoldFlag)
                Printer.PrintText("주      소: " & tmpSAddr1 & tmpSAddr2 & vbCrLf, BoldFlag)
                Printer.PrintText("전화  번호: " & tmpSTel1 & vbCrLf, BoldFlag)
            End If


            If ChkAT970Prt_Recive_Opt = "True" Then '공급받는 자 정보 (사업자,대표자,주소,전화번호)
                If cbWhere.SelectedIndex = 1 Then
                    Printer.PrintText("================================" & vbCrLf, BoldFlag)    ' 구분선
                    Printer.PrintText("   공  급  자   " & vbCrLf, &H8 + BoldFlag)       ' 제목 강조
                    Printer.PrintText("================================" & vbCrLf, BoldFlag)    ' 구분선
                    Printer.PrintText("공  급  자: " & tmpCName & vbCrLf, BoldFlag)
                Else
                    Printer.PrintText("================================" & vbCrLf, BoldFlag)    ' 구분선
                    Printer.PrintText("   공급받는자   " & vbCrLf, &H8 + BoldFlag)       ' 제목 강조
                    Printer.PrintText("================================" & vbCrLf, BoldFlag)    ' 구분선
                    Printer.PrintText("공급받는자: " & tmpCName & vbCrLf, BoldFlag)
                End If
                Printer.PrintText("대  표  자: " & tmpCCeo & vbCrLf, BoldFlag)
                Printer.PrintText("주      소: " & tmpCAddr1 & tmpCAddr2 & vbCrLf, BoldFlag)
                Printer.PrintText("전화  번호: " & tmpCTel1 & vbCrLf, BoldFlag)
            End If

            Printer.PrintText(" " & vbCrLf, BoldFlag)

            Printer.PrintText("================================" & vbCrLf, BoldFlag)
            ' The section heading depends only on whether m_sTblnm is "sale". Every other table
            ' name prints the purchase heading.
            If m_sTblnm = "sale" Then
                Printer.PrintText("    판    매    " & vbCrLf, &H8 + BoldFlag)       ' 제목 강조
            Else
                Printer.PrintText("    구    매    " & vbCrLf, &H8 + BoldFlag)       ' 제목 강조
            End If
            Printer.PrintText("================================" & vbCrLf, BoldFlag)    ' 구분선

            ' 타이틀 출력
            Select Case tmpCUserNm
                ' The column headings printed here must match the per-row line shapes printed in
                ' the loop below for the same tmpCUserNm case and Sale1/Sale2 options.
                Case "가온"
                    Printer.PrintText("상품명" & vbCrLf, BoldFlag)
                    Printer.PrintText("규격    수량     단가       금액" & vbCrLf, BoldFlag)
                Case Else
                    If ChkAT970Prt_Sale1_Opt = "True" Then
                        Printer.PrintText(" 상품명/규격     수량      단가 " & vbCrLf, BoldFlag)
                    End If

                    If ChkAT970Prt_Sale2_Opt = "True" Then
                        Printer.PrintText(" 바코드                    금액 " & vbCrLf, BoldFlag)
                    End If
            End Select

            Printer.PrintText("--------------------------------" & vbCrLf, BoldFlag)

            A1_3 = 0
            nSumMaechul = 0
            nSumMaechulVal = 0
            nSumBanpumDc = 0
            nSumTotalMe = 0
            nSumJungsangMe = 0
            nSumIpaoVay = 0
            nSumBanpumComm = 0
            nSumIpaoComm = 0
            nSumIpaoComm2 = 0
            nSaledTot = 0
            ' Both flags are read once as strings and later compared to "True" or "False". A value
            ' that is neither falls into the Else branches of the row layout.
            sDangaNot = PrintDangaNot_Opt
            sQutNot = PrintQutNot_Opt

            '입력건에 대한 품목수
            nDanwi = 0
            ' Only rows 0 to m_RowCount - 2 are read, here and in the later loops, so the last row
            ' counted by m_RowCount is never printed. Three checked rows print as "소계(품목수량: 3개)".
            For i = 0 To m_RowCount - 2
                With DGTrade
                    ' "√" in column 0 marks a row for printing. The print loop and the sequence
                    ' scan use the same test, so the counts and totals cover the same rows.
                    If .Item(i, 0) = "√" Then
                        nDanwi = nDanwi + 1
                    End If
                End With

            Next

            nPrinCnt = 0
            For i = 0 To m_RowCount - 2
                With DGTrade
                    If .Item(i, 0) = "√" Then
                        '품명+스펙 바코드, Sale일 경우, 거래내역
                        If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                            If PrintBarcodeNot_Opt = "True" Then
                                A1_4 = ""
                            Else
                                A1_4 = PcodeToBcode(.Item(i, 11).ToString)
                            End If
                            ' The barcode is cut to 19 by HLeft, so that with a 13-wide amount the
                            ' second line fills 32 columns.
                            sBarcode = ModString.HLeft(A1_4, 19, False)

                            ' Commas are stripped before the implicit conversion to Double. A
                            ' quantity of "0" is counted as 1, so "1,200" gives 1200 and "0" gives
                            ' 1. A negative quantity marks a return row for the supply-amount
                            ' buckets.
                            A1_Danwi = IIf(Trim(.Item(i, 5).ToString.Replace(",", "")) = "0", "1", .Item(i, 5).ToString.Replace(",", ""))
                            ' Column 6 is the unit price and column 8 the line amount. A zero
                            ' amount goes to the return bucket, which adds nothing.
                            A1_2 = Trim(.Item(i, 6).ToString.Replace(",", "")) ' 공급가액으로 출력
                            A1_1 = Trim(.Item(i, 7).ToString.Replace(",", ""))
                            A1_3 = Trim(.Item(i, 8).ToString.Replace(",", ""))

                            If A1_3 > 0 Then
                                nSumMaechulVal = nSumMaechulVal + A1_3
                            Else
                                nSumBanpumDc = nSumBanpumDc + A1_3
                            End If

                            nSumMaechul = nSumMaechul + A1_3
                            ' Val of a blank VAT cell is 0, so rows without tax add nothing to
                            ' nSumIpaoComm.
                            nSumIpaoComm = nSumIpaoComm + Val(.Item(i, 14).ToString.Replace(",", ""))

                            ' nSaledTot is an Integer, so each addition of a fractional quantity
                            ' is rounded when it is stored back.
                            nSaledTot = nSaledTot + A1_Danwi

                            ' An empty or "0" tax cell marks the row tax-free. Its supply amount
                            ' from column 13 goes to the tax-free buckets, and when ChkStarOpt is
                            ' "True" (the default) the name gets a leading "*".
                            sTax = .Item(i, 14)
                            If sTax = "" Or sTax = "0" Then
                                If A1_Danwi >= 0 Then
                                    nSumJungsangMe = nSumJungsangMe + Val(.Item(i, 13).ToString.Replace(",", ""))
                                Else
                                    nSumBanpumComm = nSumBanpumComm + Val(.Item(i, 13).ToString.Replace(",", ""))
                                End If

                                If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                    Supply_Name = "*" & .Item(i, 1)
                                Else
                                    Supply_Name = .Item(i, 1)
                                End If
                            Else
                                If A1_Danwi >= 0 Then
                                    nSumTotalMe = nSumTotalMe + Val(.Item(i, 13).ToString.Replace(",", ""))
                                Else
                                    nSumIpaoVay = nSumIpaoVay + Val(.Item(i, 13).ToString.Replace(",", ""))
                                End If
                                Supply_Name = .Item(i, 1)
                            End If

                            ' PrintNormNot_Opt is compared with the Boolean True, unlike the other
                            ' options, which are compared with the string "True".
                            If PrintNormNot_Opt = True Then
                                Standard = ""
                            Else
                                Standard = .Item(i, 2)
                            End If


                            Select Case tmpCUserNm
                                Case "가온"
                                    ' Fixed layout: the name gets its own line of 32. The second
                                    ' line is spec 7, space, quantity 4, space, price 8, space,
                                    ' amount 10, which is exactly 32 columns.
                                    Supply_Name = ModString.HLeft(Supply_Name, 32, False)
                                    Standard = ModString.HLeft(Standard, 7, False)
                                    Printer.PrintText(Supply_Name + vbCrLf, BoldFlag)
                                    Printer.PrintText(Standard + " " + Format$(A1_Danwi, "").PadLeft(4) + " " + Format$(A1_2, "#,##0.###").PadLeft(8) + " " + Format$(A1_3, "#,##0.###").PadLeft(10) + vbCrLf, BoldFlag)
                                Case Else
                                    If Not Standard = "" Then
                                        Supply_Name = Supply_Name & "/" & Standard
                                    End If
                                    ' Name and spec are joined with "/" and cut to 17. Quantity 4
                                    ' plus price 11 then fills the rest of a 32-column line.
                                    Supply_Name = ModString.HLeft(Supply_Name, 17, False)


                                    ' When neither flag hides anything, quantity and price are
                                    ' printed. When only sQutNot is not "False", the price alone
                                    ' is printed at width 13. When both hide, only the name is
                                    ' printed. When only sDangaNot hides, the quantity is printed
                                    ' at width 3. The barcode and amount line is the same in every
                                    ' case.
                                    If sDangaNot = "False" Then
                                        If sQutNot = "False" Then
                                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                                Printer.PrintText(Supply_Name + Format$(A1_Danwi, "").PadLeft(4) + Format$(A1_2, "#,##0.###").PadLeft(11) + vbCrLf, BoldFlag)
                                            End If
                                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                                Printer.PrintText(sBarcode + Format$(A1_3, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If
                                        Else
                                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                                Printer.PrintText(Supply_Name + Format$(A1_2, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If
                                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                                Printer.PrintText(sBarcode + Format$(A1_3, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If

                                        End If

                                    Else
                                        If sQutNot = "True" Then
                                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                                Printer.PrintText(Supply_Name + vbCrLf, BoldFlag)
                                            End If

                                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                                Printer.PrintText(sBarcode + Format$(A1_3, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If
                                        Else
                                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                                Printer.PrintText(Supply_Name + Format$(A1_Danwi, "").PadLeft(3) + vbCrLf, BoldFlag)
                                            End If

                                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                                Printer.PrintText(sBarcode + Format$(A1_3, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If
                                        End If
                                    End If

                            End Select

                            If PrintDivLine_Opt = "True" Then
                                Printer.PrintText("--------------------------------" & vbCrLf, BoldFlag)
                            End If

                            nPrinCnt = nPrinCnt + 1
                            ' With the spacing option on, a blank line follows every tenth printed
                            ' row, that is after rows 10, 20 and so on. nPrinCnt counts only
                            ' printed rows.
                            If m_bPrintSpaceLine Then
                                If nPrinCnt Mod 10 = 0 Then
                                    Printer.PrintText(vbCrLf, BoldFlag)
                                End If
                            End If
                        Else
                            '품명+스펙 바코드, Sale일 경우, 거래내역
                            If PrintBarcodeNot_Opt = "True" Then
                                A1_4 = ""
                            Else
                                ' In the newer layout the product code is read from column 12,
                                ' quantity 6, price 7, amount 9, supply amount 14, tax 15, name 2
                                ' and spec 3. The shaping and bucketing match the branch above.
                                A1_4 = PcodeToBcode(.Item(i, 12).ToString)
                            End If
                            sBarcode = ModString.HLeft(A1_4, 19, False)

                            A1_Danwi = IIf(Trim(.Item(i, 6).ToString.Replace(",", "")) = "0", "1", .Item(i, 6).ToString.Replace(",", ""))
                            A1_2 = Trim(.Item(i, 7).ToString.Replace(",", "")) ' 공급가액으로 출력
                            A1_1 = Trim(.Item(i, 8).ToString.Replace(",", ""))
                            A1_3 = Trim(.Item(i, 9).ToString.Replace(",", ""))

                            If A1_3 > 0 Then
                                nSumMaechulVal = nSumMaechulVal + A1_3
                            Else
                                nSumBanpumDc = nSumBanpumDc + A1_3
                            End If

                            nSumMaechul = nSumMaechul + A1_3
                            ' VAT in this layout goes to nSumIpaoComm2. Both VAT sums are added
                            ' together when the tax breakdown prints.
                            nSumIpaoComm2 = nSumIpaoComm2 + Val(.Item(i, 15).ToString.Replace(",", ""))

                            nSaledTot = nSaledTot + A1_Danwi

                            sTax2 = .Item(i, 15)
                            If sTax2 = "" Or sTax2 = "0" Then
                                If A1_Danwi >= 0 Then
                                    nSumJungsangMe = nSumJungsangMe + Val(.Item(i, 14).ToString.Replace(",", ""))
                                Else
                                    nSumBanpumComm = nSumBanpumComm + Val(.Item(i, 14).ToString.Replace(",", ""))
                                End If

                                If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                    Supply_Name = "*" & .Item(i, 2)
                                Else
                                    Supply_Name = .Item(i, 2)
                                End If
                            Else
                                If A1_Danwi >= 0 Then
                                    nSumTotalMe = nSumTotalMe + Val(.Item(i, 14).ToString.Replace(",", ""))
                                Else
                                    nSumIpaoVay = nSumIpaoVay + Val(.Item(i, 14).ToString.Replace(",", ""))
                                End If
                                Supply_Name = .Item(i, 2)

                            End If

                            If PrintNormNot_Opt = True Then
                                Standard = ""
                            Else
                                Standard = .Item(i, 3)
                            End If

                            Select Case tmpCUserNm
                                Case "가온"
                                    Supply_Name = ModString.HLeft(Supply_Name, 32, False)
                                    Standard = ModString.HLeft(Standard, 7, False)
                                    Printer.PrintText(Supply_Name + vbCrLf, BoldFlag)
                                    Printer.PrintText(Standard + " " + Format$(A1_Danwi, "").PadLeft(4) + " " + Format$(A1_2, "#,##0.###").PadLeft(8) + " " + Format$(A1_3, "#,##0.###").PadLeft(10) + vbCrLf, BoldFlag)
                                Case Else
                                    If Not Standard = "" Then
                                        Supply_Name = Supply_Name & "/" & Standard
                                    End If
                                    Supply_Name = ModString.HLeft(Supply_Name, 17, False)

                                    If sDangaNot = "False" Then
                                        If sQutNot = "False" Then
                                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                                Printer.PrintText(Supply_Name + Format$(A1_Danwi, "").PadLeft(4) + Format$(A1_2, "#,##0.###").PadLeft(11) + vbCrLf, BoldFlag)
                                            End If
                                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                                Printer.PrintText(sBarcode + Format$(A1_3, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If
                                        Else
                                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                                Printer.PrintText(Supply_Name + Format$(A1_2, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If

                                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                                Printer.PrintText(sBarcode + Format$(A1_3, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If
                                        End If

                                    Else
                                        If sQutNot = "True" Then
                                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                                Printer.PrintText(Supply_Name + vbCrLf, BoldFlag)
                                            End If

                                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                                Printer.PrintText(sBarcode + Format$(A1_3, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If
                                        Else
                                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                                Printer.PrintText(Supply_Name + Format$(A1_Danwi, "").PadLeft(3) + vbCrLf, BoldFlag)
                                            End If

                                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                                Printer.PrintText(sBarcode + Format$(A1_3, "#,##0.###").PadLeft(13) + vbCrLf, BoldFlag)
                                            End If
                                        End If
                                    End If

                            End Select

                            If PrintDivLine_Opt = "True" Then
                                Printer.PrintText("--------------------------------" & vbCrLf, BoldFlag)
                            End If

                            nPrinCnt = nPrinCnt + 1
                            If m_bPrintSpaceLine Then
                                If nPrinCnt Mod 10 = 0 Then
                                    Printer.PrintText(vbCrLf, BoldFlag)
                                End If
                            End If
                        End If
                    End If

                End With
            Next
            Printer.PrintText("--------------------------------" & vbCrLf, BoldFlag)

            '소계출력
            Printer.PrintText("소계(품목수량:" & nDanwi.ToString.PadLeft(2) & "개):" + Format$(nSumMaechul, "#,##0.###").PadLeft(12) + vbCrLf, BoldFlag)
            ' nSaledTot is the rounded quantity sum, and nDanwi on the line above is the
            ' checked-row count, so the two can differ.
            Printer.PrintText("총수량합계:" & nSaledTot.ToString.PadLeft(21) & vbCrLf, BoldFlag)
            Printer.PrintText("================================" & vbCrLf, BoldFlag)    ' 구분선

            ' The normal and return amounts print under the sale or purchase label, depending on
            ' m_sTblnm.
            If ChkAT970Prt_BuyT1_Opt = "True" Then
                If m_sTblnm = "sale" Then
                    Printer.PrintText("정상매출액: " + Format$(nSumMaechulVal, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                Else
                    Printer.PrintText("정상매입액: " + Format$(nSumMaechulVal, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                End If
            End If

            If ChkAT970Prt_BuyT2_Opt = "True" Then

                If m_sTblnm = "sale" Then
                    Printer.PrintText("반품매출액: " + Format$(nSumBanpumDc, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                Else
                    Printer.PrintText("반품매입액: " + Format$(nSumBanpumDc, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                End If
            End If

            Printer.PrintText("--------------------------------" & vbCrLf, BoldFlag)
            ' The breakdown prints only when ChkHideAmt is "True". Each figure joins the
            ' positive-quantity and negative-quantity buckets of that tax state.
            If GetOptionValue("ChkHideAmt", "False") = "True" Then
                Printer.PrintText("과세  공급가액: " + Format$(nSumTotalMe + nSumIpaoVay, "#,##0.###").PadLeft(16) + vbCrLf, BoldFlag)
                Printer.PrintText("부    가    세: " + Format$(nSumIpaoComm + nSumIpaoComm2, "#,##0.###").PadLeft(16) + vbCrLf, BoldFlag)
                Printer.PrintText("면세  공급가액: " + Format$(nSumJungsangMe + nSumBanpumComm, "#,##0.###").PadLeft(16) + vbCrLf, BoldFlag)
            End If
            If ChkAT970Prt_Total_Opt = "True" Then
                ' The total uses &H8 alone, so it is emphasised whether or not the bold option is
                ' on.
                Printer.PrintText("합계: " + Format$(nSumMaechul, "#,##0.###").PadLeft(10) + vbCrLf, &H8) ' 금액 강조
            End If

            ' 일반 출력
            Printer.PrintText(" " & vbCrLf, BoldFlag)

            ' Checked rows in the newer sale layout carry a sequence in column 1. For sequences 3
            ' and 5, nMinSeq becomes 3 and nMaxSeq becomes 5.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                nMinSeq = Integer.MaxValue
                nMaxSeq = 0
                For i = 0 To m_RowCount - 2
                    With DGTrade
                        If .Item(i, 0) = "√" Then
                            If nMinSeq > Val(.Item(i, 1)) Then nMinSeq = CInt(Val(.Item(i, 1)))
                            If nMaxSeq < Val(.Item(i, 1)) Then nMaxSeq = CInt(Val(.Item(i, 1)))
                        End If
                    End With
                Next
                ' If no checked row was found, nMinSeq would still be Integer.MaxValue, so it is
                ' set to 99 and nMaxSeq stays 0.
                If nMinSeq = Integer.MaxValue Then nMinSeq = 99


                Try
                    tmpQuery = ""
                    ' This adds the totals of this customer's sales with a sequence below the
                    ' lowest printed one. The loop keeps the last value read, and Val turns a null
                    ' sum into 0.
                    tmpQuery = tmpQuery & "SELECT sum(total) as total "
                    tmpQuery = tmpQuery & " FROM sale "
                    tmpQuery = tmpQuery & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    tmpQuery = tmpQuery & " AND seq < " & nMinSeq
                    Call GetSqlReader(tmpQuery, rdr)
                    If Not rdr Is Nothing Then
                        Do While rdr.Read
                            nPrev = Val(rdr.Item("total").ToString)
                        Loop
                    Else
                        nPrev = 0
                    End If
                Catch ex As Exception
                    ' A failure here is shown and printing continues, with nPrev left at its
                    ' default of 0.
                    MessageBox.Show(ex.Message)
                Finally
                    rdr.Close()
                End Try
            End If
            ' nCash and dCashSum are reset just before the payment calls. The values printed later
            ' as deposit and discount are whatever those calls leave in them.
            nCash = 0
            dCashSum = 0
            ' The option string is used directly as a condition, so "True" selects the
            ' sequence-aware path for sale records in the newer layout. Every other case calls
            ' NowInputPrice2.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                    nTmp = NowInputPrice2(txtCcode.Text, nCash, dCashSum)
                Else
                    dSeqInput = NowInputPriceSeq(txtCcode.Text, nMinSeq, nCash, dCashSum)
                    ' This is true only when nMinSeq < nMaxSeq, meaning several sequences were
                    ' printed. With one sequence, or with none (99 and 0), NowInputPriceSeqNow is
                    ' used.
                    If Not (nMinSeq = nMaxSeq) And nMinSeq < nMaxSeq Then
                        nTmp = NowInputPriceSeqMulti(txtCcode.Text, nMinSeq, nMaxSeq, nCash, dCashSum)
                    Else
                        nTmp = NowInputPriceSeqNow(txtCcode.Text, nMinSeq, nCash, dCashSum)
                    End If
                End If
            Else
                nTmp = NowInputPrice2(txtCcode.Text, nCash, dCashSum)
            End If

            ' 입금을 더해서 미수금액을 구한다
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                Printer.PrintText("--------------------------------" & vbCrLf, BoldFlag)

                If ChkAT970Prt_Remo_Opt = "True" Then

                    Printer.PrintText("    입금액: " + Format$(nCash, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                    Printer.PrintText("    할인액: " + Format$(dCashSum, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                    Printer.PrintText("  총입금액: " + Format$(nTmp, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                End If

                If ChkAT970Prt_Omisu_Opt = "True" Then
                    If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                        If cbWhere.SelectedIndex = 1 Then
                            Printer.PrintText("전  미불액: " + Format$(dRes, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                        Else
                            Printer.PrintText("전  미수액: " + Format$(dRes, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                        End If
                    Else
                        ' In the newer sale layout the previous balance also includes earlier sale
                        ' totals minus the payments up to nMinSeq. With dRes 100,000, nPrev 30,000
                        ' and dSeqInput 10,000, it prints 120,000.
                        Printer.PrintText("전  미수액: " + Format$(dRes + nPrev - dSeqInput, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                    End If
                End If

                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                        ' The current balance is this slip's signed total plus the previous
                        ' balance minus payments. For example, 8,000 + 100,000 - 5,000 gives
                        ' 103,000.
                        i4 = (nSumMaechul) + dRes - nTmp
                    Else
                        i4 = (nSumMaechul) + dRes - nTmp + nPrev - dSeqInput
                    End If

                    ' Only the label follows cbWhere. The figure is i4 in both cases.
                    If cbWhere.SelectedIndex = 1 Then
                        Printer.PrintText("현  미불액: " + Format$(i4, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                    Else
                        Printer.PrintText("현  미수액: " + Format$(i4, "#,##0.###").PadLeft(20) + vbCrLf, BoldFlag)
                    End If
                End If

                If ChkAT970Prt_Bank_Opt = "True" Then
                    ' The account number is printed as stored in the AccountNum option. An unset
                    ' option prints the label with the default empty string.
                    i5 = GetOptionValue("AccountNum", "")
                    Printer.PrintText("계좌  번호: " + i5 + vbCrLf, BoldFlag)
                End If

            End If

            If ChkAT970Prt_Memo_Opt = "True" Then
                Printer.PrintText("================================" & vbCrLf, BoldFlag)
                ' The memo text is printed as one PrintText call. Any line breaks it holds come
                ' from PrintMemo_Opt itself.
                Printer.PrintText(PrintMemo_Opt & vbCrLf, BoldFlag)
            End If


            If ChkAT970Prt_Sign_Opt = "True" Then
                Printer.PrintText("================================" & vbCrLf, BoldFlag)
                Printer.PrintText("" & vbCrLf, BoldFlag)
                ' The signature label uses &H8 without BoldFlag, like the total line.
                Printer.PrintText("서명 : " & vbCrLf, &H8)
                Printer.PrintText("" & vbCrLf, BoldFlag)
                Printer.PrintText("================================" & vbCrLf, BoldFlag)
            End If

            ' The loop runs from 0 to the option value, so it prints one more blank line than
            ' OPT_PrtBlank. "3" feeds 4 lines, and a blank or non-numeric value feeds 1.
            For i = 0 To Val(OPT_PrtBlank)
                Printer.PrintText(vbCrLf, 0)
            Next
        Catch ex2 As Exception
            ' Any failure after the printer opens stops the remaining lines. The message is shown
            ' and the Finally block still finishes the job.
            MessageBox.Show(ex2.Message)
        Finally
            ' A reader left open by a failed read is closed here. WaitUntilPrintEnd comes before
            ' Close so that text already sent is printed before the port is released.
            If Not rdr Is Nothing Then rdr.Close()
            Printer.WaitUntilPrintEnd()
            Printer.Close()
        End Try
    End Sub
End Class
