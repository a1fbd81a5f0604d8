' Builds a plain-text receipt preview for the entry form's checked trade rows, clearing txtPreview
' and then adding each line through AddLog. It reads the issuing office and the customer from the
' customer table. It prints each checked grid row as name, quantity and amount. It then totals the
' amounts and combines them with the stored balance and a deposit amount to show the previous and
' current outstanding sums. The grid's column layout and the balance math switch on m_sTblnm and
' g_DBver: sale rows from a newer database carry a sequence number in column 1, and that number
' also narrows the deposit and earlier-balance lookups to the checked sequences.
Imports System.Data.SqlServerCe
Imports Bccom.Html.Win
Imports UniPOS

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region " CODE "

    ''' <summary>
    ''' Any exception is shown in a message box, and the preview keeps whatever lines were already
    ''' added.
    ''' </summary>
    Private Sub Print_PreviewWoosim()

        Dim Rs As SqlCeDataReader = Nothing
        Dim sql As String
        Dim tot_amt As Double
        Dim postAmt As Double
        Dim nowPayAmount As Double
        Dim pre_jan As Double
        Dim cur_jan As Double
        Dim cur_jan2 As Double
        Dim ii As Integer
        Dim tmp As String = ""
        Dim BitMapdata(2) As Byte
        Dim sAccountNum As String

        Dim sOfficeName As String
        Dim sOwnerNm As String
        Dim sOfficeAddr As String
        Dim sOfficeAddr2 As String
        Dim sOfficeTel As String

        Dim sUsernm As String
        Dim sCustomerNm As String
        Dim sCeonm As String
        Dim sAddr1 As String
        Dim sAddr2 As String
        Dim sTelno As String

        Dim sSaleName As String
        Dim nTChecked As Integer

        Dim kqty As Double
        Dim kprice As Double
        Dim kprice2 As Double

        Dim nMinSeq As Integer
        Dim nMaxSeq As Integer
        Dim total_misu As Double

        Try
            sql = ""
            sql = sql + "SELECT compname, ceoname, addr1, addr2, telno1 "
            sql = sql + " FROM customer "
            sql = sql + " WHERE part= 9"
            ' The office is the customer record with part 9; a zero SelectGongOfficeCode_Opt falls
            ' back to g_nOcode.
            If SelectGongOfficeCode_Opt = 0 Then
                sql = sql + " AND code = '" & g_nOcode & "' "
            Else
                sql = sql + " AND code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If

            GetSqlReader(sql, Rs)
            If Not Rs Is Nothing Then
                Rs.Read()
                sUsernm = g_sUsernm
                sOfficeName = CType(Rs.Item(0), String)
                sOwnerNm = CType(Rs.Item(1), String)
                sOfficeAddr = CType(Rs.Item(2), String)
                sOfficeAddr2 = CType(Rs.Item(3), String)
                sOfficeTel = CType(Rs.Item(4), String)
                Rs.Close()
            Else
                MessageBox.Show("통신 상태가 좋지 못합니다.")
                Exit Sub
            End If

            sql = ""
            sql = sql + "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sql = sql + " FROM customer "
            ' Single quotes in the customer code are doubled so the value stays inside the SQL
            ' string literal; part 9 is excluded so the office row is not matched.
            sql = sql + " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sql = sql + " AND part <> 9 "
            GetSqlReader(sql, Rs)
            If Not Rs Is Nothing Then
                Rs.Read()
                sCustomerNm = CType(Rs.Item(0), String)
                sCeonm = CType(Rs.Item(1), String)
                sAddr1 = CType(Rs.Item(2), String)
                sAddr2 = CType(Rs.Item(3), String)
                sTelno = CType(Rs.Item(4), String)
                ' The previous balance is the sale balance minus the buy balance, e.g.
                ' curn_baln_sale 80,000 and curn_baln_buy 30,000 give pre_jan 50,000.
                pre_jan = CType(Rs.Item(6) - Rs.Item(5), Double)
                Rs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            txtPreview.Text = ""

            Call AddLog(m_sPrintTitle)
            Call AddLog("발행시간: " + Format(Now(), "yyyy-MM-dd HH:mm"))
            Call AddLog("=======================")
            ' SelectedIndex 1 swaps the roles: the office prints as receiver and the customer,
            ' below, as supplier; any other index keeps the office as supplier.
            If cbWhere.SelectedIndex = 1 Then
                Call AddLog("공급받는자:" + sOfficeName)
            Else
                Call AddLog("공급자:" + sOfficeName)
            End If
            Call AddLog("대표자:" + sOwnerNm)
            Call AddLog("주소:" + sOfficeAddr + sOfficeAddr2)
            Call AddLog("TEL:" + sOfficeTel)
            Call AddLog("담당자:" + sUsernm)
            Call AddLog("담당자HP:" + g_sUserhp)
            Call AddLog("----------------------------------------------")

            If cbWhere.SelectedIndex = 1 Then
                Call AddLog("공급자:" + sCustomerNm)
            Else
                Call AddLog("공급받는자:" + sCustomerNm)
            End If
            Call AddLog("대표자:" + sCeonm)
            Call AddLog("주소:" + sAddr1 + sAddr2)
            Call AddLog("TEL:" + sTelno)

            Call AddLog("=======================")


            postAmt = 0
            tot_amt = 0
            nTChecked = 0

            ' nTChecked counts rows marked √ in column 0 and only decides the starting nMinSeq
            ' below. Every loop stops at m_RowCount - 2, so the last grid row is never read.
            For ii = 0 To m_RowCount - 2
                If Me.DGTrade.Item(ii, 0) = "√" Then
                    nTChecked = nTChecked + 1 '체크된것이 잇으면, 값을 더한다.
                End If
            Next

            For ii = 0 To m_RowCount - 2
                If Me.DGTrade.Item(ii, 0) = "√" Then
                    ' Older layout: name in column 1, spec 2, quantity 5, prices 6 and 7, amount
                    ' 8. The sale layout on DB version 002 or later moves each one column right,
                    ' with column 1 holding the sequence number. g_DBver is compared as text.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then

                        ' A blank quantity counts as 1; commas are stripped before the strings are
                        ' converted to Double by assignment.
                        kqty = IIf(Trim(Me.DGTrade.Item(ii, 5).ToString().Replace(",", "")) = "", "1", Me.DGTrade.Item(ii, 5).ToString().Replace(",", ""))
                        kprice = Trim(Me.DGTrade.Item(ii, 6).ToString().Replace(",", ""))
                        kprice2 = Trim(Me.DGTrade.Item(ii, 7).ToString().Replace(",", ""))
                        postAmt = Trim(Me.DGTrade.Item(ii, 8).ToString().Replace(",", ""))


                        tot_amt = tot_amt + postAmt
                        sSaleName = Me.DGTrade.Item(ii, 1)

                        ' Unless PrintNormNot_Opt is set, the spec is appended after a slash
                        ' before the name is cut.
                        If Not CBool(PrintNormNot_Opt) Then
                            sSaleName = sSaleName + "/" & Me.DGTrade.Item(ii, 2)
                        End If

                        sSaleName = HLeft(sSaleName, 10)
                        ' Each line is the name cut by HLeft to 10, then the quantity in exactly 3
                        ' characters and the amount in exactly 9, right-aligned. Longer text is
                        ' cut from the right, e.g. 1,234,567,890 prints as 1,234,567.
                        Call AddLog(sSaleName + Format(kqty, "").PadLeft(3).Substring(0, 3) + Format(postAmt, "#,##0.###").PadLeft(9).Substring(0, 9))
                    Else

                        ' Same steps as the branch above, with every column one place to the
                        ' right.
                        kqty = IIf(Trim(Me.DGTrade.Item(ii, 6).ToString().Replace(",", "")) = "", "1", Me.DGTrade.Item(ii, 6).ToString().Replace(",", ""))
                        kprice = Trim(Me.DGTrade.Item(ii, 7).ToString().Replace(",", ""))
                        kprice2 = Trim(Me.DGTrade.Item(ii, 8).ToString().Replace(",", ""))
                        postAmt = Trim(Me.DGTrade.Item(ii, 9).ToString().Replace(",", ""))

                        tot_amt = tot_amt + postAmt
                        sSaleName = Me.DGTrade.Item(ii, 2)

                        If Not CBool(PrintNormNot_Opt) Then
                            sSaleName = sSaleName + "/" & Me.DGTrade.Item(ii, 3)
                        End If

                        sSaleName = HLeft(sSaleName, 10)
                        Call AddLog(sSaleName + Format(kqty, "").PadLeft(3).Substring(0, 3) + Format(postAmt, "#,##0.###").PadLeft(9).Substring(0, 9))
                    End If
                End If
            Next

            If m_sTblnm = "sale" And g_DBver >= "002" Then

                ' With no checked row, nMinSeq stays 99 and nMaxSeq stays 0. Val gives 0 for
                ' non-numeric text.
                nMinSeq = IIf(nTChecked = 0, 99, Integer.MaxValue)
                ' Min and max are taken over the numeric values of column 1 on checked rows only.
                nMaxSeq = 0
                For ii = 0 To m_RowCount - 2
                    If Me.DGTrade.Item(ii, 0) = "√" Then
                        If nMinSeq > Val(Me.DGTrade.Item(ii, 1)) Then
                            nMinSeq = Val(Me.DGTrade.Item(ii, 1))
                        End If

                        If nMaxSeq < Val(Me.DGTrade.Item(ii, 1)) Then
                            nMaxSeq = Val(Me.DGTrade.Item(ii, 1))
                        End If
                    End If
                Next ii
                Try
                    sql = ""
                    sql = sql + "SELECT sum(total) as total "
                    sql = sql + " FROM sale "
                    sql = sql + " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' Sums the totals of this customer's sale rows whose sequence comes before the
                    ' first checked one; this earlier amount is added to the previous balance
                    ' below.
                    sql = sql + " AND seq < " & nMinSeq

                    GetSqlReader(sql, Rs)
                    If Not Rs Is Nothing Then
                        ' SUM returns one row; a NULL sum turns into an empty string, which Val
                        ' makes 0.
                        Do Until Rs.Read() = False
                            total_misu = Val(Rs.Item("total").ToString)
                        Loop

                    Else
                        total_misu = 0
                    End If
                Catch exDb As Exception

                    ' A failure here is shown but does not stop the printout, and total_misu stays
                    ' 0.
                    MessageBox.Show(exDb.Message)

                Finally
                    ' Because the reader is closed here too, the outer Finally checks IsClosed
                    ' before closing again.
                    If Not Rs Is Nothing Then
                        Rs.Close()
                    End If
                End Try
            End If

            Dim nowBAlance As Double = 0
            Dim nowBAlance2 As Double = 0
            ' ChkSeqInputPrice defaults to True; with it off, or outside the sale/002 case, the
            ' deposit comes from NowInputPrice2 for the whole customer.
            If CBool(GetOptionValue("ChkSeqInputPrice", "True")) Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    cur_jan = NowInputPrice2(txtCcode.Text, nowBAlance, nowBAlance2)
                Else
                    ' nowPayAmount, found for nMinSeq, is subtracted from the earlier balance
                    ' below. cur_jan covers the range nMinSeq..nMaxSeq when several sequences are
                    ' checked, or nMinSeq alone otherwise.
                    nowPayAmount = NowInputPriceSeq(txtCcode.Text, nMinSeq, nowBAlance, nowBAlance2)
                    If nMinSeq <> nMaxSeq And nMinSeq < nMaxSeq Then
                        cur_jan = NowInputPriceSeqMulti(txtCcode.Text, nMinSeq, nMaxSeq, nowBAlance, nowBAlance2)
                    Else
                        cur_jan = NowInputPriceSeqNow(txtCcode.Text, nMinSeq, nowBAlance, nowBAlance2)
                    End If
                End If
            Else
                cur_jan = NowInputPrice2(txtCcode.Text, nowBAlance, nowBAlance2)
            End If
            Call AddLog("=======================")
            Call AddLog("합계:" + Format(tot_amt, "#,##0.###"))
            If m_sTblnm <> "sale" Or g_DBver < "002" Then
                Call AddLog("전미수액:" + Format(pre_jan, "#,##0.###").PadLeft(20))
                ' Current balance = item total + previous balance − deposit, e.g. 50,000 + 20,000
                ' − 30,000 = 40,000.
                cur_jan2 = tot_amt + pre_jan - cur_jan
            Else
                ' This previous balance also adds the earlier sequences' total and subtracts their
                ' payment. With pre_jan 20,000, total_misu 10,000 and nowPayAmount 5,000 it prints
                ' 25,000; with tot_amt 50,000 and cur_jan 30,000 the current balance is 45,000.
                ' nowPayAmount stays 0 when ChkSeqInputPrice is off.
                Call AddLog("전미수액:" + Format(pre_jan + total_misu - nowPayAmount, "#,##0.###").PadLeft(20))
                cur_jan2 = tot_amt + pre_jan - cur_jan + total_misu - nowPayAmount
            End If

            Call AddLog("  입금액:" + Format(cur_jan, "#,##0.###").PadLeft(20))
            Call AddLog("현미수액:" + Format(cur_jan2, "#,##0.###").PadLeft(20))

            sAccountNum = GetOptionValue("AccountNum", "")

            Call AddLog("계좌번호:" + sAccountNum)
            ' The memo block and its separator print only when PrintMemo_Opt has text.
            If PrintMemo_Opt <> "" Then
                Call AddLog("=======================")
                Call AddLog(PrintMemo_Opt)

            End If
            Call AddLog("=======================")
            Call AddLog("서명:")
            Call AddLog("=======================")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Rs may still be open if an exception interrupts the office or customer query.
            If Not Rs Is Nothing AndAlso Not Rs.IsClosed Then
                Rs.Close()
            End If
        End Try

    End Sub

#End Region

End Class
