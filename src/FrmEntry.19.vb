' Prints a sales slip on a receipt printer through the PrinterDLL_Net `print` object. It first
' reads the supplier row (customer part 9) and the buyer row from SQL Server CE through one shared
' reader, `rs`. It then builds text packets from the ticked rows of the `DGTrade` grid and asks
' the `NowInputPrice*` helpers for the payment figures used in the balance lines. Packets are sent
' in stages: the header, then whenever the grid index is a multiple of ten, then the tail. Each
' stage is followed by a wait on the printer status. Every optional section is switched on by
' comparing a form option string with "True".
Option Strict Off
Option Explicit On

Imports System.Data.SqlServerCe
Imports PrinterDLL_Net

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ' AT970 Print_Basic
    Private Sub AT970_Print_Basic()
        ' Prints the sales slip section by section: supplier, customer, ticked items, totals,
        ' payment, balances, account, memo and signature. Each section is switched by its own
        ' option. Any exception in the body is caught and shown to the user, and does not reach
        ' the caller.
        Dim i As Integer
        ' Holds the status from PrnDef_PrintAndWaitComplete; only 1, 2 and 3 are reported, and any
        ' other value is treated as success.
        Dim bRtrn As Integer
        ' Declared as String, yet assigned the Double from Val; Option Strict Off makes that
        ' conversion implicit, so the quantity is later printed as text.
        Dim iBuyCnt As String
        Dim iBuySumCnt As String
        Dim dOmisu_sumTotal As Double
        ' Running sum of the signed line totals of the ticked rows; it always equals dOnce_DownBuy
        ' plus dOnce_ReBuy.
        Dim iSum As Double
        Dim sPrdNm As String
        Dim sPrdStan As String
        Dim sBCode As String
        Dim iPrice As Double
        Dim iSalePrice As Double
        Dim dOmisu_Balance As Double
        Dim iTransQty As String
        Dim dOnce_DownBuy As Double
        Dim dOnce_ReBuy As Double
        Dim iTransSum As Double
        Dim sCompnm2 As String
        Dim sCeonm2 As String
        Dim sAddr1_2 As String
        Dim sAddr2_2 As String
        Dim sTelno1_2 As String
        ' These are filled from the ticked rows' column 1 in the newer sale layout. Despite the
        ' names, iMax_seq_no ends up holding the smallest seq and iMin_seq_no the largest.
        Dim iMax_seq_no As Integer
        Dim iMin_seq_no As Integer
        Dim iRowSeq As Double
        ' The same reader is reused for every query below; each block closes it before the next
        ' GetSqlReader call, and the outer Finally closes whatever is still open.
        Dim rs As SqlCeDataReader = Nothing

        Try
            Dim sCompnm As String
            Dim sCeonm As String
            Dim sAddr1 As String
            Dim sAddr2 As String
            Dim sTelno1 As String
            Dim sUsernm As String
            Dim sCompsn As String
            Dim sSqlstr As String
            Dim iItemCnt As Integer
            Dim iRowCnt As Integer
            Dim dOmisu_sumDown As Double

            ' Supplier details come from the customer table row with part 9; the office code is
            ' g_nOcode when the option is 0, otherwise the option's own value.
            sSqlstr = ""
            sSqlstr = sSqlstr & "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            sSqlstr = sSqlstr & " FROM customer "
            sSqlstr = sSqlstr & " WHERE part= 9"
            ' 주사업장 
            If SelectGongOfficeCode_Opt = 0 Then
                sSqlstr = sSqlstr & " AND code = '" & g_nOcode & "' "
            Else
                sSqlstr = sSqlstr & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' GetSqlReader hands back the reader in rs; a Nothing reader means the query gave
            ' nothing, so the slip is abandoned before anything is printed.
            GetSqlReader(sSqlstr, rs)
            If Not rs Is Nothing Then
                ' The result of Read is not checked; if no row exists, the indexed reads below
                ' throw and the outer Catch shows the message.
                rs.Read()
                sUsernm = g_sUsernm
                sCompnm = rs(0)
                sCeonm = rs(1)
                sAddr1 = rs(2)
                sAddr2 = rs(3)
                sTelno1 = rs(4)
                sCompsn = rs(5)
                rs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Return
            End If

            sSqlstr = ""
            sSqlstr = sSqlstr & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sSqlstr = sSqlstr & " FROM customer "
            ' The buyer is looked up by the code typed on the form, with single quotes doubled so
            ' the text stays inside the SQL literal.
            sSqlstr = sSqlstr & " WHERE code= '" & Me.txtCcode.Text.Replace("'", "''") & "'"

            ' Excluding part 9 keeps the supplier row from being picked up as the buyer.
            sSqlstr = sSqlstr & " AND part <> 9 "

            GetSqlReader(sSqlstr, rs)
            If Not rs Is Nothing Then
                rs.Read()
                sCompnm2 = rs(0)
                sCeonm2 = rs(1)
                sAddr1_2 = rs(2)
                sAddr2_2 = rs(3)
                sTelno1_2 = rs(4)
                ' The opening balance is the sale balance minus the buy balance, e.g.
                ' curn_baln_sale 120000 and curn_baln_buy 20000 give 100000.
                dOmisu_Balance = rs(6) - rs(5)
                rs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Return
            End If

            ' Three text styles are used: plain, double height and width for the title, and
            ' emphasized double width for section headings. Each styled line is followed by a
            ' switch back to the plain style.
            Dim stOptionDefault As New Printer.TextOptions
            With stOptionDefault
                .bFont_A_B = 0
                .bEmphasized = 0
                .bDouble_Height = 0
                .bDouble_Width = 0
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With

            Dim stOptionDouble As New Printer.TextOptions
            With stOptionDouble
                .bFont_A_B = 0
                .bEmphasized = 0
                .bDouble_Height = 1
                .bDouble_Width = 1
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With

            Dim stOptionTitle As New Printer.TextOptions
            With stOptionTitle
                .bFont_A_B = 0
                .bEmphasized = 1
                .bDouble_Height = 0
                .bDouble_Width = 1
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With

            ' Printer speed and strobe settings from globals are applied before any packet is
            ' built.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            ' 제목
            If ChkAT970Prt_Title_Opt = "True" Then
                print.PrnDef_TextPacketSetOptions(stOptionDouble)
                print.PrnDef_TextPacketAddString(m_sPrintTitle & vbCrLf) '"전표"
                print.PrnDef_TextPacketSetOptions(stOptionDefault)
            End If
            print.PrnDef_TextPacketAddString(" " & vbCrLf)
            ' 발행일시 
            If ChkAT970Prt_Time_Opt = "True" Then
                print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) + Chr(10))
            End If

            ' 공급자
            If ChkAT970Prt_Give_Opt = "True" Then
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                print.PrnDef_TextPacketSetOptions(stOptionTitle)
                print.PrnDef_TextPacketAddString("    공 급 자" & vbCrLf)
                print.PrnDef_TextPacketSetOptions(stOptionDefault)
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)

                print.PrnDef_TextPacketAddString("공  급  자: " & sCompnm & vbCrLf)
                print.PrnDef_TextPacketAddString("사업자  NO: " & sCompsn & vbCrLf)
                print.PrnDef_TextPacketAddString("대  표  자: " & sCeonm & vbCrLf)
                print.PrnDef_TextPacketAddString("담  당  자: " & sUsernm & vbCrLf)
                print.PrnDef_TextPacketAddString("담당자  HP: " & g_sUserhp & vbCrLf)
                print.PrnDef_TextPacketAddString("주      소: " & sAddr1 & sAddr2 & vbCrLf)
                print.PrnDef_TextPacketAddString("전화  번호: " & sTelno1 & vbCrLf)
            End If

            ' 공급받는자
            If ChkAT970Prt_Recive_Opt = "True" Then
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                print.PrnDef_TextPacketSetOptions(stOptionTitle)
                print.PrnDef_TextPacketAddString(" 공 급 받 는 자" & vbCrLf)
                print.PrnDef_TextPacketSetOptions(stOptionDefault)
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)

                print.PrnDef_TextPacketAddString("공급받는자: " & sCompnm2 & vbCrLf)
                print.PrnDef_TextPacketAddString("대  표  자: " & sCeonm2 & vbCrLf)
                print.PrnDef_TextPacketAddString("주      소: " & sAddr1_2 & sAddr2_2 & vbCrLf)
                print.PrnDef_TextPacketAddString("전화  번호: " & sTelno1_2 & vbCrLf)
            End If

            ' The sale heading and ruler always print. The column headers are optional, and each
            ' matches one of the per-row lines printed below with the same option.
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            print.PrnDef_TextPacketSetOptions(stOptionTitle)
            print.PrnDef_TextPacketAddString("    판   매" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(stOptionDefault)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            If ChkAT970Prt_Sale1_Opt = "True" Then
                ' Header and item lines are laid out to 32 columns: a 19-wide text field, a 3-wide
                ' quantity and a 10-wide amount.
                print.PrnDef_TextPacketAddString("상품명             낱개     단가" & vbCrLf)
            End If
            If ChkAT970Prt_Sale2_Opt = "True" Then
                print.PrnDef_TextPacketAddString("규격               박스     할인" & vbCrLf)
            End If
            If ChkAT970Prt_Sale3_Opt = "True" Then
                print.PrnDef_TextPacketAddString("바코드           총수량   합계액" & vbCrLf)
            End If
            If ChkAT970Prt_Sale4_Opt = "True" Then
                print.PrnDef_TextPacketAddString("상품명/규격      총수량   합계액" & vbCrLf)
            End If
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)
            ' The header is sent and printed on its own before the item loop. A bad status only
            ' shows a message, and printing carries on.
            print.PrnDef_TextPacketSend()

            bRtrn = print.PrnDef_PrintAndWaitComplete(50)
            If (1 = bRtrn) Then
                MessageBox.Show("No Paper")
            ElseIf (2 = bRtrn) Then
                MessageBox.Show("Ack Timerout")
            ElseIf (3 = bRtrn) Then
                MessageBox.Show("Response TimeOut")
            End If

            ' 매출
            iTransSum = 0   ' 합계금액
            iSum = 0        ' 매출가능
            dOnce_DownBuy = 0
            dOnce_ReBuy = 0

            Dim BanPum As String
            Dim benefNot As String
            BanPum = PrintDangaNot_Opt
            benefNot = PrintQutNot_Opt
            iItemCnt = 0
            ' Ticked rows are counted first so the subtotal line can show the item count; the last
            ' grid row is left out, as in every loop over the grid here.
            For i = 0 To m_RowCount - 2 ' 한행을 줄임
                If DGTrade(i, 0) = "√" Then
                    iItemCnt = iItemCnt + 1
                End If
            Next i

            iRowCnt = 0
            For i = 0 To m_RowCount - 2 ' 한행을 줄임
                If DGTrade(i, 0) = "√" Then

                    ' Picks the grid column layout. In the sale table with g_DBver of "002" or
                    ' later (a string comparison), column 1 holds a seq number and every later
                    ' column is shifted right by one.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Thousands separators are removed before Val, so "1,200" reads as 1200;
                        ' text that is not numeric reads as 0.
                        iBuySumCnt = Val(DGTrade.Item(i, 4).ToString.Replace(",", ""))
                        iBuyCnt = Val(DGTrade.Item(i, 3).ToString.Replace(",", ""))
                        iTransQty = Val(DGTrade.Item(i, 5).ToString.Replace(",", ""))

                        iSalePrice = Val(DGTrade.Item(i, 6).ToString.Replace(",", ""))
                        iPrice = Val(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                        iTransSum = Val(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                        ' Positive totals count as normal sales, and zero or negative totals as
                        ' returns. For example, rows of 5000 and -2000 give 5000 and -2000, and
                        ' iSum is 3000.
                        If iTransSum > 0 Then
                            dOnce_DownBuy = dOnce_DownBuy + iTransSum
                        Else
                            dOnce_ReBuy = dOnce_ReBuy + iTransSum
                        End If

                        iSum = iSum + iTransSum     ' 디비에 등록할 합계금액
                        If PrintBarcodeNot_Opt = "True" Then
                            ' When barcodes are hidden, a blank is still laid into the 19-wide
                            ' column so the quantity and amount stay aligned.
                            sBCode = HLeft(" ", 19, False)
                        Else
                            sBCode = HLeft(PcodeToBcode(DGTrade.Item(i, 11)), 19, False)  '바코드
                        End If
                        sPrdNm = HLeft(DGTrade.Item(i, 1), 19, False)          ' 상품명
                        If PrintNormNot_Opt = False Then
                            sPrdStan = HLeft(DGTrade.Item(i, 2), 19, False) ' 규격
                        Else
                            sPrdStan = ""
                        End If

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            ' Example: a quantity of 12 and a price of 1500 give a name field,
                            ' then " 12", then "     1,500", filling the 32-column line.
                            print.PrnDef_TextPacketAddString(sPrdNm & Format(iBuySumCnt.ToString, "").PadLeft(3) & Format(iSalePrice, "#,##0.###").PadLeft(10) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            print.PrnDef_TextPacketAddString(sPrdStan & Format(iBuyCnt.ToString, "").PadLeft(3) & Format(iPrice, "#,##0.###").PadLeft(10) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            print.PrnDef_TextPacketAddString(sBCode & Format(iTransQty.ToString, "").PadLeft(3) & Format(iTransSum, "#,##0.###").PadLeft(10) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale4_Opt = "True" Then
                            print.PrnDef_TextPacketAddString(HLeft(DGTrade.Item(i, 1) & "/" & DGTrade.Item(i, 2), 19, False) & Format(iTransQty.ToString, "").PadLeft(3) & Format(iTransSum, "#,##0.###").PadLeft(10) & vbCrLf)
                        End If
                        If PrintDivLine_Opt = "True" Then
                            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)
                        End If
                        iRowCnt = iRowCnt + 1
                        If m_bPrintSpaceLine = True Then
                            ' When spacing is on, a blank line follows every tenth printed item,
                            ' counted over ticked rows only.
                            If iRowCnt Mod 10 = 0 Then
                                print.PrnDef_TextPacketAddString(vbCrLf)
                            End If
                        End If
                    Else
                        ' Same fields as the branch above, each read one column to the right
                        ' because column 1 holds the seq number in this layout.
                        iBuySumCnt = Val(DGTrade.Item(i, 5).ToString.Replace(",", ""))
                        iBuyCnt = Val(DGTrade.Item(i, 4).ToString.Replace(",", ""))
                        iTransQty = Val(DGTrade.Item(i, 6).ToString.Replace(",", ""))

                        iSalePrice = Val(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                        iPrice = Val(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                        iTransSum = Val(DGTrade.Item(i, 9).ToString.Replace(",", ""))
                        ' When the first cbWhere entry is selected, the second item line prints 0
                        ' in its price column for this layout.
                        If cbWhere.SelectedIndex() = 0 Then
                            iPrice = 0
                        End If
                        If iTransSum > 0 Then
                            dOnce_DownBuy = dOnce_DownBuy + iTransSum
                        Else
                            dOnce_ReBuy = dOnce_ReBuy + iTransSum
                        End If
                        iSum = iSum + iTransSum     ' 디비에 등록할 합계금액
                        If PrintBarcodeNot_Opt = "True" Then
                            sBCode = HLeft(" ", 19, False)
                        Else
                            sBCode = HLeft(PcodeToBcode(DGTrade.Item(i, 12)), 19, False)  '바코드
                        End If
                        sPrdNm = HLeft(DGTrade.Item(i, 2), 19, False)          ' 상품명
                        If PrintNormNot_Opt = False Then
                            sPrdStan = HLeft(DGTrade.Item(i, 3), 19, False) ' 규격
                        Else
                            sPrdStan = ""
                        End If

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            print.PrnDef_TextPacketAddString(sPrdNm & Format(iBuySumCnt.ToString, "").PadLeft(3) & Format(iSalePrice, "#,##0.###").PadLeft(10) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            print.PrnDef_TextPacketAddString(sPrdStan & Format(iBuyCnt.ToString, "").PadLeft(3) & Format(iPrice, "#,##0.###").PadLeft(10) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            print.PrnDef_TextPacketAddString(sBCode & Format(iTransQty.ToString, "").PadLeft(3) & Format(iTransSum, "#,##0.###").PadLeft(10) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale4_Opt = "True" Then
                            print.PrnDef_TextPacketAddString(HLeft(DGTrade.Item(i, 2) & "/" & DGTrade.Item(i, 3), 19, False) & Format(iTransQty.ToString, "").PadLeft(3) & Format(iTransSum, "#,##0.###").PadLeft(10) & vbCrLf)
                        End If
                        If PrintDivLine_Opt = "True" Then
                            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)
                        End If
                        iRowCnt = iRowCnt + 1
                        If m_bPrintSpaceLine = True Then
                            If iRowCnt Mod 10 = 0 Then
                                print.PrnDef_TextPacketAddString(vbCrLf)
                            End If
                        End If

                    End If
                End If
                ' 10행 모듈 출력
                If (i Mod 10) = 0 Then
                    print.PrnDef_TextPacketSend()
                    bRtrn = print.PrnDef_PrintAndWaitComplete(50)
                    If (1 = bRtrn) Then
                        MessageBox.Show("No Paper")
                    ElseIf (2 = bRtrn) Then
                        MessageBox.Show("Ack Timerout")
                    ElseIf (3 = bRtrn) Then
                        MessageBox.Show("Response TimeOut")
                    End If

                End If
            Next i
            ' 합계 올림
            print.PrnDef_TextPacketAddString("소계(품목수량:" & (iItemCnt.ToString).PadLeft(2) & "건):" & Format(iSum, "#,##0.###").PadLeft(12) & vbCrLf)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            If ChkAT970Prt_BuyT1_Opt = "True" Then
                print.PrnDef_TextPacketAddString("정상매출액: " & Format(dOnce_DownBuy, "#,##0.###").PadLeft(20) & vbCrLf)
            End If

            If ChkAT970Prt_BuyT2_Opt = "True" Then
                print.PrnDef_TextPacketAddString("반품매출액: " & Format(dOnce_ReBuy, "#,##0.###").PadLeft(20) & vbCrLf)
            End If
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)
            If ChkAT970Prt_Total_Opt = "True" Then
                print.PrnDef_TextPacketSetOptions(stOptionTitle)
                print.PrnDef_TextPacketAddString("합계: " & Format(iSum, "#,##0.###").PadLeft(10) & vbCrLf)
                print.PrnDef_TextPacketSetOptions(stOptionDefault)
            End If
            '전미수
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                iMax_seq_no = Integer.MaxValue
                iMin_seq_no = 0
                For i = 0 To m_RowCount - 2
                    If DGTrade(i, 0) = "√" Then
                        If iMax_seq_no > Val(DGTrade(i, 1)) Then
                            iMax_seq_no = Val(DGTrade(i, 1))
                        End If
                        If iMin_seq_no < Val(DGTrade(i, 1)) Then
                            iMin_seq_no = Val(DGTrade(i, 1))
                        End If
                    End If
                Next i
                ' With no ticked rows, the smallest seq stays at Integer.MaxValue and is replaced
                ' by 99 before it goes into the query.
                If iMax_seq_no = Integer.MaxValue Then iMax_seq_no = 99
                ' A failure in this query is shown and printing continues, with dOmisu_sumTotal
                ' left as it was.
                Try
                    sSqlstr = ""
                    sSqlstr = sSqlstr & "SELECT sum(total) as total "
                    sSqlstr = sSqlstr & " FROM sale "
                    sSqlstr = sSqlstr & " WHERE ccode = '" & Me.txtCcode.Text.Replace("'", "''") & "'"
                    sSqlstr = sSqlstr & " AND seq < " & iMax_seq_no
                    GetSqlReader(sSqlstr, rs)
                    If Not rs Is Nothing Then
                        ' The sum query yields a single row; a NULL sum turns into an empty
                        ' string, which Val reads as 0.
                        While rs.Read
                            dOmisu_sumTotal = Val(rs("total").ToString)
                        End While
                    Else
                        dOmisu_sumTotal = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    rs.Close()
                End Try
            End If
            ' 출력 내부함수 호출
            Dim dComp As Double
            Dim iBuySum As Double
            iBuySum = 0
            dOmisu_sumDown = 0
            ' The payment shown as dComp comes from one of four helpers. Older layouts use
            ' NowInputPrice2. The newer sale layout calls the multi-seq helper only when the
            ' ticked rows span more than one seq value, and otherwise the single-seq helper.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    dComp = NowInputPrice2(Me.txtCcode.Text, iBuySum, dOmisu_sumDown)
                Else
                    ' iRowSeq is taken off the earlier-sales sum in the previous-balance and
                    ' current-balance lines below.
                    iRowSeq = NowInputPriceSeq(Me.txtCcode.Text, iMax_seq_no, iBuySum, dOmisu_sumDown)
                    If iMax_seq_no <> iMin_seq_no And iMax_seq_no < iMin_seq_no Then
                        dComp = NowInputPriceSeqMulti(Me.txtCcode.Text, iMax_seq_no, iMin_seq_no, iBuySum, dOmisu_sumDown)
                    Else
                        dComp = NowInputPriceSeqNow(Me.txtCcode.Text, iMax_seq_no, iBuySum, dOmisu_sumDown)
                    End If

                End If
            Else
                dComp = NowInputPrice2(Me.txtCcode.Text, iBuySum, dOmisu_sumDown)
            End If

            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)
            ' 입금액 
            If ChkAT970Prt_Remo_Opt = "True" Then
                print.PrnDef_TextPacketAddString("    입금액: " & Format(dComp, "#,##0.###").PadLeft(20) & vbCrLf)
            End If
            ' 전  미수액 ' 이건 전달 
            If ChkAT970Prt_Omisu_Opt = "True" Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    print.PrnDef_TextPacketAddString("전  미수액: " & Format(dOmisu_Balance, "#,##0.###").PadLeft(20) & vbCrLf)
                Else
                    ' Example: an opening balance of 100000, earlier-seq totals of 30000 and
                    ' iRowSeq of 10000 print a previous balance of 120000.
                    print.PrnDef_TextPacketAddString("전  미수액: " & Format(dOmisu_Balance + dOmisu_sumTotal - iRowSeq, "#,##0.###").PadLeft(20) & vbCrLf)
                End If
            End If
            ' 현  미수액(전미수-입금액)
            If ChkAT970Prt_Nmisu_Opt = "True" Then
                ' dOmisu_sumTotal is reused here for the current balance, so the previous-balance
                ' line above must be printed before it is overwritten.
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    ' Current balance = subtotal + opening balance - payment. For example, 3000 +
                    ' 100000 - 50000 gives 53000.
                    dOmisu_sumTotal = iSum + dOmisu_Balance - dComp
                Else
                    dOmisu_sumTotal = iSum + dOmisu_Balance - dComp + dOmisu_sumTotal - iRowSeq
                End If
                print.PrnDef_TextPacketAddString("현  미수액: " & Format(dOmisu_sumTotal, "#,##0.###").PadLeft(20) & vbCrLf)
            End If
            Dim sAccountNm As String

            ' The account number comes from the stored options, with an empty default.
            sAccountNm = GetOptionValue("AccountNum", "")

            If ChkAT970Prt_Bank_Opt = "True" Then
                print.PrnDef_TextPacketAddString("계좌  번호: " & sAccountNm & vbCrLf)
            End If
            ' 전표 메모 사용 시 출력
            If ChkAT970Prt_Memo_Opt = "True" Then
                ' The memo block, including its ruler, prints only when memo text exists.
                If PrintMemo_Opt <> "" Then
                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                    print.PrnDef_TextPacketAddString(PrintMemo_Opt & vbCrLf)
                End If
            End If
            ' 서명부분 사용시
            If ChkAT970Prt_Sign_Opt = "True" Then
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                print.PrnDef_TextPacketAddString(vbCrLf)
                print.PrnDef_TextPacketSetOptions(stOptionTitle)
                print.PrnDef_TextPacketAddString("서명" & vbCrLf)
                print.PrnDef_TextPacketSetOptions(stOptionDefault)
                print.PrnDef_TextPacketAddString(vbCrLf)
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            End If
            ' 공백 라인
            For i = 0 To Val(OPT_PrtBlank)
                print.PrnDef_TextPacketAddString(vbCrLf)
            Next
            ' The tail of the slip is sent last. Statuses 1 and 2 leave through Exit Sub, status 3
            ' falls through, and in every case the Finally below still runs and closes the reader.
            print.PrnDef_TextPacketSend()

            bRtrn = print.PrnDef_PrintAndWaitComplete(50)
            If (1 = bRtrn) Then
                MessageBox.Show("No Paper")
                Exit Sub
            ElseIf (2 = bRtrn) Then
                MessageBox.Show("Ack Timerout")
                Exit Sub
            ElseIf (3 = bRtrn) Then
                MessageBox.Show("Response TimeOut")
            End If
        Catch ex As System.Exception
            ' 예외가 발생한다.
            MessageBox.Show(ex.Message)
        Finally
            ' 성공, 실패에 관계없이 종료시 수행한다.
            If Not rs Is Nothing AndAlso Not rs.IsClosed Then rs.Close()
        End Try
    End Sub

End Class
