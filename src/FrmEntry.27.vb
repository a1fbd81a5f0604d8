' Builds a text preview of a trade slip for the customer code in txtCcode, using the rows of the
' DGTrade grid that carry a check mark. It first reads the own-office record (part 9) and then the
' customer record, and every printed line is passed to AddLog after txtPreview is cleared. The
' output runs in order: optional supplier and recipient headers, one group of detail lines per
' checked row, then totals, and for sales the paid amount and outstanding balances. When the table
' is sale and g_DBver is "002" or higher, the grid columns shift right by one, and the balance
' math switches to per-sequence figures. Any exception shows a message box and ends the preview,
' and the reader is closed in Finally.
Option Strict Off
Option Explicit On

Imports System
Imports System.Security
Imports System.Drawing.Color
Imports SF = TORLAREX.ModSerialPort
Imports System.Data.SqlServerCe
Imports System.Math
Imports TORLAREX.ModMain
Imports TORLAREX.ModString
Imports TORLAREX.ModFile

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region " User Code "
    'colindex Constant

#End Region

    Private Sub Print_Preview7700_Big2()
        ' One reader variable serves every query. Each branch closes it before the next
        ' GetSqlReader call reuses it, and the outer Finally closes whatever is still open.
        Dim rcd As SqlCeDataReader = Nothing
        Dim qty As Double
        Dim Total As Double
        Dim ColIndex As Integer
        Dim RowIndex As Integer
        ' sGongNum, vBoxBuyPrice and vUnitCnt are strings that receive Val results. Option Strict
        ' Off converts each Double to text, so a cell holding "1,200" ends up as "1200".
        Dim sGongNum As String
        Dim vBuyPrice As Double
        Dim vBoxBuyPrice As String
        Dim vUnitCnt As String
        Dim vPreNoIpgumAmt As Double
        Dim vNowNoIpgumAmt As Double
        Dim vPreSeqInputPrice As Double
        Dim vBarcord As String
        Dim vNowCcodeinput As Double
        Dim vLogicCcodeinput As Double

        Dim scbank As String

        Dim strSQL_Sub As String

        Try

            Dim str_i_compname As String, str_i_Boss As String, str_i_addr1 As String, str_i_addr2 As String, str_i_tel As String, str_i_saupNum As String
            Dim str_c_compname As String, str_c_Boss As String, str_c_addr1 As String, str_c_addr2 As String, str_c_tel As String
            Dim str_p_Damdang As String
            Dim CCSheetPrintStr1 As String, CCSheetPrintStr2 As String


            strSQL_Sub = ""
            strSQL_Sub = strSQL_Sub & "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            strSQL_Sub = strSQL_Sub & " FROM customer "
            strSQL_Sub = strSQL_Sub & " WHERE part= 9"

            ' A value of 0 means the office record is looked up by the session's g_nOcode. Any
            ' other value is used as the office code itself.
            If SelectGongOfficeCode_Opt = 0 Then
                strSQL_Sub = strSQL_Sub & " AND code = '" & g_nOcode & "' "
            Else
                strSQL_Sub = strSQL_Sub & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            Call GetSqlReader(strSQL_Sub, rcd)


            If rcd IsNot Nothing Then
                ' The result of Read is not checked. An empty result fails on the Item reads, and
                ' the outer Catch then shows the error and ends the preview.
                rcd.Read()
                str_p_Damdang = g_sUsernm
                str_i_compname = CStr(rcd.Item(0))
                str_i_Boss = CStr(rcd.Item(1))
                str_i_addr1 = CStr(rcd.Item(2))
                str_i_addr2 = CStr(rcd.Item(3))
                str_i_tel = CStr(rcd.Item(4))
                str_i_saupNum = CStr(rcd.Item(5))
                rcd.Close()
            Else
                ' If GetSqlReader leaves rcd as Nothing, the preview is abandoned before
                ' txtPreview is touched.
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            strSQL_Sub = ""
            strSQL_Sub = strSQL_Sub & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            strSQL_Sub = strSQL_Sub & " FROM customer "
            ' Single quotes are doubled, so a code that contains ' stays inside the SQL literal.
            strSQL_Sub = strSQL_Sub & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            strSQL_Sub = strSQL_Sub & " AND part <> 9 "

            Call GetSqlReader(strSQL_Sub, rcd)

            ' Here Read is checked, so an unknown customer code shows the message and exits before
            ' anything is written.
            If rcd IsNot Nothing AndAlso rcd.Read() Then
                str_c_compname = CStr(rcd.Item(0))
                str_c_Boss = CStr(rcd.Item(1))
                str_c_addr1 = CStr(rcd.Item(2))
                str_c_addr2 = CStr(rcd.Item(3))
                str_c_tel = CStr(rcd.Item(4))
                ' Previous outstanding is curn_baln_sale minus curn_baln_buy. For example, 150,000
                ' minus 30,000 gives 120,000. The Item values are Objects and are subtracted by
                ' late binding.
                vPreNoIpgumAmt = rcd.Item(6) - rcd.Item(5)
                rcd.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If
            txtPreview.Text = ""

            ' Each print option is compared with the text "True"; only a match adds the block.
            If ChkAT970Prt_Give_Opt = "True" Then
                Call AddLog("=======================")
                Call AddLog("                  공  급  자")
                Call AddLog("=======================")

                Call AddLog("공  급  자: " & str_i_compname)
                Call AddLog("사업자  NO: " & str_i_saupNum)
                Call AddLog("대  표  자: " & str_i_Boss)
                Call AddLog("담  당  자: " & str_p_Damdang)
                Call AddLog("담당자  HP: " & g_sUserhp)
                Call AddLog("주      소: " & str_i_addr1 & str_i_addr2)
                Call AddLog("전화  번호: " & str_i_tel)
            End If

            If ChkAT970Prt_Recive_Opt = "True" Then
                Call AddLog("=======================")
                Call AddLog("                  공급받는자")
                Call AddLog("=======================")

                Call AddLog("공급받는자: " & str_c_compname)
                Call AddLog("대  표  자: " & str_c_Boss)
                Call AddLog("주      소: " & str_c_addr1 & str_c_addr2)
                Call AddLog("전화  번호: " & str_c_tel)
            End If

            Call AddLog("=======================")
            '//tblnm이 'sale'이면 판매
            '//tblnm이 'buy'이면 구매

            If m_sTblnm = "sale" Then
                Call AddLog("                  판     매")
            Else
                Call AddLog("                  구     매")
            End If
            Call AddLog("=======================")
            ' The four Sale options choose the column-heading lines. Each heading matches the
            ' detail line that the same option writes for every checked row below.
            If ChkAT970Prt_Sale1_Opt = "True" Then
                Call AddLog("  상품명              낱개       단가")
            End If

            If ChkAT970Prt_Sale2_Opt = "True" Then
                Call AddLog("  규격                 박스       할인")
            End If

            If ChkAT970Prt_Sale3_Opt = "True" Then
                Call AddLog("  바코드              총수량    합계액")
            End If

            If ChkAT970Prt_Sale4_Opt = "True" Then
                Call AddLog("  상품명/규격           총수량    합계액")
            End If

            Call AddLog("-----------------------------------------")

            Dim vtotalSum As Double
            Dim vtotalSumplus As Double
            Dim vtotalSumMinus As Double
            Dim vCCSheetInputPrice As Double

            Total = 0
            vtotalSum = 0
            vtotalSumplus = 0
            vtotalSumMinus = 0
            vCCSheetInputPrice = 0

            Dim sPriceHiddenNot As String = PrintDangaNot_Opt
            Dim sQuantHiddenNot As String = PrintQutNot_Opt

            ' This first pass only counts checked rows, because the subtotal line needs the count.
            ' Both row loops stop at m_RowCount - 2, so the grid's last row is never read.
            Dim vTrueItemsCnt As Integer = 0
            For RowIndex = 0 To m_RowCount - 2
                ' A "√" in column 0 marks a row for printing; all other rows are skipped.
                If DGTrade.Item(RowIndex, 0) = "√" Then
                    vTrueItemsCnt = vTrueItemsCnt + 1
                End If
            Next RowIndex

            Dim TrueItemsCount As Integer = 0

            For RowIndex = 0 To m_RowCount - 2
                If DGTrade.Item(RowIndex, 0) = "√" Then
                    ' The older column layout is used for buy slips and for DB versions below
                    ' "002". The version check is a string comparison, so "001" takes this branch,
                    ' while "002" and "010" do not.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Commas are removed before Val. Val stops at the first non-numeric
                        ' character, so "1,200" would otherwise read as 1.
                        sGongNum = Val(DGTrade.Item(RowIndex, 4).ToString.Replace(",", ""))
                        vUnitCnt = Val(DGTrade.Item(RowIndex, 3).ToString.Replace(",", ""))
                        vBoxBuyPrice = Val(DGTrade.Item(RowIndex, 5).ToString.Replace(",", ""))
                        vBuyPrice = Val(DGTrade.Item(RowIndex, 6).ToString.Replace(",", ""))
                        qty = Val(DGTrade.Item(RowIndex, 7).ToString.Replace(",", ""))
                        Total = Val(DGTrade.Item(RowIndex, 8).ToString.Replace(",", ""))
                        ' When cbWhere is at index 0, only the printed quantity is zeroed. Total
                        ' still comes from the grid, so the sums are unaffected.
                        If cbWhere.SelectedIndex = 0 Then
                            qty = 0
                        End If


                        ' Positive totals build the normal sum, and zero or negative totals build
                        ' the returns sum, while vtotalSum takes both. For example, rows of 5,000
                        ' and -2,000 give 5,000, -2,000 and 3,000.
                        If Total > 0 Then
                            vtotalSumplus = vtotalSumplus + Total
                        Else
                            vtotalSumMinus = vtotalSumMinus + Total
                        End If
                        vtotalSum = vtotalSum + Total

                        ' When barcodes are hidden, a blank field still fills the 16-character
                        ' column, so the quantity and amount columns keep their alignment.
                        If PrintBarcodeNot_Opt = "True" Then
                            vBarcord = HLeft(" ", 16)
                        Else
                            vBarcord = HLeft(PcodeToBcode(DGTrade.Item(RowIndex, 11)), 16)
                        End If

                        CCSheetPrintStr1 = HLeft(DGTrade.Item(RowIndex, 1), 16)
                        ' Unlike the other flags, PrintNormNot_Opt is compared with the Boolean
                        ' False. When it is set, the spec column is printed empty.
                        If PrintNormNot_Opt = False Then
                            CCSheetPrintStr2 = HLeft(DGTrade.Item(RowIndex, 2), 16)
                        Else
                            CCSheetPrintStr2 = ""
                        End If


                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            ' Format with an empty pattern returns the string unchanged, and
                            ' PadLeft(2) right-aligns short counts only. The price uses
                            ' "#,##0.###", so 1234.5 prints as "1,234.5", padded to 15 characters.
                            Call AddLog(CCSheetPrintStr1 & Format(sGongNum.ToString(), "").PadLeft(2) & Format(vBuyPrice, "#,##0.###").PadLeft(15) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            Call AddLog(CCSheetPrintStr2 & Format(vUnitCnt.ToString(), "").PadLeft(2) & Format(qty, "#,##0.###").PadLeft(15) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            Call AddLog(vBarcord & Format(vBoxBuyPrice.ToString(), "").PadLeft(2) & Format(Total, "#,##0.###").PadLeft(15) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale4_Opt = "True" Then
                            ' Name and spec are joined into one 32-character field. The total is
                            ' padded to only 7 characters, so larger amounts extend the line.
                            Call AddLog(HLeft(DGTrade.Item(RowIndex, 1) & "/" & DGTrade.Item(RowIndex, 2), 32) & Format(vBoxBuyPrice.ToString(), "").PadLeft(2) & Format(Total, "#,##0.###").PadLeft(7) & vbCrLf)
                        End If

                        If PrintDivLine_Opt = "True" Then
                            Call AddLog("-----------------------------------------" & vbCrLf)
                        End If

                        TrueItemsCount = TrueItemsCount + 1

                        ' With m_bPrintSpaceLine set, a blank line follows every tenth printed
                        ' row, that is rows 10, 20 and so on.
                        If m_bPrintSpaceLine = True Then
                            If TrueItemsCount Mod 10 = 0 Then
                                Call AddLog(vbCrLf)
                            End If
                        End If
                    Else
                        ' In the newer layout, column 1 holds the seq. Every field therefore sits
                        ' one column further right: name in 2, spec in 3, barcode source in 12.
                        ' The cbWhere quantity rule does not apply in this branch.
                        sGongNum = Val(DGTrade.Item(RowIndex, 5).ToString.Replace(",", ""))
                        vUnitCnt = Val(DGTrade.Item(RowIndex, 4).ToString.Replace(",", ""))
                        vBoxBuyPrice = Val(DGTrade.Item(RowIndex, 6).ToString.Replace(",", ""))
                        vBuyPrice = Val(DGTrade.Item(RowIndex, 7).ToString.Replace(",", ""))
                        qty = Val(DGTrade.Item(RowIndex, 8).ToString.Replace(",", ""))
                        Total = Val(DGTrade.Item(RowIndex, 9).ToString.Replace(",", ""))

                        If Total > 0 Then
                            vtotalSumplus = vtotalSumplus + Total
                        Else
                            vtotalSumMinus = vtotalSumMinus + Total
                        End If
                        vtotalSum = vtotalSum + Total


                        If PrintBarcodeNot_Opt = "True" Then
                            vBarcord = HLeft(" ", 16)
                        Else
                            vBarcord = HLeft(PcodeToBcode(DGTrade.Item(RowIndex, 12)), 16)
                        End If

                        CCSheetPrintStr1 = HLeft(DGTrade.Item(RowIndex, 2), 16)
                        If PrintNormNot_Opt = False Then
                            CCSheetPrintStr2 = HLeft(DGTrade.Item(RowIndex, 3), 16)
                        Else
                            CCSheetPrintStr2 = ""
                        End If


                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            Call AddLog(CCSheetPrintStr1 & Format(sGongNum.ToString(), "").PadLeft(2) & Format(vBuyPrice, "#,##0.###").PadLeft(15))
                        End If

                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            Call AddLog(CCSheetPrintStr2 & Format(vUnitCnt.ToString(), "").PadLeft(2) & Format(qty, "#,##0.###").PadLeft(15) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            Call AddLog(vBarcord & Format(vBoxBuyPrice.ToString(), "").PadLeft(2) & Format(Total, "#,##0.###").PadLeft(15) & vbCrLf)
                        End If

                        If ChkAT970Prt_Sale4_Opt = "True" Then
                            Call AddLog(HLeft(DGTrade.Item(RowIndex, 2) & "/" & DGTrade.Item(RowIndex, 3), 32) & Format(vBoxBuyPrice.ToString(), "").PadLeft(2) & Format(Total, "#,##0.###").PadLeft(7) & vbCrLf)
                        End If

                        If PrintDivLine_Opt = "True" Then
                            Call AddLog("-----------------------------------------" & vbCrLf)
                        End If

                        TrueItemsCount = TrueItemsCount + 1

                        If m_bPrintSpaceLine = True Then
                            If TrueItemsCount Mod 10 = 0 Then
                                Call AddLog(vbCrLf)
                            End If
                        End If
                    End If

                End If
            Next RowIndex
            ' The item count comes from the first pass and is padded to two characters. The amount
            ' is the signed sum of all printed totals.
            Call AddLog("소계(품목수량:" & vTrueItemsCnt.ToString.PadLeft(2) & "건):" & Format(vtotalSum, "#,##0.###").PadLeft(12) & vbCrLf)

            Call AddLog("=======================")

            ' The label switches between sales and purchases, but both show the positive-total
            ' sum.
            If ChkAT970Prt_BuyT1_Opt = "True" Then
                If m_sTblnm = "sale" Then
                    Call AddLog("정상매출액: " & Format(vtotalSumplus, "#,##0.###"))
                Else
                    Call AddLog("정상매입액: " & Format(vtotalSumplus, "#,##0.###"))
                End If
            End If

            If ChkAT970Prt_BuyT2_Opt = "True" Then
                If m_sTblnm = "sale" Then
                    Call AddLog("반품매출액: " & Format(vtotalSumMinus, "#,##0.###"))
                Else
                    Call AddLog("반품매입액: " & Format(vtotalSumMinus, "#,##0.###"))
                End If

            End If

            Call AddLog("-----------------------------------------")

            If ChkAT970Prt_Total_Opt = "True" Then
                Call AddLog("합계: " & Format(vtotalSum, "#,##0.###"))
            End If

            Dim ckseq As Double
            Dim vckMiSuSeq As Integer
            Dim vckMiSuSeqMuilti As Integer
            ' This finds the lowest and highest seq among the checked rows, taken from column 1 of
            ' the newer layout. When no row is checked, the minimum stays 99.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' The minimum starts at Integer.MaxValue so the first checked seq replaces it, and
                ' the maximum starts at 0. For example, checked seqs 3, 5 and 4 give a minimum of
                ' 3 and a maximum of 5.
                vckMiSuSeq = Integer.MaxValue
                vckMiSuSeqMuilti = 0

                For RowIndex = 0 To m_RowCount - 2
                    If DGTrade.Item(RowIndex, 0) = "√" Then
                        If vckMiSuSeq > Val(DGTrade.Item(RowIndex, 1)) Then
                            vckMiSuSeq = CInt(Val(DGTrade.Item(RowIndex, 1)))
                        End If
                        If vckMiSuSeqMuilti < Val(DGTrade.Item(RowIndex, 1)) Then
                            vckMiSuSeqMuilti = CInt(Val(DGTrade.Item(RowIndex, 1)))
                        End If
                    End If
                Next
                If vckMiSuSeq = Integer.MaxValue Then
                    vckMiSuSeq = 99
                End If
                ' A failure inside this inner Try only shows its message. The preview goes on with
                ' ckseq still at 0.
                Try

                    strSQL_Sub = ""
                    strSQL_Sub = strSQL_Sub & "SELECT sum(total) as total "
                    strSQL_Sub = strSQL_Sub & " FROM sale "
                    strSQL_Sub = strSQL_Sub & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' This sums the totals of the customer's sale rows whose seq is below the
                    ' lowest checked seq. With a minimum of 3, seqs 1 and 2 are counted.
                    strSQL_Sub = strSQL_Sub & " AND seq < " & vckMiSuSeq

                    Call GetSqlReader(strSQL_Sub, rcd)


                    If rcd IsNot Nothing Then
                        ' SUM over no rows yields NULL. Its ToString is an empty string, and Val
                        ' turns that into 0.
                        While rcd.Read
                            ckseq = Val(rcd.Item("total").ToString())
                        End While
                    Else
                        ckseq = 0
                    End If
                Catch ey As Exception
                    MessageBox.Show(ey.Message)
                Finally
                    ' Closing the reader here means the outer Finally sees IsClosed and does not
                    ' close it again.
                    If rcd IsNot Nothing Then rcd.Close()
                End Try
            End If


            ' Both values start at 0 before they are passed to whichever NowInputPrice function
            ' runs below.
            vNowCcodeinput = 0
            vLogicCcodeinput = 0

            ' The option value is used directly as the condition. Option Strict Off converts it to
            ' Boolean.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                '회원정보 - 현입금액설정(기본금액) 체크시 전표 순번 입금액 반영

                If m_sTblnm = "sale" And g_DBver >= "002" Then

                    ' vPreSeqInputPrice is set only in this branch. It stays 0 otherwise, and it
                    ' is used only by the sale-and-"002" balance formulas below.
                    vPreSeqInputPrice = NowInputPriceSeq(txtCcode.Text, vckMiSuSeq, vNowCcodeinput, vLogicCcodeinput)


                    ' When the checked rows span several seqs, the Multi call gets both bounds,
                    ' and a single seq uses the Now call. With no checked row, the minimum is 99
                    ' and the maximum is 0, so the Now call receives 99.
                    If vckMiSuSeq <> vckMiSuSeqMuilti And vckMiSuSeq < vckMiSuSeqMuilti Then
                        vCCSheetInputPrice = NowInputPriceSeqMulti(txtCcode.Text, vckMiSuSeq, vckMiSuSeqMuilti, vNowCcodeinput, vLogicCcodeinput)
                    Else
                        vCCSheetInputPrice = NowInputPriceSeqNow(txtCcode.Text, vckMiSuSeq, vNowCcodeinput, vLogicCcodeinput)
                    End If

                Else
                    ' Buy slips and databases before "002" take the paid amount without any seq
                    ' bounds.
                    vCCSheetInputPrice = NowInputPrice2(txtCcode.Text, vNowCcodeinput, vLogicCcodeinput)

                End If

            Else
                vCCSheetInputPrice = NowInputPrice2(txtCcode.Text, vNowCcodeinput, vLogicCcodeinput)
            End If

            ' The paid amount, the balances and the account number are printed only for sales.
            If m_sTblnm = "sale" Then
                Call AddLog("-----------------------------------------")

                If ChkAT970Prt_Remo_Opt = "True" Then
                    Call AddLog("입금액: " & Format(vCCSheetInputPrice, "#,##0.###"))
                End If

                If ChkAT970Prt_Omisu_Opt = "True" Then
                    If m_sTblnm = "sale" And g_DBver >= "002" Then
                        ' Previous outstanding adds earlier-seq sales and subtracts their
                        ' payments. For example, 120,000 + 50,000 - 30,000 prints 140,000.
                        Call AddLog("전  미수액: " & Format(vPreNoIpgumAmt + ckseq - vPreSeqInputPrice, "#,##0.###"))
                    Else
                        Call AddLog("전  미수액: " & Format(vPreNoIpgumAmt, "#,##0.###"))
                    End If
                End If

                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If m_sTblnm = "sale" And g_DBver >= "002" Then
                        ' Current outstanding is the subtotal plus the previous outstanding minus
                        ' the paid amount. For example, in the older path 3,000 + 120,000 - 20,000
                        ' gives 103,000. The newer path also adds ckseq and subtracts
                        ' vPreSeqInputPrice.
                        vNowNoIpgumAmt = vtotalSum + vPreNoIpgumAmt - vCCSheetInputPrice + ckseq - vPreSeqInputPrice
                    Else
                        vNowNoIpgumAmt = vtotalSum + vPreNoIpgumAmt - vCCSheetInputPrice
                    End If
                    Call AddLog("현  미수액: " & Format(vNowNoIpgumAmt, "#,##0.###"))
                End If

                ' The account number is read on every sale preview, even when the bank line is not
                ' printed.
                scbank = GetOptionValue("AccountNum", "")

                If ChkAT970Prt_Bank_Opt = "True" Then
                    Call AddLog("계좌  번호: " & scbank)
                End If
            End If

            If ChkAT970Prt_Memo_Opt = "True" Then
                ' An empty memo prints nothing, not even its separator line.
                If PrintMemo_Opt <> "" Then
                    Call AddLog("=======================")
                    Call AddLog(PrintMemo_Opt)
                End If
            End If

            If ChkAT970Prt_Sign_Opt = "True" Then
                Call AddLog("=======================")
                Call AddLog(" ")
                Call AddLog("서명 : ")
                Call AddLog(" ")
                Call AddLog("=======================")
            End If

            ' The loop runs from 0, so it adds Val(OPT_PrtBlank) + 1 blank lines. "3" gives four
            ' lines, and empty or non-numeric text gives one line.
            For ColIndex = 0 To Val(OPT_PrtBlank)
                Call AddLog(" ")
            Next ColIndex

            Exit Sub
        Catch Exx As Exception
            MessageBox.Show(Exx.Message)
            Exit Sub
        Finally
            ' Finally also runs on the early Exit Sub paths. The IsClosed check skips readers that
            ' the branches above already closed.
            If rcd IsNot Nothing AndAlso Not rcd.IsClosed Then rcd.Close()
        End Try

    End Sub

End Class
