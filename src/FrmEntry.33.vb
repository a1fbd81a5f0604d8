' Builds a text receipt preview of the checked trade rows, and handles the quantity and price
' boxes of the entry form. The preview method reads the own-company record and the counterparty
' record from a local SQL Server Compact database and writes header lines through AddLog. It then
' adds one line per checked grid row, a grand total and, for sales or when ChkMibulUse is on,
' balance lines built from the previous balance, payments and discounts. The GotFocus handlers
' pass values to and from the numeric pad dialog FrmNum through g_sNum and may save through
' SellBuy_SaveTotal; the LostFocus handlers hide the input panel.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region "Sell & Buy Print****************************************************"
    ''' <summary>
    ''' The preview is built in four stages: own-company header, counterparty header, one line per
    ''' checked row of DGTrade, then the total and balance footer. Any exception is shown in a
    ''' message box, and whatever has been written to the preview up to that point stays there.
    ''' </summary>
    Private Sub Print_Preview1300()
        Dim oPrinter As New [Bluebird].BIP.Printer.Printer
        Dim rdr As SqlCeDataReader = Nothing
        Dim sPreview As String = ""
        Dim sSql As String

        Dim iCount As Integer
        Dim sCompanyNm As String
        Dim sCompanyaddr1 As String
        Dim sCompanyaddr2 As String
        Dim sCompanyaddr3 As String
        Dim sCompanytel As String

        Dim sGongUsernm As String
        Dim sStoreNm As String
        Dim sStoreAddr1 As String
        Dim sStoreAddr2 As String

        ' Holds the closing balance printed at the end, not a point count.
        Dim iSellPoint As Double

        Dim iJeonMisu As Double
        Dim iTotalSumSingQty, jStartsingQty, jNowPrice As Double
        Dim iNowPrice As Double

        Dim iTotal As Double
        Dim iNowMisu As Double

        Dim sPrintitemname As String
        Dim iPrintQty1 As Double
        Dim iSellQty As Double
        Dim iBuyQty As Double
        Dim iSeqPoint As Double
        Dim sBank As String
        Dim sTel As String

        Dim iCount1300 As Integer
        Dim iStartSeq1300, iEndSeq1300 As Integer

        Dim sAddr1 As String = ""

        Dim ct As Byte() = New Byte(2) {}

        Try
            sSql = ""
            sSql += "SELECT compname, ceoname, addr1, addr2, telno1 "
            sSql += " FROM customer "
            sSql += " WHERE part= 9" '자기 회사

            ' When SelectGongOfficeCode_Opt is 0, the own-company row is picked by the logged-in
            ' code g_nOcode; otherwise it is picked by the option's value.
            If SelectGongOfficeCode_Opt = 0 Then   '로그인된 거래처 자동설정
                sSql += " AND code = '" & g_nOcode & "' "
            Else
                sSql += " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            Call GetSqlReader(sSql, rdr)
            ' Only a Nothing reader stops with a message. If the reader has no rows, Read returns
            ' False and reading column 0 throws, so the outer Catch shows that error instead.
            If Not rdr Is Nothing Then
                rdr.Read()
                sGongUsernm = g_sUsernm
                sStoreNm = CType(rdr(0), String) '상호
                sStoreAddr1 = rdr(1)   '대표
                sStoreAddr2 = rdr(2)  '주소
                sAddr1 = rdr(3) '주소2
                sTel = rdr(4)
                rdr.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' The preview box is cleared first so that the AddLog calls below start from an empty
            ' text.
            txtPreview.Text = ""
            AddLog("          " & m_sPrintTitle)
            AddLog("-----------------------------------------")
            ' cbWhere index 1 swaps the roles of the two parties. The own company is labelled as
            ' the receiving party and the counterparty as the supplier; every other index labels
            ' them the other way round.
            If cbWhere.SelectedIndex = 1 Then
                AddLog("공급받는자:" & sStoreNm)
            Else
                AddLog("공 급 자:" & sStoreNm)
            End If
            AddLog("대     표:" & sStoreAddr1)
            AddLog("담 당 자:" & sGongUsernm)
            AddLog("담당자HP:" & g_sUserhp)
            AddLog("" & sStoreAddr2 & " " & sAddr1)
            AddLog("전화번호:" & sTel)
            AddLog("-----------------------------------------")

            sSql = ""
            sSql += "SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sSql += " FROM customer "
            ' Single quotes in the typed code are doubled so the value stays one SQL string
            ' literal.
            sSql += " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sSql += " AND part <> 9 " '상대업체

            Call GetSqlReader(sSql, rdr)
            If Not rdr Is Nothing Then
                rdr.Read()
                sCompanyNm = CType(rdr(0), String)
                sCompanyaddr1 = rdr(1)
                sCompanyaddr2 = rdr(2)
                sCompanyaddr3 = rdr(3)
                sCompanytel = rdr(4)
                ' With index 1 the previous balance is curn_baln_buy minus curn_baln_sale, and
                ' otherwise the reverse. Example: buy 50,000 and sale 20,000 give 30,000 with
                ' index 1 and -30,000 otherwise.
                If cbWhere.SelectedIndex = 1 Then
                    iJeonMisu = rdr(5) - rdr(6)  '공급자 미수
                Else
                    iJeonMisu = rdr(6) - rdr(5)  '공급자 미수
                End If
                rdr.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            If cbWhere.SelectedIndex = 1 Then
                AddLog("공 급 자:" & sCompanyNm)
            Else
                AddLog("공급받는자:" & sCompanyNm)
            End If
            AddLog("대    표:" & sCompanyaddr1)
            AddLog("" & sCompanyaddr2 & " " & sCompanyaddr3)
            AddLog("전화번호:" & sCompanytel)
            AddLog("발행시간: " & Format(Now(), "yyyy-MM-dd HH:mm"))
            AddLog("-----------------------------------------")
            iNowPrice = 0
            iTotal = 0

            iCount1300 = 0
            For iCount = 0 To m_RowCount - 2
                If DGTrade.Item(iCount, 0) = "√" Then
                    iCount1300 = iCount1300 + 1
                End If
            Next
            ' Only rows 0 to m_RowCount-2 are visited, so the row at index m_RowCount-1 is never
            ' printed or totalled.
            For iCount = 0 To m_RowCount - 2
                If DGTrade.Item(iCount, 0) = "√" Then

                    ' Non-sale tables and databases before "002" use columns 5 to 8 for the
                    ' figures, 1 for the name, 2 for the spec and 14 for VAT. Newer sale grids
                    ' have the sequence number in column 1, which shifts every column one to the
                    ' right. g_DBver is compared as text, which orders correctly only for
                    ' zero-padded codes of equal length.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' A sale quantity of "0" is printed as 1, and other text has its commas
                        ' removed before converting. Example: "0" gives 1 and "1,200" gives 1200.
                        ' IIf evaluates both branches.
                        iSellQty = IIf(Trim(CStr(DGTrade.Item(iCount, 5)).Replace(",", "")) = "0", "1", CStr(DGTrade.Item(iCount, 5)).Replace(",", ""))
                        iBuyQty = Trim(CStr(DGTrade.Item(iCount, 6)).Replace(",", ""))
                        iPrintQty1 = Trim(CStr(DGTrade.Item(iCount, 7)).Replace(",", ""))
                        iNowPrice = Trim(CStr(DGTrade.Item(iCount, 8)).Replace(",", ""))

                        ' The grand total sums the amount column of the checked rows. Example:
                        ' 12,000 and 3,500 give 15,500.
                        iTotal = iTotal + iNowPrice
                        sPrintitemname = CType(DGTrade.Item(iCount, 14), String)

                        ' Column 14 is the line's VAT. When it is empty or "0" (a tax-free line),
                        ' the item name gets a "*" prefix while ChkStarOpt is on, its default.
                        If sPrintitemname = "" Or sPrintitemname = "0" Then
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                sPrintitemname = "*" & DGTrade.Item(iCount, 1)
                            Else
                                sPrintitemname = DGTrade.Item(iCount, 1)
                            End If
                        Else
                            sPrintitemname = DGTrade.Item(iCount, 1)
                        End If

                        ' Unless PrintNormNot_Opt is on, the spec from column 2 is appended after
                        ' a slash.
                        If PrintNormNot_Opt = False Then
                            sPrintitemname = sPrintitemname & "/" & DGTrade.Item(iCount, 2)
                        End If

                        ' HLeft with width 14 keeps the name part short, so that the figures
                        ' appended after it line up.
                        sPrintitemname = HLeft(sPrintitemname, 14, False)

                        ' PrintDangaNot_Opt "True" drops the amount and PrintQutNot_Opt "True"
                        ' drops the quantity. If either option holds any text other than "True" or
                        ' "False", the row prints nothing.
                        If PrintDangaNot_Opt = "False" And PrintQutNot_Opt = "False" Then
                            AddLog(sPrintitemname & Format(iSellQty, "") & "  " & Format(iNowPrice, "#,##0.###"))
                        ElseIf PrintDangaNot_Opt = "True" And PrintQutNot_Opt = "True" Then
                            AddLog(sPrintitemname)
                        ElseIf PrintDangaNot_Opt = "True" And PrintQutNot_Opt = "False" Then
                            AddLog(sPrintitemname & Format(iSellQty, ""))
                        ElseIf PrintDangaNot_Opt = "False" And PrintQutNot_Opt = "True" Then
                            AddLog(sPrintitemname & "  " & Format(iNowPrice, "#,##0.###"))
                        End If
                    Else
                        ' These are the same steps as above, with every column index one higher
                        ' for the newer sale layout.
                        iSellQty = IIf(Trim(CStr(DGTrade.Item(iCount, 6)).Replace(",", "")) = "0", "1", CStr(DGTrade.Item(iCount, 6)).Replace(",", ""))
                        iBuyQty = Trim(CStr(DGTrade.Item(iCount, 7)).Replace(",", ""))
                        iPrintQty1 = Trim(CStr(DGTrade.Item(iCount, 8)).Replace(",", ""))
                        iNowPrice = Trim(CStr(DGTrade.Item(iCount, 9)).Replace(",", ""))

                        iTotal = iTotal + iNowPrice
                        sPrintitemname = CType(DGTrade.Item(iCount, 15), String)

                        If sPrintitemname = "" Or sPrintitemname = "0" Then
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                sPrintitemname = "*" & DGTrade.Item(iCount, 2)
                            Else
                                sPrintitemname = DGTrade.Item(iCount, 2)
                            End If
                        Else
                            sPrintitemname = DGTrade.Item(iCount, 2)
                        End If

                        If PrintNormNot_Opt = False Then
                            sPrintitemname = sPrintitemname & "/" & DGTrade.Item(iCount, 3)
                        End If

                        sPrintitemname = HLeft(sPrintitemname, 14, False)

                        If PrintDangaNot_Opt = "False" And PrintQutNot_Opt = "False" Then
                            AddLog(sPrintitemname & Format(iSellQty, "") & "  " & Format(iNowPrice, "#,##0.###"))
                        ElseIf PrintDangaNot_Opt = "True" And PrintQutNot_Opt = "True" Then
                            AddLog(sPrintitemname)
                        ElseIf PrintDangaNot_Opt = "True" And PrintQutNot_Opt = "False" Then
                            AddLog(sPrintitemname & Format(iSellQty, ""))
                        ElseIf PrintDangaNot_Opt = "False" And PrintQutNot_Opt = "True" Then
                            AddLog(sPrintitemname & "  " & Format(iNowPrice, "#,##0.###"))
                        End If
                    End If
                End If
            Next

            ' This finds the lowest and highest sequence numbers among the checked rows. It then
            ' sums the totals of this customer's sales with a sequence below the lowest, which
            ' gives the sales made before the printed range. Example: checked sequences 3 and 5
            ' give start 3, end 5, and a sum over sequences 1 and 2.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' With no checked row, start is set to 99 and stays above end.
                iStartSeq1300 = Integer.MaxValue
                iEndSeq1300 = 0

                For iCount = 0 To m_RowCount - 2
                    If DGTrade.Item(iCount, 0) = "√" Then
                        If iStartSeq1300 > Val(DGTrade.Item(iCount, 1)) Then
                            iStartSeq1300 = Val(DGTrade.Item(iCount, 1))
                        End If
                        If iEndSeq1300 < Val(DGTrade.Item(iCount, 1)) Then
                            iEndSeq1300 = Val(DGTrade.Item(iCount, 1))
                        End If
                    End If
                Next
                If iStartSeq1300 = Integer.MaxValue Then iStartSeq1300 = 99

                Try
                    sSql = ""
                    sSql += "SELECT sum(total) as total "
                    sSql += " FROM sale "
                    sSql += " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    sSql += " AND seq < " & iStartSeq1300
                    Call GetSqlReader(sSql, rdr)
                    If Not rdr Is Nothing Then
                        While rdr.Read()
                            ' SUM returns a single row, and a NULL sum becomes an empty string,
                            ' which Val turns into 0.
                            jNowPrice = Val((rdr("total")).ToString())  '합계
                        End While
                    Else
                        jNowPrice = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    ' The reader is closed here, and the outer Finally checks IsClosed before
                    ' closing it again.
                    If Not rdr Is Nothing Then rdr.Close()
                End Try
            End If

            ' Both accumulators are reset before the call that receives them, and their values
            ' afterwards are printed as deposit and discount.
            iTotalSumSingQty = 0
            iSeqPoint = 0
            ' The option text is compared with the Boolean True, so "True" matches. With the
            ' option off, NowInputPrice2 is used for every table.
            If GetOptionValue("ChkSeqInputPrice", "True") = True Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    iNowMisu = NowInputPrice2(txtCcode.Text, iTotalSumSingQty, iSeqPoint)
                Else
                    ' jStartsingQty comes from the sequence-based lookup at the start of the range
                    ' and is subtracted from the previous balance later on.
                    jStartsingQty = NowInputPriceSeq(txtCcode.Text, iStartSeq1300, iTotalSumSingQty, iSeqPoint)
                    ' The second condition implies the first. A range with more than one sequence
                    ' uses the multi lookup, while a single sequence, or no checked row (start 99
                    ' and end 0), uses the single-sequence lookup.
                    If iStartSeq1300 <> iEndSeq1300 And iStartSeq1300 < iEndSeq1300 Then
                        iNowMisu = NowInputPriceSeqMulti(txtCcode.Text, iStartSeq1300, iEndSeq1300, iTotalSumSingQty, iSeqPoint)
                    Else
                        iNowMisu = NowInputPriceSeqNow(txtCcode.Text, iStartSeq1300, iTotalSumSingQty, iSeqPoint)
                    End If
                End If
            Else
                iNowMisu = NowInputPrice2(txtCcode.Text, iTotalSumSingQty, iSeqPoint)
            End If

            AddLog("-----------------------------------------")
            AddLog("총합금액:" & Format(iTotal, "#,##0.###"))

            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    If cbWhere.SelectedIndex = 1 Then
                        AddLog("전미불액:" & Format(iJeonMisu, "#,##0.###")) '매입
                    Else
                        AddLog("전미수액:" & Format(iJeonMisu, "#,##0.###"))
                    End If
                    ' Closing balance is total plus previous balance minus payments. Example:
                    ' 15,500 + 30,000 - 10,000 = 35,500.
                    iSellPoint = iTotal + iJeonMisu - iNowMisu
                Else
                    ' On newer sale databases, the previous balance also adds the earlier sales
                    ' and subtracts jStartsingQty. The label here is the same whatever cbWhere
                    ' holds.
                    AddLog("전미수액:" & Format(iJeonMisu + jNowPrice - jStartsingQty, "#,##0.###"))
                    iSellPoint = iTotal + iJeonMisu - iNowMisu + jNowPrice - jStartsingQty
                End If
                AddLog("  입금액:" & Format(iTotalSumSingQty, "#,##0.###"))
                AddLog("  할인액:" & Format(iSeqPoint, "#,##0.###"))
                AddLog("총입금액:" & Format(iNowMisu, "#,##0.###"))
                If cbWhere.SelectedIndex = 1 Then
                    AddLog("현미불액:" & Format(iSellPoint, "#,##0.###")) '매입
                Else
                    AddLog("현미수액:" & Format(iSellPoint, "#,##0.###"))
                End If

                ' The account number line is printed even when the AccountNum option is empty.
                sBank = GetOptionValue("AccountNum", "")
                AddLog("계좌번호:" & sBank)

            End If

            If PrintMemo_Opt <> "" Then
                AddLog(PrintMemo_Opt)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
        End Try

    End Sub
#End Region

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

#Region "******************txtQty_GotFocus******************"
    Private Sub txtQty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.GotFocus
        ' Static guard per handler. ShowDialog and the Focus calls below can raise GotFocus again,
        ' and the flag makes those nested calls return at once.
        Static m_bLocked As Boolean = False

        If m_bLocked Then
            Exit Sub
        End If
        m_bLocked = True

        Try
            FrmNum.m_bSaveBtn = True
            If KeyBoardView_Opt = "True" Then
                InputPanel1.Enabled = True
            End If

            If KeyNumView_Opt = "True" Then
                If g_bNumView = True Then
                    ' The box text goes to the pad through g_sNum, and the pad's result is read
                    ' back into the box after the dialog closes.
                    g_sNum = txtQty.Text
                    FrmNum.ShowDialog()
                    txtQty.Text = g_sNum
                    ' These two checks are independent of each other, so each one that holds calls
                    ' SellBuy_SaveTotal.
                    If SelectPiceSave_Opt = "True" Then
                        Call SellBuy_SaveTotal()
                    End If
                    If g_sSaveClick = "1" Then
                        Call SellBuy_SaveTotal()
                    End If
                End If
                DGTrade.Focus()
                If SelectPiceSave_Opt = "True" Then
                    txtPName.Focus()
                End If
                ' After each pass the flag is set back to True, so the pad opens again the next
                ' time the box gets focus.
                g_bNumView = True
                FrmNum.m_bSaveBtn = False
                If g_sSaveClick = "1" Then
                    txtPName.Focus()
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            m_bLocked = False
        End Try
    End Sub
#End Region

#Region "************txtQty_KeyPress****************"
    Private Sub txtQty_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQty.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Marking the key as handled keeps the Enter character out of the box. The Sleep
            ' blocks the UI thread for half a second before the save runs.
            e.Handled = True
            Dim delay As Integer = 500
            System.Threading.Thread.Sleep(delay)
            Call SellBuySave()
        End If
    End Sub
#End Region

    Private Sub txtQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.LostFocus
        ' The on-screen input panel is shown only while an input box has focus.
        InputPanel1.Enabled = False
    End Sub

#Region "************DdPrice_GotFocus****************"
    Private Sub DdPrice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DdPrice.GotFocus
        Static m_bLocked As Boolean = False

        If m_bLocked Then
            Exit Sub
        End If
        m_bLocked = True

        Try
            FrmNum.m_bSaveBtn = True
            If KeyBoardView_Opt = "True" Then
                InputPanel1.Enabled = True
            End If
            If KeyNumView_Opt = "True" Then

                If g_bNumView = True Then
                    g_sNum = DdPrice.Text
                    FrmNum.ShowDialog()
                End If
                ' Unlike the quantity handler, this assignment runs even when the pad was not
                ' shown, so the box then takes whatever g_sNum already holds.
                DdPrice.Text = g_sNum
                If g_sSaveClick = "1" Then
                    Call SellBuy_SaveTotal()
                End If
                DGTrade.Focus()


                g_bNumView = True
                FrmNum.m_bSaveBtn = False
                If g_sSaveClick = "1" Then
                    txtPName.Focus()
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            m_bLocked = False
        End Try

    End Sub
#End Region

    Private Sub DdPrice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DdPrice.LostFocus
        Dim temp As String
        InputPanel1.Enabled = False

        ' A numeric price is re-shown with thousands separators and up to three decimals. Example:
        ' "1234.5" becomes "1,234.5". Non-numeric text is left as it is.
        If DdPrice.Text.Length > 0 AndAlso IsNumeric(DdPrice.Text.Replace(",", "")) Then
            temp = DdPrice.Text.ToString.Replace(",", "")
            DdPrice.Text = String.Format("{0:#,##0.###}", CDbl(temp))

        End If

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' The menu item toggles the on-screen input panel on and off.
        If InputPanel1.Enabled Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

End Class
