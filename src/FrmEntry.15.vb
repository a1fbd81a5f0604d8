' Prints a sales slip for the ticked rows of the DGTrade grid on a Bluebird BIP printer, all in
' one method of the entry form. It first reads the issuing office and the customer from the
' customer table through GetSqlReader, and stops with a message if either is missing. It then
' opens the printer and prints a header with supplier and receiver sections that option strings
' switch on and off. Next come three-line item blocks with running totals, a totals block, and
' balance lines worked out from earlier sale totals and the NowInputPrice helpers. Account, memo,
' signature and blank feeds follow, and the Finally block waits for the print to end and closes
' the printer.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region "Print"

    ''' <summary>
    ''' Every line in the slip body is built from 32-character pieces, matching the width of the "="
    ''' and "-" rules, so any new text should keep to that width. Option flags are held as strings
    ''' and are compared with "True" rather than read as Booleans.
    ''' </summary>
    Private Sub BIP1300_JUMUN01()

        Dim bip As New Bluebird.BIP.Printer.Printer

        Dim sErrMsg As String

        Dim lbBold As Long
        Dim sRetVal As String

        Dim rs As SqlCeDataReader = Nothing
        Dim sSql As String
        Dim dTotal As Double
        Dim dComSale As Double
        Dim sSaleGubn As String

        Dim compsn As String '사업자 번호
        Dim ceoname As String '공급자->대표자
        Dim compname As String
        Dim company As String '공급자
        Dim manager As String '공급자->담당자
        Dim userhp As String '공급자->담당자 휴대전화
        Dim addr1 As String '공급자->주소
        Dim addr2 As String '공급자->주소
        Dim telno1 As String '공급자->전화번호

        Dim company2 As String '공급받는자
        Dim ceoname2 As String '공급받는자->대표자
        Dim addr1_2 As String '공급받는자->주소
        Dim addr2_2 As String '공급받는자->주소
        Dim telno1_2 As String '공급받는자->전화번호

        Dim dDCamt As Double
        Dim dTotalAmount As Double
        Dim dDCAfterTotalamount As Double
        Dim dPcnt As Double

        Dim dWeight, dVat, dPrice, dAmount, dOmisu, dOmisuTot As Double

        Dim dMisu As Double '전미수금
        Dim dJamt As Double '입금 금액
        Dim dWholeMisu As Double

        Dim dBefore_TotalAmount As Double '2011.11.02

        Dim sPcode, sName, sStd_p, sQty_real, sSum_Amount As String
        Dim sQty, sPrice, sDsrate, sAmount As Double
        Dim sCb, sCd As String
        Dim sSaminum As String
        Dim sInputNot, sQutNot As String
        Dim sBarcode As String
        Dim sSlipCode As String
        Dim sBcode, sBpcode, sBname, sBstd As String


        Dim iStart As Integer
        Dim iTotalline, iRow, iPrintRow, iRowCount As Integer

        Dim dTotWonAmount, dTotDcAmount, dTotSale, dTotAmount As Double

        Dim dSeq_Min As Integer
        Dim dSeq_Max As Integer
        Dim dAccBalanceJan As Double

        Dim dColseq As Double
        Dim dColseqCount As Double

        Dim ColSeqAccseq As String
        Dim ColSeqSeq As String
        Dim ColSeqAmount As String

        sSlipCode = ""

        Dim buffer(2) As Byte

        ' Both early Exit Sub paths below still run the Finally block, so WaitUntilPrintEnd and
        ' Close are called on every way out of this Try.
        Try

            Dim Mu As Double
            Dim jan As Double
            Dim wolWon As Double
            Dim wol As Double
            Dim sami As String
            Dim samo As String
            Dim tel As String
            Dim samino As String

            ' 발행처
            sSql = ""
            sSql = sSql & "SELECT compname, ceoname, addr1, addr2, " & _
                   "telno1, compsn " & _
                   " FROM customer "
            ' Rows with part 9 hold the issuing office. The code comes from g_nOcode unless
            ' SelectGongOfficeCode_Opt selects another office.
            sSql = sSql & " WHERE part= 9"

            If SelectGongOfficeCode_Opt = 0 Then
                sSql = sSql & " AND code = '" & g_nOcode & "' "
            Else
                sSql = sSql & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            Call GetSqlReader(sSql, rs)
            If rs IsNot Nothing Then
                ' Only the first returned row is used. Columns are read by position, so the order
                ' in the SELECT list must match the rs(n) indexes below.
                rs.Read()

                manager = g_sUsernm
                company = rs(0)
                ceoname = rs(1)
                addr1 = rs(2)
                addr2 = rs(3)
                telno1 = rs(4)
                compsn = rs(5)

                rs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' 공급받는자
            sSql = ""
            sSql = sSql & "SELECT compname, ceoname, addr1, addr2, " & _
                                 " telno1, curn_baln_buy, curn_baln_sale " & _
                         " FROM customer "
            ' The customer code is put into the SQL with single quotes doubled, so a code such as
            ' O'Neil stays inside its string literal. The part <> 9 filter keeps office rows out.
            sSql = sSql & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sSql = sSql & " AND part <> 9 "
            Call GetSqlReader(sSql, rs)
            If rs IsNot Nothing Then
                rs.Read()

                company2 = rs(0)
                ceoname2 = rs(1)
                addr1_2 = rs(2)
                addr2_2 = rs(3)
                telno1_2 = rs(4)

                ' Mu is curn_baln_sale minus curn_baln_buy, the customer's stored balance. For
                ' sale 80,000 and buy 30,000, Mu is 50,000. It feeds both balance lines at the end
                ' of the slip.
                Mu = rs(6) - rs(5)

                rs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' The flag chosen here is passed with nearly every PrintText call, so one option
            ' changes the style of the whole slip. Section titles add &H8 to it.
            If OPT_PrtBold = "True" Then
                lbBold = &H1
            Else
                lbBold = 0
            End If

            Dim bOpen As Boolean
            ' Port 0 is opened before any other printer call. Density, line spacing and font type
            ' are then set once, before the first text is sent.
            bOpen = bip.Open(0)
            If Not bOpen Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            Call bip.SetDensity(4)

            Call bip.SetLineSpacing(24)

            Call bip.RegisterFontType(2)

            If ChkAT970Prt_Title_Opt = "True" Then
                ' The title is printed with its own fixed attribute value and ignores the bold
                ' option.
                Call bip.PrintText(m_sPrintTitle & vbCrLf, &H3A)
            End If

            Call bip.PrintText(" " & vbCrLf, lbBold)

            ' 시간
            If ChkAT970Prt_Time_Opt = "True" Then
                Call bip.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, lbBold)
            End If
            ' 공급자
            If ChkAT970Prt_Give_Opt = "True" Then
                Call bip.PrintText("================================" & vbCrLf, lbBold)
                Call bip.PrintText("   공  급  자   " & vbCrLf, &H8 + lbBold)
                Call bip.PrintText("================================" & vbCrLf, lbBold)
                Call bip.PrintText("공  급  자: " & company & vbCrLf, lbBold)
                Call bip.PrintText("사업자  NO: " & compsn & vbCrLf, lbBold)
                Call bip.PrintText("대  표  자: " & ceoname & vbCrLf, lbBold)
                Call bip.PrintText("담  당  자: " & manager & vbCrLf, lbBold)
                Call bip.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, lbBold)
                Call bip.PrintText("주      소: " & addr1 & addr2 & vbCrLf, lbBold)
                Call bip.PrintText("전화  번호: " & telno1 & vbCrLf, lbBold)
            End If
            ' 공급받는자
            If ChkAT970Prt_Recive_Opt = "True" Then
                Call bip.PrintText("================================" & vbCrLf, lbBold)
                Call bip.PrintText("   공급받는자   " & vbCrLf, &H8 + lbBold)
                Call bip.PrintText("================================" & vbCrLf, lbBold)
                Call bip.PrintText("공급받는자: " & company2 & vbCrLf, lbBold)
                Call bip.PrintText("대  표  자: " & ceoname2 & vbCrLf, lbBold)
                Call bip.PrintText("주      소: " & addr1_2 & addr2_2 & vbCrLf, lbBold)
                Call bip.PrintText("전화  번호: " & telno1_2 & vbCrLf, lbBold)
            End If

            Call bip.PrintText(" " & vbCrLf, lbBold)
            Call bip.PrintText("================================" & vbCrLf, lbBold)
            Call bip.PrintText("    판    매    " & vbCrLf, &H8 + lbBold)
            Call bip.PrintText("================================" & vbCrLf, lbBold)


            If ChkAT970Prt_Sale1_Opt = "True" Then
                Call bip.PrintText(" 상품명            수량    단가 " & vbCrLf, lbBold)
            End If

            If ChkAT970Prt_Sale2_Opt = "True" Then
                Call bip.PrintText(" 규격                      할인 " & vbCrLf, lbBold)
            End If
            If ChkAT970Prt_Sale3_Opt = "True" Then
                Call bip.PrintText(" 바코드                    금액 " & vbCrLf, lbBold)
            End If

            Call bip.PrintText("--------------------------------" & vbCrLf, lbBold)

            dVat = 0
            dPrice = 0
            dAmount = 0
            dComSale = 0
            dTotalAmount = 0
            dTotSale = 0
            dTotAmount = 0

            sInputNot = PrintDangaNot_Opt
            sQutNot = PrintQutNot_Opt

            Dim thCnt As Integer = 0
            ' thCnt counts the ticked rows. The loop stops at index m_RowCount - 2, so for
            ' m_RowCount 5 it checks rows 0 to 3.
            For iRow = 0 To m_RowCount - 2
                If DGTrade.Item(iRow, 0) = "√" Then
                    thCnt = thCnt + 1
                End If
            Next
            Dim jcCnt As Integer = 0
            For iRow = 0 To m_RowCount - 2
                If DGTrade.Item(iRow, 0) = "√" Then
                    ' Column layout depends on the table. For anything other than sale, or a DB
                    ' version below "002", item data starts at column 1. For sale with a version
                    ' of "002" or higher, every column is shifted right by one because column 1
                    ' holds the slip sequence. The version test is a string comparison, so "001" <
                    ' "002" but "010" >= "002".
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' When PrintBarcodeNot_Opt is "True", the barcode field is left empty.
                        ' Otherwise the product code in column 11 is turned into a barcode.
                        If PrintBarcodeNot_Opt = "True" Then
                            sBarcode = ""
                        Else
                            sBarcode = PcodeToBcode(DGTrade.Item(iRow, 11).ToString)
                        End If

                        sBarcode = HLeft(sBarcode, 19, False)
                        ' A quantity cell of "0" is treated as 1. A row showing 0 at 1,500
                        ' therefore adds 1,500 to the gross total and prints a quantity of 1.
                        sQty = IIf(Trim(DGTrade.Item(iRow, 5).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(iRow, 5).ToString.Replace(",", ""))

                        sPrice = Trim(DGTrade.Item(iRow, 6).ToString.Replace(",", ""))
                        sDsrate = Trim(DGTrade.Item(iRow, 7).ToString.Replace(",", ""))
                        sAmount = Trim(DGTrade.Item(iRow, 8).ToString.Replace(",", ""))

                        ' Name and spec take 19 columns. Adding the 3-wide quantity and 10-wide
                        ' price, or the 13-wide discount or amount, fills the 32 columns of the
                        ' rules.
                        sCb = HLeft(DGTrade.Item(iRow, 1).ToString, 19, False)

                        If Not CBool(PrintNormNot_Opt) Then
                            sCd = HLeft(DGTrade.Item(iRow, 2), 19, False)
                        Else
                            sCd = ""
                        End If

                        ' When the first cbWhere entry is selected, the discount is forced to 0.
                        ' It then shows as 0 on the slip and adds nothing to the discount total.
                        If cbWhere.SelectedIndex = 0 Then
                            sDsrate = 0
                        Else

                        End If

                        Call bip.PrintText(sCb & Format(sQty, "").PadLeft(3) & _
                                           Format(sPrice, "#,##0.###").PadLeft(10) & vbCrLf, lbBold)
                        Call bip.PrintText(sCd & Format(sDsrate, "#,##0.###").PadLeft(13) & vbCrLf, lbBold)
                        Call bip.PrintText(sBarcode & Format(sAmount, "#,##0.###").PadLeft(13) & vbCrLf, lbBold)

                        ' Gross is price × quantity, while net is taken from the amount column as
                        ' shown and is not recomputed. For price 1,000, qty 3, discount 300 and
                        ' amount 2,700, the totals grow by 3,000, 300 and 2,700.
                        dTotalAmount = dTotalAmount + (sPrice * sQty)
                        dTotSale = dTotSale + sDsrate
                        dTotAmount = dTotAmount + sAmount

                        If PrintDivLine_Opt = "True" Then
                            ' The divider is skipped only after grid row m_RowCount - 2, the last
                            ' row this loop visits.
                            If iRow <> m_RowCount - 2 Then
                                Call bip.PrintText("--------------------------------" & vbCrLf, lbBold)
                            End If
                        End If

                        jcCnt = jcCnt + 1
                        If m_bPrintSpaceLine Then
                            ' jcCnt counts printed items, so when m_bPrintSpaceLine is set, an
                            ' extra blank line follows items 10, 20, 30 and so on.
                            If jcCnt Mod 10 = 0 Then
                                Call bip.PrintText(vbCrLf, lbBold)
                            End If
                        End If
                    Else
                        ' This is the sale branch with DB version "002" or higher. It repeats the
                        ' block above with every column index one higher, so both branches must be
                        ' changed together.
                        If PrintBarcodeNot_Opt = "True" Then
                            sBarcode = ""
                        Else
                            sBarcode = PcodeToBcode(DGTrade.Item(iRow, 12).ToString)
                        End If

                        sBarcode = HLeft(sBarcode, 19, False)
                        sQty = IIf(Trim(DGTrade.Item(iRow, 6).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(iRow, 6).ToString.Replace(",", ""))

                        sPrice = Trim(DGTrade.Item(iRow, 7).ToString.Replace(",", ""))
                        sDsrate = Trim(DGTrade.Item(iRow, 8).ToString.Replace(",", ""))
                        sAmount = Trim(DGTrade.Item(iRow, 9).ToString.Replace(",", ""))

                        sCb = HLeft(DGTrade.Item(iRow, 2).ToString, 19, False)

                        If Not CBool(PrintNormNot_Opt) Then
                            sCd = HLeft(DGTrade.Item(iRow, 3), 19, False)
                        Else
                            sCd = ""
                        End If

                        If cbWhere.SelectedIndex = 0 Then
                            sDsrate = 0
                        Else

                        End If

                        Call bip.PrintText(sCb & Format(sQty, "").PadLeft(3) & _
                                           Format(sPrice, "#,##0.###").PadLeft(10) & vbCrLf, lbBold)
                        Call bip.PrintText(sCd & Format(sDsrate, "#,##0.###").PadLeft(13) & vbCrLf, lbBold)
                        Call bip.PrintText(sBarcode & Format(sAmount, "#,##0.###").PadLeft(13) & vbCrLf, lbBold)

                        dTotalAmount = dTotalAmount + (sPrice * sQty)
                        dTotSale = dTotSale + sDsrate
                        dTotAmount = dTotAmount + sAmount

                        If PrintDivLine_Opt = "True" Then
                            If iRow <> m_RowCount - 2 Then
                                Call bip.PrintText("--------------------------------" & vbCrLf, lbBold)
                            End If
                        End If

                        jcCnt = jcCnt + 1
                        If m_bPrintSpaceLine Then
                            If jcCnt Mod 10 = 0 Then
                                Call bip.PrintText(vbCrLf, lbBold)
                            End If
                        End If
                    End If
                End If
            Next

            Call bip.PrintText("================================" & vbCrLf, lbBold)
            ' Each total is right-aligned in a 20-character field after its label.
            Call bip.PrintText("총  판매액: " & Format(dTotalAmount, "#,##0.###").PadLeft(20) & vbCrLf, lbBold)
            Call bip.PrintText("총  할인액: " & Format(dTotSale, "#,##0.###").PadLeft(20) & vbCrLf, lbBold)
            Call bip.PrintText("순  매출액: " & Format(dTotAmount, "#,##0.###").PadLeft(20) & vbCrLf, lbBold)

            Call bip.PrintText(" " & vbCrLf, lbBold)

            ' Only the sale table with version "002" or higher tracks slip sequences. That
            ' sequence range decides which earlier sales count toward the previous balance.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                dSeq_Min = Integer.MaxValue
                dSeq_Max = 0
                For iRow = 0 To m_RowCount - 2
                    If DGTrade.Item(iRow, 0) = "√" Then
                        ' This runs only when column 1 holds the slip sequence. For ticked seqs 3
                        ' and 5, min is 3 and max is 5. With nothing ticked min is set to 99
                        ' and max stays 0.
                        If dSeq_Min > Val(DGTrade.Item(iRow, 1)) Then
                            dSeq_Min = Val(DGTrade.Item(iRow, 1))
                        End If
                        If dSeq_Max < Val(DGTrade.Item(iRow, 1)) Then
                            dSeq_Max = Val(DGTrade.Item(iRow, 1))
                        End If
                    End If
                Next
                If dSeq_Min = Integer.MaxValue Then dSeq_Min = 99

                ' dBefore_TotalAmount is the sum of this customer's sale totals with a sequence
                ' below the lowest ticked one. For ticked seqs 3 and 5, it sums seqs 1 and 2. The
                ' query returns one aggregate row, so the loop keeps that single value.
                Try
                    sSql = ""
                    sSql = sSql & "SELECT sum(total) as total "
                    sSql = sSql & " FROM sale "
                    sSql = sSql & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    sSql = sSql & " AND seq < " & dSeq_Min
                    Call GetSqlReader(sSql, rs)
                    If rs IsNot Nothing Then
                        Do While rs.Read

                            dBefore_TotalAmount = Val(rs.Item("total").ToString)

                        Loop
                    Else
                        dBefore_TotalAmount = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    rs.Close()
                End Try

            End If

            dWholeMisu = 0
            dJamt = 0

            ' GetOptionValue defaults to "True" here, so the sequence-based balance helpers are
            ' used unless the option is set otherwise. Outside the sale table with version "002"
            ' or higher, both paths end in NowInputPrice2.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                If m_sTblnm = "sale" And g_DBver >= "002" Then
                    ' dMisu is the value returned by NowInputPriceSeq for the lowest ticked
                    ' sequence. It is subtracted in both balance lines below.
                    dMisu = NowInputPriceSeq(txtCcode.Text, dSeq_Min, dWholeMisu, dJamt)

                    ' With more than one distinct sequence ticked, the Multi helper covers the
                    ' whole range from dSeq_Min to dSeq_Max. A single sequence, or none, goes to
                    ' NowInputPriceSeqNow instead.
                    If dSeq_Min <> dSeq_Max And dSeq_Min < dSeq_Max Then
                        dAccBalanceJan = NowInputPriceSeqMulti(txtCcode.Text, dSeq_Min, dSeq_Max, dWholeMisu, dJamt)
                    Else
                        dAccBalanceJan = NowInputPriceSeqNow(txtCcode.Text, dSeq_Min, dWholeMisu, dJamt)
                    End If
                Else
                    dAccBalanceJan = NowInputPrice2(txtCcode.Text, dWholeMisu, dJamt)
                End If
            Else
                dAccBalanceJan = NowInputPrice2(txtCcode.Text, dWholeMisu, dJamt)
            End If

            Call bip.PrintText("--------------------------------" & vbCrLf, lbBold)

            If ChkAT970Prt_Remo_Opt = "True" Then
                ' dAccBalanceJan is printed as the deposit and is also subtracted when the current
                ' balance is computed.
                Call bip.PrintText("    입금액: " & Format(dAccBalanceJan, "#,##0.###").PadLeft(20) & vbCrLf, lbBold)
            End If

            If ChkAT970Prt_Omisu_Opt = "True" Then
                If m_sTblnm = "sale" And g_DBver >= "002" Then
                    ' The previous balance adds earlier slips and takes off dMisu. For Mu 50,000,
                    ' earlier sales 20,000 and dMisu 10,000, it prints 60,000.
                    Call bip.PrintText("전  미수액: " & Format(Mu + dBefore_TotalAmount - dMisu, "#,##0.###").PadLeft(20) & vbCrLf, lbBold)
                Else
                    Call bip.PrintText("전  미수액: " & Format(Mu, "#,##0.###").PadLeft(20) & vbCrLf, lbBold)
                End If
            End If

            If ChkAT970Prt_Nmisu_Opt = "True" Then
                If m_sTblnm = "sale" And g_DBver >= "002" Then
                    ' The current balance adds this slip's net sales and takes off the deposit.
                    ' With the figures above, net 2,700 and deposit 30,000, it comes to 2,700 +
                    ' 50,000 − 30,000 + 20,000 − 10,000 = 32,700. Outside the sequence case, only
                    ' net + Mu − deposit is used.
                    dOmisu = dTotAmount + Mu - dAccBalanceJan + dBefore_TotalAmount - dMisu
                Else
                    dOmisu = dTotAmount + Mu - dAccBalanceJan
                End If
                Call bip.PrintText("현  미수액: " & Format(dOmisu, "#,##0.###").PadLeft(20) & vbCrLf, lbBold)
            End If

            If ChkAT970Prt_Bank_Opt = "True" Then
                ' The account number is read from options each time the slip is printed rather
                ' than kept on the form.
                sSaminum = GetOptionValue("AccountNum", "")
                Call bip.PrintText("계좌  번호: " & sSaminum & vbCrLf, lbBold)
            End If
            If ChkAT970Prt_Memo_Opt = "True" Then
                Call bip.PrintText("================================" & vbCrLf, lbBold)
                Call bip.PrintText(PrintMemo_Opt & vbCrLf, lbBold)
            End If
            If ChkAT970Prt_Sign_Opt = "True" Then
                Call bip.PrintText("================================" & vbCrLf, lbBold)
                Call bip.PrintText(vbCrLf, lbBold)
                ' The signature label uses only &H8 and does not add the bold option flag.
                Call bip.PrintText("서명 : " & vbCrLf, &H8)
                Call bip.PrintText(vbCrLf, lbBold)
                Call bip.PrintText("================================" & vbCrLf, lbBold)
            End If

            ' The loop runs from 0 to the option value inclusive, so OPT_PrtBlank "3" feeds four
            ' blank lines.
            For iPrintRow = 0 To Val(OPT_PrtBlank)

                Call bip.PrintText(vbCrLf, &H0)

            Next

        Catch exWp As Exception
            MessageBox.Show(exWp.Message)

        Finally
            ' Waiting for the print to end before Close keeps queued text from being cut off. This
            ' runs after both normal completion and any caught exception.
            Call bip.WaitUntilPrintEnd()
            bip.Close()
        End Try
    End Sub

#End Region

End Class
