' Builds a text receipt preview for the trading partner whose code is in txtCcode. It reads two
' customer rows: the operator's own business (part 9) and the partner (any part except 9). Then it
' writes a header where cbWhere decides which side is labelled supplier and which recipient, and
' three lines for each checked grid row. It keeps running totals of the amounts and ends with
' payments, previous and current outstanding balances, the memo and a signature block. When the
' table is sale and g_DBver is "002" or later, the grid columns shift right by one because column
' 1 then holds a sequence number.
Imports System
Imports System.Data.SqlServerCe
Imports System.Data.SqlServerCe.SqlCeException

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    Private Sub Print_Preview1300_Box()
        ' Receives the payment total returned by whichever NowInputPrice helper runs below, and is
        ' subtracted when the current balance is worked out.
        Dim m As Double
        Dim aPrice As Double
        Dim IPrice As Double
        Dim TPrice As Double
        Dim ccode As String
        Dim cnt As Integer
        Dim sItemName As String
        Dim cPrice As Double, cQty As Double, cRate As Double
        Dim bImage() As Byte = New Byte(2) {}

        Dim szBuf_telno1 As String
        Dim szBuf_telno2 As String
        Dim szBuf_telno3 As String

        Dim szBuf_Addr1 As String
        Dim szBuf_Addr2 As String
        Dim szBuf_Addr3 As String
        Dim szBuf_Addr4 As String

        Dim szBuf_ceo1 As String
        Dim szBuf_ceo2 As String
        Dim szBuf_ceo3 As String

        Dim szBuf_compname1 As String
        Dim szBuf_compname2 As String
        Dim szBuf_compname3 As String

        Dim m_Compnum As String

        ' Previous balance of the partner, signed by cbWhere from the partner's buy and sale
        ' balance columns.
        Dim CurnBaln As Double
        ccode = ""
        Dim sSql As String
        Dim sqlDR As SqlCeDataReader = Nothing
        ' Any exception ends the preview with a message and keeps whatever lines were already written.
        Try
            sSql = ""
            sSql = sSql & "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            sSql = sSql & " FROM customer "
            ' The operator's own business is the customer row with part 9, so the partner query
            ' below excludes part 9.
            sSql = sSql & " WHERE part= 9" 'Part=9 DB 운영자 사업장
            ' An office-code option of 0 falls back to g_nOcode, and any other value picks that
            ' office's row instead.
            If SelectGongOfficeCode_Opt = 0 Then
                sSql = sSql & " AND code = '" & g_nOcode & "' "
            Else
                sSql = sSql & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If


            ' GetSqlReader fills sqlDR. When it leaves it Nothing, the preview stops with a
            ' message before anything is written.
            GetSqlReader(sSql, sqlDR)
            If sqlDR IsNot Nothing Then
                ' Only the first row is read, and its six columns are copied into the
                ' operator-side buffers. The contact person and phone come from the logged-in
                ' user, not the database.
                sqlDR.Read()
                szBuf_ceo1 = g_sUsernm '담당자..
                szBuf_compname3 = CStr(sqlDR.Item(0))
                szBuf_ceo3 = CStr(sqlDR.Item(1))  '대표자
                szBuf_Addr2 = CStr(sqlDR.Item(2))
                szBuf_Addr3 = CStr(sqlDR.Item(3))
                szBuf_telno2 = CStr(sqlDR.Item(4))
                m_Compnum = CStr(sqlDR.Item(5))
                sqlDR.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            sSql = ""
            sSql = sSql & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sSql = sSql & " FROM customer "
            ' Single quotes in the typed code are doubled so the value stays inside the SQL string
            ' literal.
            sSql = sSql & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sSql = sSql & " AND part <> 9 " 'Part=9 DB 운영자 사업장
            GetSqlReader(sSql, sqlDR)
            If sqlDR IsNot Nothing Then
                sqlDR.Read()
                szBuf_compname2 = CStr(sqlDR.Item(0))
                szBuf_ceo2 = CStr(sqlDR.Item(1))  '대표자
                szBuf_Addr1 = CStr(sqlDR.Item(2))
                szBuf_Addr4 = CStr(sqlDR.Item(3))
                szBuf_telno3 = CStr(sqlDR.Item(4))

                If cbWhere.SelectedIndex = 1 Then
                    ' The two balances come back as Object and are subtracted late-bound. For
                    ' example, with curn_baln_buy 500,000 and curn_baln_sale 200,000, index 1
                    ' gives 300,000 and any other index gives −300,000.
                    CurnBaln = sqlDR.Item(5) - sqlDR.Item(6)
                Else
                    CurnBaln = sqlDR.Item(6) - sqlDR.Item(5)
                End If
                sqlDR.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If


            ' The preview is cleared first so the lines that follow start a fresh receipt.
            txtPreview.Text = ""

            AddLog("              " & m_sPrintTitle)
            AddLog(" ")
            AddLog("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm"))
            ' Index 1 labels the operator as recipient and the partner as supplier. Any other
            ' index reverses the two, and the same choice later picks the 미불/미수 balance labels.
            If cbWhere.SelectedIndex = 1 Then
                AddLog("=======================")
                AddLog("                  공급받는자")
                AddLog("=======================")
                AddLog("공급받는자: " & szBuf_compname3)
            Else
                AddLog("=======================")
                AddLog("                   공  급  자")
                AddLog("=======================")
                AddLog("공  급  자: " & szBuf_compname3)
            End If
            AddLog("사업자  NO: " & m_Compnum)
            AddLog("대  표  자: " & szBuf_ceo3)
            AddLog("담  당  자: " & szBuf_ceo1)
            AddLog("담당자  HP: " & g_sUserhp)
            AddLog("주      소: " & szBuf_Addr2 & szBuf_Addr3)
            AddLog("전화  번호: " & szBuf_telno2)
            If cbWhere.SelectedIndex = 1 Then
                AddLog("=======================")
                AddLog("                   공  급  자")
                AddLog("=======================")
                AddLog("공  급  자: " & szBuf_compname2)
            Else
                AddLog("=======================")
                AddLog("                  공급받는자")
                AddLog("=======================")
                AddLog("공급받는자: " & szBuf_compname2)
            End If
            AddLog("대  표  자: " & szBuf_ceo2)
            AddLog("주      소: " & szBuf_Addr1 & szBuf_Addr4)
            AddLog("전화  번호: " & szBuf_telno3)
            AddLog(" ")
            AddLog("=======================")
            ' Only the exact table name "sale" prints the sales heading. Every other table prints
            ' the purchase heading.
            If m_sTblnm = "sale" Then
                AddLog("                    판      매")
            Else
                AddLog("                    구      매")
            End If
            AddLog("=======================")
            AddLog(" 상품명/규격                 단가 ")
            AddLog(" 바코드                       할인 ")
            AddLog(" 박스/낱개/총수량          금액 ")
            AddLog("-----------------------------------------")

            cRate = 0.0#
            TPrice = 0.0#

            ' aPrice gathers positive line amounts (normal) and IPrice gathers zero or negative
            ' ones (returns), while TPrice gets every amount.
            aPrice = 0.0#
            IPrice = 0.0#


            Dim sItemData As String
            Dim sItemCode As String
            Dim PrintDanga As String
            Dim PrintQut As String

            ' Both print options are held as strings and compared against "True"/"False" text
            ' below.
            PrintDanga = PrintDangaNot_Opt
            PrintQut = PrintQutNot_Opt
            Dim ForCnt As Integer
            ForCnt = 0
            ' Rows 0 to m_RowCount − 2 are visited, so index m_RowCount − 1 is never counted or
            ' printed. A row counts only when column 0 holds "√".
            For cnt = 0 To m_RowCount - 2
                If DGTrade.Item(cnt, 0) = "√" Then
                    ForCnt = ForCnt + 1
                End If
            Next

            For cnt = 0 To m_RowCount - 2
                If DGTrade.Item(cnt, 0) = "√" Then
                    ' Picks the column layout. g_DBver is compared as a string, so "001" sorts
                    ' below "002". Purchase tables, and sale tables on older versions, use the
                    ' unshifted layout.
                    If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                        If PrintBarcodeNot_Opt = "True" Then
                            sItemCode = ""
                        Else
                            sItemCode = PcodeToBcode(DGTrade.Item(cnt, 11).ToString)
                        End If
                        sItemCode = RPadi(sItemCode, 14)
                        ' Box, each and total quantities are padded to 18 characters so the
                        ' amount lines up. Longer text is not cut and pushes the amount right.
                        sItemData = (DGTrade.Item(cnt, 3).ToString.Replace(",", "") & "/" & DGTrade.Item(cnt, 4).ToString.Replace(",", "") & "/" & DGTrade.Item(cnt, 5).ToString.Replace(",", "")).PadRight(18)

                        ' Commas are stripped so "1,200" converts to 1200. Text that is not a
                        ' number throws, and the outer handler ends the preview with the lines
                        ' written so far.
                        cPrice = Trim(DGTrade.Item(cnt, 6).ToString.Replace(",", ""))
                        cQty = Trim(DGTrade.Item(cnt, 7).ToString.Replace(",", ""))
                        cRate = Trim(DGTrade.Item(cnt, 8).ToString).Replace(",", "")

                        ' With cbWhere at index 0, the second line of each item prints 0 in the
                        ' discount position instead of column 7's value.
                        If cbWhere.SelectedIndex = 0 Then
                            cQty = 0.0#
                        End If
                        ' Example: line amounts 10,000 and −3,000 give aPrice 10,000, IPrice
                        ' −3,000 and TPrice 7,000.
                        If cRate > 0.0# Then
                            aPrice = aPrice + cRate
                        Else
                            IPrice = IPrice + cRate
                        End If

                        TPrice = TPrice + cRate
                        Dim atmp As String
                        atmp = DGTrade.Item(cnt, 14)
                        ' An item whose column 14 is empty or "0" gets a leading "*" unless the
                        ' ChkStarOpt option is set to something other than "True". The option
                        ' defaults to "True".
                        If atmp = "" Or atmp = "0" Then
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                sItemName = "*" & DGTrade.Item(cnt, 1)
                            Else
                                sItemName = DGTrade.Item(cnt, 1)
                            End If
                        Else
                            sItemName = DGTrade.Item(cnt, 1)
                        End If

                        ' PrintNormNot_Opt is a "True"/"False" string. When it is false the
                        ' standard from column 2 is appended after a slash.
                        If Not CBool(PrintNormNot_Opt) Then
                            sItemName = sItemName & "/" & DGTrade.Item(cnt, 2)
                        End If

                        sItemName = HLeft(sItemName, 10, False)

                        ' Only when both options are "False" are the price and discount padded to
                        ' 11 and 14. The other three combinations use identical widths of 10 and
                        ' 12.
                        If PrintDanga = "False" Then
                            If PrintQut = "False" Then
                                AddLog(sItemName & " " & Format(cPrice, "#,##0.###").PadLeft(11))
                                AddLog(sItemCode & Format(cQty, "#,##0.###").PadLeft(14))
                                ' The amount is padded to 12 and then cut to its first 12
                                ' characters. A formatted amount longer than 12, such as
                                ' "123,456,789.123", loses its last characters.
                                AddLog(sItemData & "  " & Format(cRate, "#,##0.###").PadLeft(12).Substring(0, 12))
                            Else
                                AddLog(sItemName & " " & Format(cPrice, "#,##0.###").PadLeft(10))
                                AddLog(sItemCode & Format(cQty, "#,##0.###").PadLeft(12))
                                AddLog(sItemData & "  " & Format(cRate, "#,##0.###").PadLeft(12).Substring(0, 12))
                            End If
                        Else
                            If PrintQut = "True" Then
                                AddLog(sItemName & " " & Format(cPrice, "#,##0.###").PadLeft(10))
                                AddLog(sItemCode & Format(cQty, "#,##0.###").PadLeft(12))
                                AddLog(sItemData & "  " & Format(cRate, "#,##0.###").PadLeft(12).Substring(0, 12))
                            Else
                                AddLog(sItemName & " " & Format(cPrice, "#,##0.###").PadLeft(10))
                                AddLog(sItemCode & Format(cQty, "#,##0.###").PadLeft(12))
                                AddLog(sItemData & "  " & Format(cRate, "#,##0.###").PadLeft(12).Substring(0, 12))
                            End If

                        End If

                    Else
                        ' Same steps as the layout above, but every column index is one higher
                        ' because column 1 holds the sequence number.
                        If PrintBarcodeNot_Opt = "True" Then
                            sItemCode = ""
                        Else
                            sItemCode = PcodeToBcode(DGTrade.Item(cnt, 12).ToString)
                        End If
                        sItemCode = RPadi(sItemCode, 14)
                        sItemData = (DGTrade.Item(cnt, 4).ToString.Replace(",", "") & "/" & DGTrade.Item(cnt, 5).ToString.Replace(",", "") & "/" & DGTrade.Item(cnt, 6).ToString.Replace(",", "")).PadRight(18)

                        cPrice = Trim(DGTrade.Item(cnt, 7).ToString.Replace(",", ""))
                        cQty = Trim(DGTrade.Item(cnt, 8).ToString.Replace(",", ""))
                        cRate = Trim(DGTrade.Item(cnt, 9).ToString.Replace(",", ""))
                        ' Row amounts here are split and summed exactly as in the unshifted
                        ' layout, so both paths feed the same three totals.
                        If cRate > 0.0# Then
                            aPrice = aPrice + cRate
                        Else
                            IPrice = IPrice + cRate
                        End If

                        TPrice = TPrice + cRate

                        Dim atmp As String
                        atmp = DGTrade.Item(cnt, 15)
                        If atmp = "" Or atmp = "0" Then
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                sItemName = "*" & DGTrade.Item(cnt, 2)
                            Else
                                sItemName = DGTrade.Item(cnt, 2)
                            End If
                        Else
                            sItemName = DGTrade.Item(cnt, 2)
                        End If

                        If Not CBool(PrintNormNot_Opt) Then
                            sItemName = sItemName & "/" & DGTrade.Item(cnt, 3)
                        End If

                        sItemName = HLeft(sItemName, 10, False)

                        If PrintDanga = "False" Then
                            If PrintQut = "False" Then
                                AddLog(sItemName & " " & Format(cPrice, "#,##0.###").PadLeft(11))
                                AddLog(sItemCode & Format(cQty, "#,##0.###").PadLeft(14))
                                AddLog(sItemData & "  " & Format(cRate, "#,##0.###").PadLeft(12).Substring(0, 12))
                            Else
                                AddLog(sItemName & " " & Format(cPrice, "#,##0.###").PadLeft(10))
                                AddLog(sItemCode & Format(cQty, "#,##0.###").PadLeft(12))
                                AddLog(sItemData & "  " & Format(cRate, "#,##0.###").PadLeft(12).Substring(0, 12))
                            End If
                        Else
                            If PrintQut = "True" Then
                                AddLog(sItemName & " " & Format(cPrice, "#,##0.###").PadLeft(10))
                                AddLog(sItemCode & Format(cQty, "#,##0.###").PadLeft(12))
                                AddLog(sItemData & "  " & Format(cRate, "#,##0.###").PadLeft(12).Substring(0, 12))
                            Else
                                AddLog(sItemName & " " & Format(cPrice, "#,##0.###").PadLeft(10))
                                AddLog(sItemCode & Format(cQty, "#,##0.###").PadLeft(12))
                                AddLog(sItemData & "  " & Format(cRate, "#,##0.###").PadLeft(12).Substring(0, 12))
                            End If

                        End If
                    End If
                End If
            Next
            AddLog("-----------------------------------------")
            ' The item count is the number of checked rows counted before the loop, padded to two
            ' characters.
            AddLog("소계(품목수량:" & ForCnt.ToString.PadLeft(2) & "건):" & Format(TPrice, "#,##0.###").PadLeft(12))
            AddLog("=======================" & vbCrLf)
            If m_sTblnm = "sale" Then
                AddLog("정상매출액: " & Format(aPrice, "#,##0.###").PadLeft(20))
                AddLog("반품매출액: " & Format(IPrice, "#,##0.###").PadLeft(20))
            Else
                AddLog("정상매입액: " & Format(aPrice, "#,##0.###").PadLeft(20))
                AddLog("반품매입액: " & Format(IPrice, "#,##0.###").PadLeft(20))
            End If

            AddLog("-----------------------------------------")
            AddLog("합계: " & Format(TPrice, "#,##0.###").PadLeft(10))
            AddLog(" ")
            Dim pri As Double
            Dim CurnQty As Double
            Dim irow_start As Integer : Dim irow_end As Integer
            ' Only sequenced sales need a carried-forward amount, taken from earlier sales of this
            ' partner with a sequence below the first checked row.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' The loop finds the lowest and highest sequence among checked rows. With no
                ' checked rows the range is 99 to 0.
                irow_start = Integer.MaxValue : irow_end = 0

                For cnt = 0 To m_RowCount - 2
                    If DGTrade.Item(cnt, 0) = "√" Then
                        If irow_start > Val(DGTrade.Item(cnt, 1)) Then
                            irow_start = Val(DGTrade.Item(cnt, 1))
                        End If
                        If irow_end < Val(DGTrade.Item(cnt, 1)) Then
                            irow_end = Val(DGTrade.Item(cnt, 1))
                        End If
                    End If
                Next
                If irow_start = Integer.MaxValue Then irow_start = 99

                ' A failure here shows its message but does not stop the preview. CurnQty then
                ' stays 0 and this Finally closes the reader.
                Try
                    sSql = ""
                    sSql = sSql & "SELECT sum(total) as total "
                    sSql = sSql & " FROM sale "
                    sSql = sSql & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    sSql = sSql & " AND seq < " & irow_start
                    GetSqlReader(sSql, sqlDR)
                    If sqlDR IsNot Nothing Then
                        ' SUM gives a single row. A NULL sum turns into empty text, and Val gives
                        ' 0 for it.
                        Do While sqlDR.Read
                            CurnQty = Val(sqlDR.Item("total").ToString)
                        Loop
                    Else
                        CurnQty = 0
                    End If
                Catch sqlex As Exception
                    MessageBox.Show(sqlex.Message)
                Finally
                    If sqlDR IsNot Nothing Then sqlDR.Close()
                End Try

            End If
            Dim sWonamt As Double
            Dim sDcamt As Double
            Dim seqPrice As Double

            sWonamt = 0.0#
            sDcamt = 0.0#


            ' Sequenced sales use the sequence-aware helpers. seqPrice is fetched for the first
            ' checked sequence, then one helper covers a range when several sequences are checked
            ' and another covers the single case. All other cases, and the option turned off, use
            ' NowInputPrice2.
            If GetOptionValue("ChkSeqInputPrice", "True") = True Then
                If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                    m = NowInputPrice2(txtCcode.Text, sWonamt, sDcamt)
                Else
                    seqPrice = NowInputPriceSeq(txtCcode.Text, irow_start, sWonamt, sDcamt)
                    If irow_start <> irow_end And irow_start < irow_end Then
                        m = NowInputPriceSeqMulti(txtCcode.Text, irow_start, irow_end, sWonamt, sDcamt)
                    Else
                        m = NowInputPriceSeqNow(txtCcode.Text, irow_start, sWonamt, sDcamt)
                    End If

                End If
            Else
                m = NowInputPrice2(txtCcode.Text, sWonamt, sDcamt)
            End If

            ' The payment and balance block appears for sales always and for purchases only when
            ' the ChkMibulUse option is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then

                AddLog("-----------------------------------------")
                ' sWonamt and sDcamt are passed to the helper above and printed here unpadded. The
                ' padded 입금액 line after them shows the helper's return value m.
                AddLog("    입금액: " & Format(sWonamt, "#,##0.###"))
                AddLog("    할인액: " & Format(sDcamt, "#,##0.###"))

                AddLog("    입금액: " & Format(m, "#,##0.###").PadLeft(20))
                If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                    If cbWhere.SelectedIndex = 1 Then
                        AddLog("전  미불액: " & Format(CurnBaln, "#,##0.###").PadLeft(20))
                    Else
                        AddLog("전  미수액: " & Format(CurnBaln, "#,##0.###").PadLeft(20))
                    End If
                    ' Current balance equals items plus previous balance minus payment. For
                    ' example, 7,000 + 300,000 − 50,000 prints 257,000.
                    pri = TPrice + CurnBaln - m
                Else
                    ' For sequenced sales the previous balance shown also adds earlier-sequence
                    ' sales and subtracts seqPrice. For example, 300,000 + 20,000 − 5,000 prints
                    ' 315,000, and the current balance adds TPrice and subtracts m from that
                    ' figure.
                    AddLog("전  미수액: " & Format(CurnBaln + CurnQty - seqPrice, "#,##0.###").PadLeft(20))
                    pri = TPrice + CurnBaln - m + CurnQty - seqPrice
                End If


                If cbWhere.SelectedIndex = 1 Then
                    AddLog("현  미불액: " & Format(pri, "#,##0.###").PadLeft(20))
                Else
                    AddLog("현  미수액: " & Format(pri, "#,##0.###").PadLeft(20))
                End If

                Dim sAccountNum As String
                ' The account number comes from the AccountNum option and prints as an empty value
                ' when the option is not set.
                sAccountNum = GetOptionValue("AccountNum", "")
                AddLog("계좌  번호: " & sAccountNum)


            End If

            ' The memo block is added only when the memo option holds text.
            If PrintMemo_Opt <> "" Then
                AddLog("=======================" & vbCrLf)
                AddLog(PrintMemo_Opt)
            End If
            AddLog("=======================" & vbCrLf)
            AddLog(" ")
            AddLog("서명 : ")
            AddLog(" ")
            AddLog("=======================" & vbCrLf)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Closes whichever reader was opened last, including when an exception ended the
            ' preview early.
            If sqlDR IsNot Nothing Then sqlDR.Close()
        End Try

    End Sub
End Class
