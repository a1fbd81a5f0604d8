' Builds a plain-text trade statement for the customer in txtCcode and writes it line by line into
' txtPreview through AddLog. Header data comes from two customer queries: the company's own row
' (part 9), then the counterpart row, which also yields the earlier balance. Checked rows of
' DGTrade are then summed into sale and return totals and printed according to the print options.
' For sale data with g_DBver at or above "002", the seq range of the checked rows selects which
' payment routine runs and how the previous balance is adjusted. The outstanding amount follows
' from those figures.
Imports System.Data.SqlServerCe
Imports System.IO.Ports
Imports System.Globalization.CultureInfo
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region " Windows Form 디자이너에서 생성한 코드 "

#End Region

#Region "my function"
    ''' <summary>
    ''' The statement is built only as text through AddLog and is not sent to m_Printer here.
    ''' read_sql and drread are reused by every query, so each reader is closed before the next
    ''' GetSqlReader call, and the outer Finally closes whichever one is still open.
    ''' </summary>
    Private Sub Print_Preview1300_Big_DC()
        Dim m_Printer As New Bluebird.BIP.Printer.Printer      ' 프린터 클래스 변수선언
        Dim read_sql As String                                   ' SQL 명령어 입력
        Dim drread As SqlCeDataReader = Nothing                  ' 데이터 테이블 Read 변수
        Dim Rowindex As Integer

        ' The wc_ fields first hold the company's own details and are then overwritten with the
        ' counterpart's, so the own block must be printed before the second query runs.
        Dim wc_ceoname As String, wc_addr1, wc_addr2, wc_telno, wc_UserId As String
        Dim wc_compname, wc_telno1, wc_sanonum As String
        ' Previous balance as seen from the side chosen in cbWhere.
        Dim baln_old As Double

        Dim sql_buy As String = ""
        Dim sql_days As String = ""
        Dim PrtBuf(2) As Byte

        ' totnomaljul is the net of all checked amounts, SaleTot the positive ones and BackTot the
        ' zero or negative ones.
        Dim totnomaljul As Double
        Dim SaleTot As Double
        Dim BackTot As Double
        Dim toteawon As Double
        Dim i_total As Double
        Dim Total_Baln As Double
        Dim dblCashTot As Double

        Dim m_DangaNot As String
        Dim m_QutNot As String
        Dim Gubun As String
        Dim strgojeUntJul As String = ""
        Dim iGabdan As Integer

        ' Largest seq among the checked rows, paired with iSeqFirstInput as the smallest.
        Dim iMaxrowIndex As Integer = 0
        Dim iSeqFirstInput As Integer
        ' Sum of sale totals for this customer with seq below the first checked seq.
        Dim iBeforeMonay2 As Double
        Dim BalnSaleAmt As Double
        Dim nowinamt As Double
        Dim EpsnBojulAmt As Double
        Dim LateAmt As Double
        Dim GojeMulAmt As Double
        Dim saup_acc As String

        Try
            read_sql = ""
            read_sql = "SELECT compname, ceoname, addr1, addr2, telno1, compsn " & _
                       " FROM customer " & _
                       " WHERE part= 9"
            ' An option value of 0 falls back to the logged-in office code g_nOcode.
            If SelectGongOfficeCode_Opt = 0 Then
                read_sql = read_sql & " AND code = '" & modMain.g_nOcode & "' "
            Else
                read_sql = read_sql & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If
            ' GetSqlReader fills drread. When it comes back as Nothing, the method shows a message
            ' and stops before anything is printed.
            GetSqlReader(read_sql, drread)
            If Not drread Is Nothing Then
                ' The result of Read is not checked. If no row matches, reading the fields throws,
                ' and the outer Catch ends the method with a message.
                drread.Read()
                wc_UserId = modMain.g_sUsernm
                wc_compname = drread(0)
                wc_ceoname = drread(1)
                wc_addr1 = drread(2)
                wc_addr2 = drread(3)
                wc_telno = drread(4)
                wc_sanonum = drread(5)
                drread.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' Clears the preview so that the AddLog calls start from an empty text.
            txtPreview.Text = ""

            '1200dpi-80mm
            AddLog("              " & m_sPrintTitle)
            AddLog(" ")
            AddLog("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm"))

            AddLog("=======================")
            ' With index 1 the own company is labelled as the receiver and the counterpart as the
            ' supplier, and with any other index the roles are swapped. The same test also flips
            ' the sign of baln_old and chooses between the 미불 and 미수 labels.
            If cbWhere.SelectedIndex = 1 Then
                AddLog("                  공급받는자")
            Else
                AddLog("                   공  급  자")
            End If
            AddLog("=======================")
            If cbWhere.SelectedIndex = 1 Then
                AddLog("공급받는자: " & wc_compname)
            Else
                AddLog("공  급  자: " & wc_compname)
            End If
            AddLog("사업자  NO: " & wc_sanonum)
            AddLog("대  표  자: " & wc_ceoname)
            AddLog("담  당  자: " & wc_UserId)
            AddLog("담당자  HP: " & modMain.g_sUserhp)
            AddLog("주      소: " & wc_addr1 & wc_addr2)
            AddLog("전화  번호: " & wc_telno)


            read_sql = ""
            read_sql = "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale " & _
                       " FROM customer " & _
                       " WHERE code = '" & txtCcode.Text.Replace("'", "''") & "'"
            ' Excludes the own-company row, which has part 9.
            read_sql = read_sql & " AND part <> 9 "
            GetSqlReader(read_sql, drread)
            If Not drread Is Nothing Then
                drread.Read()
                wc_compname = drread(0)  ' 상호 or 이름
                wc_ceoname = drread(1)   ' 대표자
                wc_addr1 = drread(2)     ' 주소1
                wc_addr2 = drread(3)     ' 주소2
                wc_telno1 = drread(4)    ' 전화번호
                ' Example: curn_baln_buy 70,000 and curn_baln_sale 30,000 give 40,000 with index
                ' 1, and -40,000 otherwise.
                If cbWhere.SelectedIndex = 1 Then
                    baln_old = drread(5) - drread(6)
                Else
                    baln_old = drread(6) - drread(5)
                End If
                drread.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            If cbWhere.SelectedIndex = 1 Then
                AddLog("=======================")
                AddLog("                   공  급  자")
                AddLog("=======================")
                AddLog("공  급  자: " & wc_compname)
            Else
                AddLog("=======================")
                AddLog("                  공급받는자")
                AddLog("=======================")
                AddLog("공급받는자: " & wc_compname)
            End If
            AddLog("대  표  자: " & wc_ceoname)
            AddLog("주      소: " & wc_addr1 & wc_addr2)
            AddLog("전화  번호: " & wc_telno1)
            AddLog(" ")
            AddLog("=======================")
            If m_sTblnm = "sale" Then
                AddLog("                    판      매")
            Else
                AddLog("                    구      매")
            End If
            AddLog("=======================")
            AddLog("  상품명/규격           수량      단가   ")
            AddLog("  바코드                          금액   ")
            '1200  80mm col=40
            AddLog("-----------------------------------------")

            '--------------------
            totnomaljul = 0
            BackTot = 0
            SaleTot = 0
            toteawon = 0

            m_DangaNot = modMain.PrintDangaNot_Opt
            m_QutNot = modMain.PrintQutNot_Opt

            iGabdan = 0
            For Rowindex = 0 To m_RowCount - 2
                If DGTrade.Item(Rowindex, 0) = "√" Then iGabdan = iGabdan + 1
            Next


            ' Visits indexes 0 to m_RowCount-2, so the last grid row is never printed. Unchecked
            ' rows are skipped.
            For Rowindex = 0 To m_RowCount - 2
                If DGTrade.Item(Rowindex, 0) = "√" Then  ' 출력할 상품인지 체크한다.
                    ' In this layout every column sits one to the right of the other layout, with
                    ' seq in column 1, the name in 2, the spec in 3, the amount in 9 and the flag
                    ' in 15.
                    If m_sTblnm = "sale" And g_DBver >= "002" Then
                        ' A cell reading "0" is replaced by 1. For example, "0" prints as 1, while
                        ' "2,500" loses its comma and becomes 2500.
                        dblCashTot = IIf(Trim(dgtrade.item(Rowindex, 6).ToString.Replace(",", "")) = "0", "1", dgtrade.item(Rowindex, 6).ToString.Replace(",", ""))
                        Total_Baln = Trim(DGTrade.Item(Rowindex, 7).ToString.Replace(",", ""))
                        i_total = Trim(DGTrade.Item(Rowindex, 8).ToString.Replace(",", ""))
                        toteawon = Trim(DGTrade.Item(Rowindex, 9).ToString.Replace(",", ""))
                        ' Example: amounts 12,000 and -3,000 give SaleTot 12,000, BackTot -3,000
                        ' and totnomaljul 9,000. A zero amount counts toward BackTot.
                        If toteawon > 0 Then
                            SaleTot = SaleTot + toteawon
                        Else
                            BackTot = BackTot + toteawon
                        End If
                        totnomaljul = totnomaljul + toteawon
                        Gubun = DGTrade.Item(Rowindex, 15)
                        ' An empty or "0" flag marks the name with a leading "*" unless the
                        ' ChkStarOpt option is turned off.
                        If Gubun = "" Or Gubun = "0" Then
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                strgojeUntJul = "*" & DGTrade.Item(Rowindex, 2)
                            Else
                                strgojeUntJul = DGTrade.Item(Rowindex, 2)
                            End If
                        Else
                            strgojeUntJul = DGTrade.Item(Rowindex, 2)
                        End If
                        ' The spec column is appended after a slash unless PrintNormNot_Opt is
                        ' set.
                        If PrintNormNot_Opt = False Then
                            strgojeUntJul = strgojeUntJul & "/" & DGTrade.Item(Rowindex, 3)
                        End If

                        ' Both options "False" print the dblCashTot value and the amount. Only
                        ' m_QutNot "True" prints the amount alone. Both "True" print just the
                        ' name. Only m_DangaNot "True" prints just the dblCashTot value.
                        If m_DangaNot = "False" Then
                            If m_QutNot = "False" Then
                                AddLog(strgojeUntJul)
                                AddLog("                               " & Format(dblCashTot, "") & "   " & Format(toteawon, "#,##0.###"))
                            Else
                                AddLog(strgojeUntJul)
                                AddLog(Format(toteawon, "#,##0.###"))
                            End If
                        Else
                            If m_QutNot = "True" Then
                                AddLog(strgojeUntJul)
                            Else
                                AddLog(strgojeUntJul)
                                AddLog("                               " & Format(dblCashTot, ""))
                            End If
                        End If

                    Else
                        ' Same handling as above, with the name in column 1, the amount in 8 and
                        ' the flag in 14.
                        dblCashTot = IIf(Trim(dgtrade.item(Rowindex, 5).ToString.Replace(",", "")) = "0", "1", dgtrade.item(Rowindex, 5).ToString.Replace(",", ""))
                        Total_Baln = Trim(DGTrade.Item(Rowindex, 6).ToString.Replace(",", ""))
                        i_total = Trim(DGTrade.Item(Rowindex, 7).ToString.Replace(",", ""))
                        toteawon = Trim(DGTrade.Item(Rowindex, 8).ToString.Replace(",", ""))
                        If toteawon > 0 Then
                            SaleTot = SaleTot + toteawon
                        Else
                            BackTot = BackTot + toteawon
                        End If
                        totnomaljul = totnomaljul + toteawon
                        Gubun = DGTrade.Item(Rowindex, 14)
                        If Gubun = "" Or Gubun = "0" Then
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                strgojeUntJul = "*" & DGTrade.Item(Rowindex, 1)
                            Else
                                strgojeUntJul = DGTrade.Item(Rowindex, 1)
                            End If
                        Else
                            strgojeUntJul = DGTrade.Item(Rowindex, 1)
                        End If
                        If PrintNormNot_Opt = False Then
                            strgojeUntJul = strgojeUntJul & "/" & DGTrade.Item(Rowindex, 2)
                        End If
                        If m_DangaNot = "False" Then
                            If m_QutNot = "False" Then
                                AddLog(strgojeUntJul)
                                AddLog("                               " & Format(dblCashTot, "") & "   " & Format(toteawon, "#,##0.###"))
                            Else
                                AddLog(strgojeUntJul)
                                AddLog(Format(toteawon, "#,##0.###"))
                            End If
                        Else
                            If m_QutNot = "True" Then
                                AddLog(strgojeUntJul)
                            Else
                                AddLog(strgojeUntJul)
                                AddLog("                               " & Format(dblCashTot, ""))
                            End If
                        End If
                    End If
                End If
            Next

            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' The first checked row sets the smallest seq. With no checked rows it is set to 99
                ' and the largest seq stays 0.
                iSeqFirstInput = Integer.MaxValue
                iMaxrowIndex = 0
                For Rowindex = 0 To m_RowCount - 2
                    If DGTrade.Item(Rowindex, 0) = "√" Then  ' 출력할 상품인지 체크한다.
                        ' Example: checked seqs 3 and 5 give 3 as the first seq and 5 as the
                        ' largest, which later selects the multi-seq payment call.
                        If iSeqFirstInput > Val(DGTrade.Item(Rowindex, 1)) Then iSeqFirstInput = Val(DGTrade.Item(Rowindex, 1))
                        If iMaxrowIndex < Val(DGTrade.Item(Rowindex, 1)) Then iMaxrowIndex = Val(DGTrade.Item(Rowindex, 1))
                    End If
                Next
                If iSeqFirstInput = Integer.MaxValue Then iSeqFirstInput = 99
                Try
                    read_sql = ""
                    read_sql = read_sql & "SELECT sum(total) as total "
                    read_sql = read_sql & " FROM sale "
                    read_sql = read_sql & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' The loop keeps the last value read. A NULL sum becomes an empty string, and
                    ' Val turns that into 0.
                    read_sql = read_sql & " AND seq < " & iSeqFirstInput
                    GetSqlReader(read_sql, drread)
                    If Not drread Is Nothing Then
                        While drread.Read()
                            iBeforeMonay2 = Val((drread("total")).ToString)
                        End While
                    Else
                        iBeforeMonay2 = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    drread.Close()
                End Try
            End If

            nowinamt = 0
            EpsnBojulAmt = 0
            ' The result of the payment routine becomes LateAmt, printed as 총입금액. nowinamt and
            ' EpsnBojulAmt start at 0 and are passed in, and whatever they hold afterwards is
            ' printed as 입금액 and 할인액.
            If GetOptionValue("ChkSeqInputPrice", "True") = True Then
                If m_sTblnm = "sale" And g_DBver >= "002" Then
                    BalnSaleAmt = NowInputPriceSeq(txtCcode.Text, iSeqFirstInput, nowinamt, EpsnBojulAmt)
                    ' If the first and largest seq are equal, only that seq is used. If first is
                    ' below largest, the range from first to largest is used. Otherwise, including
                    ' the no-checked-rows case of 99 against 0, the single-seq call runs.
                    If iSeqFirstInput = iMaxrowIndex Then
                        LateAmt = NowInputPriceSeqNow(txtCcode.Text, iSeqFirstInput, nowinamt, EpsnBojulAmt)
                    Else
                        If iSeqFirstInput < iMaxrowIndex Then
                            LateAmt = NowInputPriceSeqMulti(txtCcode.Text, iSeqFirstInput, iMaxrowIndex, nowinamt, EpsnBojulAmt)
                        Else
                            LateAmt = NowInputPriceSeqNow(txtCcode.Text, iSeqFirstInput, nowinamt, EpsnBojulAmt)
                        End If
                    End If
                Else
                    ' Purchase data, older database versions and a disabled ChkSeqInputPrice
                    ' option all use NowInputPrice2, which has no seq arguments.
                    LateAmt = NowInputPrice2(txtCcode.Text, nowinamt, EpsnBojulAmt)
                End If
            Else
                LateAmt = NowInputPrice2(txtCcode.Text, nowinamt, EpsnBojulAmt)
            End If

            AddLog("-----------------------------------------")
            ' Subtotal and grand total both show totnomaljul, the net of sales and returns.
            AddLog("소      계: " & Format(totnomaljul, "#,##0.###"))
            AddLog("=======================")
            If m_sTblnm = "sale" Then
                AddLog("정상매출액: " & Format(SaleTot, "#,##0.###"))
                AddLog("반품매출액: " & Format(BackTot, "#,##0.###"))
            Else
                AddLog("정상매입액: " & Format(SaleTot, "#,##0.###"))
                AddLog("반품매입액: " & Format(BackTot, "#,##0.###"))
            End If


            AddLog("-----------------------")

            AddLog("총합  계액: " & Format(totnomaljul, "#,##0.###"))
            ' The payment and balance block prints for sales always, and for purchases only when
            ' ChkMibulUse is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                AddLog("    입금액: " & Format(nowinamt, "#,##0.###"))
                AddLog("    할인액: " & Format(EpsnBojulAmt, "#,##0.###"))
                AddLog("  총입금액: " & Format(LateAmt, "#,##0.###"))
                ' Only sale data with g_DBver at or above "002" adjusts the previous balance by
                ' the earlier-seq sums.
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    If cbWhere.SelectedIndex = 1 Then
                        AddLog("전  미불액: " & Format(baln_old, "#,##0.###"))
                    Else
                        AddLog("전  미수액: " & Format(baln_old, "#,##0.###"))
                    End If
                    ' Example: totnomaljul 50,000, baln_old 20,000 and LateAmt 30,000 give 40,000
                    ' outstanding.
                    GojeMulAmt = totnomaljul + baln_old - LateAmt
                Else
                    ' Example: baln_old 20,000, iBeforeMonay2 10,000 and BalnSaleAmt 5,000 print
                    ' 25,000. With totnomaljul 50,000 and LateAmt 30,000, the current amount
                    ' becomes 45,000.
                    AddLog("전  미수액: " & Format(baln_old + iBeforeMonay2 - BalnSaleAmt, "#,##0.###"))
                    GojeMulAmt = totnomaljul + baln_old - LateAmt + iBeforeMonay2 - BalnSaleAmt
                End If

                If cbWhere.SelectedIndex = 1 Then
                    AddLog("현  미불액: " & Format(GojeMulAmt, "#,##0.###"))
                Else
                    AddLog("현  미수액: " & Format(GojeMulAmt, "#,##0.###"))
                End If
                ' The account number comes from the AccountNum option and prints empty when that
                ' option is unset.
                saup_acc = GetOptionValue("AccountNum", "")
                AddLog("계좌  번호: " & saup_acc)
            End If

            '----------하단부 메모
            If Not PrintMemo_Opt = "" Then
                AddLog("=======================")
                AddLog(PrintMemo_Opt)
            End If
            AddLog("=======================")
            AddLog(" ")
            AddLog("서명 : ")
            AddLog(" ")
            AddLog("=======================")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Covers exceptions thrown while a reader was still open. A reader already closed on
            ' the normal path is left alone.
            If Not drread Is Nothing AndAlso Not drread.IsClosed Then drread.Close()
        End Try

    End Sub
#End Region

End Class
