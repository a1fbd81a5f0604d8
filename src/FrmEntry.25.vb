' Handles product picking and receipt printing on the trade entry form. Choosing a row in
' DGProduct copies that product into the entry fields and builds the price dropdown. It then tries
' a special price, then a multi price, then the base price, adds the customer discount, and either
' moves focus to a quantity box or saves at once. Blue_Print1300 reads the own-company and
' customer records from the customer table and prints the checked DGTrade rows on a Bluebird
' printer. It works out the tax totals and the previous and new balances from those records, the
' sale table and the NowInputPrice helpers. The close button hides the preview panel.
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    '///////////////////////////////////////////////////////////////////////////////////////////////////////

    Private Sub DGProduct_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGProduct.CurrentCellChanged

        Dim nR As Integer

        ' RowNumber is -1 when the grid has no current row, and the handler then leaves without
        ' changing any field.
        nR = DGProduct.CurrentCell.RowNumber

        If nR = -1 Then
            Exit Sub
        End If

        ' Picking a row closes the product list panel so the entry fields are visible again.
        pnlProduct.Visible = False

        ' The dropdown is cleared so that only this product's prices are listed; column 3, the
        ' base price, is always the first entry.
        DdPrice.Items.Clear()

        txtPCode.Text = DGProduct.Item(nR, 0).ToString
        txtPName.Text = DGProduct.Item(nR, 1).ToString
        txtPNorm.Text = DGProduct.Item(nR, 2).ToString

        DdPrice.Items.Add(DGProduct.Item(nR, 3).ToString)
        ' The label starts as 기본 for every product, and the discount check below compares it with
        ' 특별.
        LabDan.Text = "기본"

        TxtDC.Text = ""

        ' m_dDanga keeps the grid's base price from column 3 as the product's reference price.
        m_dDanga = DGProduct.Item(nR, 3)

        ' The special price is tried first, then the multi price. Only when both loaders return
        ' False is the dropdown set to its last entry, which is the base price unless more items
        ' were added.
        If Load_SpecialPrice() = True Then
        ElseIf Load_MultyPrice() = True Then
        Else
            DdPrice.Text = DdPrice.Items(DdPrice.Items.Count - 1).ToString
        End If


        ' Customer discount is skipped only when the label reads 특별 and m_bSpPriceAddCustDC is
        ' False. Base and multi prices always get it.
        If Not (LabDan.Text = "특별" And m_bSpPriceAddCustDC = False) Then
            InsertCusDC(txtCcode.Text)
        End If

        ' With the keypad view off, focus goes to the box quantity when box selection is on,
        ' otherwise to the quantity field.
        If KeyNumView_Opt = "False" Then
            If SelectBoxUse_Opt = "True" Then
                TxtBoxQnt.Focus()

            Else
                txtQty.Focus()
            End If
        End If

        ' With the start-save option on, the line is saved right away and the method returns, so
        ' the ChkStartNum focus step below never runs.
        If SelectStartSave_Opt = "True" Then
            SellBuy_SaveTotal()

            Exit Sub
        End If

        ' The wait cursor is reset before focus moves. The ChkBoxFirst option value is used
        ' directly as a Boolean to choose the box quantity or the plain quantity field.
        If ChkStartNum_Opt = "True" Then
            Windows.Forms.Cursor.Current = Cursors.Default

            If GetOptionValue("ChkBoxFirst", "False") Then
                TxtBoxQnt.Focus()
            Else
                txtQty.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints the receipt for the checked rows of DGTrade on printer port 0. It prints the header,
    ''' the item lines, the tax totals, the balances and payments, and the memo. An exception stops
    ''' printing and shows its message.
    ''' </summary>
    Private Sub Blue_Print1300()

        ' nOutPrice holds the current line's amount, and nTotPrice adds up these amounts for the
        ' grand total.
        Dim nOutPrice As Double
        Dim nTotPrice As Double
        Dim nPrePrice As Double

        ' dSumVat adds the VAT column of each printed row. dSumExemption adds the supply amount of
        ' rows whose VAT is empty or "0".
        Dim dSumVat As Double
        Dim dSumExemption As Double

        Dim i As Integer

        Dim sSql As String
        Dim sSql1 As String

        Dim strUserNm As String
        Dim strCompName As String
        Dim strCeo As String
        Dim strAddr1 As String
        Dim strAddr2 As String
        Dim strTelNo As String

        Dim rs As SqlServerCe.SqlCeDataReader = Nothing

        Dim stAcc As String
        Dim stAccountNum As String
        Dim JJ As Integer
        Dim nClosingBalance As Double
        Dim nowinputprice As Double

        ' 전미불액
        Dim slastmibul As Double
        ' slastmibul is the sum of earlier sale totals and slastmibul2 comes from
        ' NowInputPriceSeq. Together they adjust the stored balance in the sale layout with the
        ' seq column.
        Dim slastmibul2 As Double

        sSql1 = ""

        Dim bp As New Bluebird.BIP.Printer.Printer ' 기존코드

        ' The value 1 or 0 from OPT_PrtBold is passed as the style argument of every PrintText
        ' call except the final blank feeds.
        Dim sBoldFromOpt As Long

        Dim stNowinpriceTitle As String = "" '입금: 2013-06-25

        Dim abyArr(2) As Byte

        ' The Finally block runs on every way out of this Try, including the early Exit Sub calls
        ' after a failed open or a missing record.
        Try
            'S1)=====================================================================
            '회사이름 가져오기
            'S2)=====================================================================
            If Not (bp.Open(0)) Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            ' The own-company record has part 9. Its code comes from SelectGongOfficeCode_Opt, or
            ' from g_nOcode when that option is 0.
            sSql = ""
            sSql = sSql & "SELECT compname, ceoname, addr1, addr2, telno1 "
            sSql = sSql & " FROM customer "
            sSql = sSql & " WHERE part= 9"

            If SelectGongOfficeCode_Opt = 0 Then '0이면 사압자 등록 선택 
                sSql = sSql & " AND code = '" & g_nOcode & "' "
            Else
                sSql = sSql & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            GetSqlReader(sSql, rs)

            If Not rs Is Nothing Then
                ' Only the first matching row is read.
                rs.Read()

                strUserNm = g_sUsernm
                strCompName = rs.Item(0).ToString
                strCeo = rs.Item(1).ToString
                strAddr1 = rs.Item(2).ToString
                strAddr2 = rs.Item(3).ToString
                strTelNo = rs.Item(4).ToString

                rs.Close()

            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            If OPT_PrtBold = "True" Then
                sBoldFromOpt = 1
            Else
                sBoldFromOpt = 0
            End If

            ' Density, line spacing and the fixed-width font are set before any text so that the
            ' 32-character columns line up.
            bp.SetDensity(4)             '2010-10-18
            bp.SetLineSpacing(24)         '2010-10-18

            bp.RegisterFontType(2)        '고정폭 폰트 적용

            '상단타이틀사용 체크
            If ChkAT970Prt_Title_Opt = "True" Then
                bp.PrintText(m_sPrintTitle + vbCrLf, 58)
                bp.PrintText("--------------------------------" & vbCrLf, sBoldFromOpt)
            End If

            '공급자사용 체크
            If ChkAT970Prt_Give_Opt = "True" Then

                ' cbWhere index 1 swaps the roles: the own company is printed as receiver and the
                ' customer as supplier. The same index uses 미불 and 출금 wording and flips the
                ' balance sign below.
                If cbWhere.SelectedIndex = 1 Then
                    bp.PrintText("공급받는자:" & strCompName & vbCrLf, sBoldFromOpt)
                Else
                    bp.PrintText("공 급 자:" & strCompName & vbCrLf, sBoldFromOpt)
                End If
                bp.PrintText("대    표:" & strCeo & vbCrLf, sBoldFromOpt)
                bp.PrintText("담 당 자:" & strUserNm & vbCrLf, sBoldFromOpt)
                bp.PrintText("담당자HP:" & g_sUserhp & vbCrLf, sBoldFromOpt)
                bp.PrintText(HLeft(strAddr1 & strAddr2, 32, False) & vbCrLf, sBoldFromOpt)
                bp.PrintText("전화번호:" & strTelNo & vbCrLf, sBoldFromOpt)

                bp.PrintText("--------------------------------" & vbCrLf, sBoldFromOpt)


            End If

            sSql = ""

            sSql = sSql & " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sSql = sSql & " FROM customer "

            ' The customer is looked up by the code in txtCcode, with single quotes doubled. Part
            ' 9 rows are left out so the own-company record can't match.
            sSql = sSql & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sSql = sSql & " AND part <> 9 "

            GetSqlReader(sSql, rs)

            If Not rs Is Nothing Then
                rs.Read()

                stAcc = rs.Item(0)
                strCeo = rs.Item(1)
                strAddr1 = rs.Item(2)
                strAddr2 = rs.Item(3)
                strTelNo = rs.Item(4)

                If cbWhere.SelectedIndex = 1 Then
                    ' Example: curn_baln_buy 50,000 and curn_baln_sale 120,000 give 70,000 when
                    ' index 0 is selected, or -70,000 when index 1 is selected.
                    nClosingBalance = rs.Item(5) - rs.Item(6)
                Else
                    nClosingBalance = rs.Item(6) - rs.Item(5)
                End If

                rs.Close()

            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            '공급받는자사용 체크
            If ChkAT970Prt_Recive_Opt = "True" Then
                If cbWhere.SelectedIndex = 1 Then
                    bp.PrintText("공 급 자:" & HLeft(stAcc, 21, False) & vbCrLf, sBoldFromOpt)
                Else
                    bp.PrintText("공급받는자:" & HLeft(stAcc, 21, False) & vbCrLf, sBoldFromOpt)
                End If
                bp.PrintText("대    표:" & HLeft(strCeo, 23, False) & vbCrLf, sBoldFromOpt)
                bp.PrintText(HLeft(strAddr1 & strAddr2, 32, False) & vbCrLf, sBoldFromOpt)
                bp.PrintText("전화번호:" & strTelNo & vbCrLf, sBoldFromOpt)
                bp.PrintText("발행시간: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, sBoldFromOpt)
                bp.PrintText("--------------------------------" & vbCrLf, sBoldFromOpt)

            End If

            nOutPrice = 0
            nTotPrice = 0

            Dim arr1 As Double
            Dim arr2 As Double
            Dim arr3 As Double

            Dim sNoprintDan As String
            Dim sNoprintQut As String

            ' The two print options are compared as the strings "True" and "False" when the item
            ' lines are printed.
            sNoprintDan = PrintDangaNot_Opt
            sNoprintQut = PrintQutNot_Opt

            Dim Temp, Temp2, Temp3, MaxTemp As Integer

            Temp = 0
            ' Rows 0 to m_RowCount - 2 are scanned here and in the loops below, so the grid's last
            ' row is never counted or printed. Only rows marked √ in column 0 are used.
            For JJ = 0 To m_RowCount - 2
                If DGTrade.Item(JJ, 0) = "√" Then
                    Temp = Temp + 1
                End If
            Next JJ

            Temp2 = 0
            For JJ = 0 To m_RowCount - 2
                If DGTrade.Item(JJ, 0) = "√" Then
                    ' Two column layouts exist. Non-sale tables, or a DB version below "002" by
                    ' string comparison, use columns 1 to 14. The newer sale layout has seq in
                    ' column 1, which moves every later column one place right.
                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then

                        ' A quantity of "0" is printed as 1.
                        arr1 = IIf(Trim(DGTrade.Item(JJ, 5).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(JJ, 5).ToString.Replace(",", ""))
                        arr2 = Trim(DGTrade.Item(JJ, 6).ToString.Replace(",", ""))
                        arr3 = Trim(DGTrade.Item(JJ, 7).ToString.Replace(",", ""))

                        nOutPrice = Trim(DGTrade.Item(JJ, 8).ToString.Replace(",", ""))

                        nTotPrice = nTotPrice + nOutPrice

                        dSumVat = dSumVat + Val(DGTrade.Item(JJ, 14).ToString.Replace(",", ""))
                        ' A row whose VAT cell is "" or "0" counts as tax-free. Its supply goes to
                        ' dSumExemption and its name gets a "*" prefix unless ChkStarOpt is set to
                        ' something other than "True". Other rows add their supply to nPrePrice.
                        Select Case DGTrade.Item(JJ, 14)
                            Case "", "0"
                                dSumExemption = dSumExemption + Val(DGTrade.Item(JJ, 13).ToString.Replace(",", "")) '2020.03.23 완료
                                If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                    sSql1 = "*" & DGTrade.Item(JJ, 1)
                                Else
                                    sSql1 = DGTrade.Item(JJ, 1)
                                End If

                            Case Else
                                nPrePrice = nPrePrice + Val(DGTrade.Item(JJ, 13).ToString.Replace(",", ""))  '2020.03.23 완료
                                sSql1 = DGTrade.Item(JJ, 1)
                        End Select

                        If PrintNormNot_Opt = False Then
                            sSql1 = sSql1 & "/" & DGTrade.Item(JJ, 2)
                        End If

                        ' The name is held to 19 columns so that 19 + 3 (quantity) + 10 (amount)
                        ' fills the 32-character line.
                        sSql1 = HLeft(sSql1, 19, False)

                        If ChkAT970Prt_Sale1_Opt = "True" Then

                            ' If both hide options are False, the line shows name, quantity and
                            ' amount. If only the quantity is hidden, it shows name, 3 blanks and
                            ' amount. If both are hidden, it shows the name only. If only the unit
                            ' price is hidden, it shows name and quantity.
                            If sNoprintDan = "False" Then

                                If sNoprintQut = "False" Then
                                    bp.PrintText(sSql1 & Format(arr1, "").PadLeft(3) & Format(nOutPrice, "#,##0.###").PadLeft(10) & vbCrLf, sBoldFromOpt)
                                Else
                                    bp.PrintText(sSql1 & Format("", "").PadLeft(3) & Format(nOutPrice, "#,##0.###").PadLeft(10) & vbCrLf, sBoldFromOpt)
                                End If

                            ElseIf sNoprintQut = "True" Then  '앞뒤 수량과 단가 없이 품명만 출력 옵션값이 True일때
                                bp.PrintText(sSql1 & vbCrLf, sBoldFromOpt)
                            Else
                                bp.PrintText(sSql1 & Format(arr1, "").PadLeft(3) & vbCrLf, sBoldFromOpt)
                            End If

                        End If

                        If PrintDivLine_Opt = "True" Then
                            bp.PrintText("--------------------------------" & vbCrLf, sBoldFromOpt)
                        End If

                        Temp2 = Temp2 + 1

                        ' Temp2 counts printed item rows, so a blank line follows the 10th, 20th
                        ' and so on when m_bPrintSpaceLine is set.
                        If m_bPrintSpaceLine Then
                            If Temp2 Mod 10 = 0 Then
                                bp.PrintText(vbCrLf, sBoldFromOpt)
                            End If
                        End If
                    Else

                        ' This is the same logic as above with every column index one higher:
                        ' quantity in 6, amount in 9, supply in 14 and VAT in 15.
                        arr1 = IIf(Trim(DGTrade.Item(JJ, 6).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(JJ, 6).ToString.Replace(",", ""))
                        arr2 = Trim(DGTrade.Item(JJ, 7).ToString.Replace(",", ""))
                        arr3 = Trim(DGTrade.Item(JJ, 8).ToString.Replace(",", ""))

                        nOutPrice = Trim(DGTrade.Item(JJ, 9).ToString.Replace(",", ""))

                        nTotPrice = nTotPrice + nOutPrice

                        dSumVat = dSumVat + Val(DGTrade.Item(JJ, 15).ToString.Replace(",", ""))   '2020.03.23 완료
                        Select Case DGTrade.Item(JJ, 15)
                            Case "", "0"
                                dSumExemption = dSumExemption + Val(DGTrade.Item(JJ, 14).ToString.Replace(",", ""))  '2020.03.23 완료 
                                If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                    sSql1 = "*" & DGTrade.Item(JJ, 2)
                                Else
                                    sSql1 = DGTrade.Item(JJ, 2)
                                End If

                            Case Else
                                nPrePrice = nPrePrice + Val(DGTrade.Item(JJ, 14).ToString.Replace(",", ""))  '2020.03.23 완료
                                sSql1 = DGTrade.Item(JJ, 2)
                        End Select

                        If PrintNormNot_Opt = False Then
                            sSql1 = sSql1 & "/" & DGTrade.Item(JJ, 3)
                        End If

                        sSql1 = HLeft(sSql1, 19, False)

                        If ChkAT970Prt_Sale1_Opt = "True" Then

                            If sNoprintDan = "False" Then

                                If sNoprintQut = "False" Then
                                    bp.PrintText(sSql1 & Format(arr1, "").PadLeft(3) & Format(nOutPrice, "#,##0.###").PadLeft(10) & vbCrLf, sBoldFromOpt)
                                Else
                                    bp.PrintText(sSql1 & Format("", "").PadLeft(3) & Format(nOutPrice, "#,##0.###").PadLeft(10) & vbCrLf, sBoldFromOpt)
                                End If

                            ElseIf sNoprintQut = "True" Then  '앞뒤 수량과 단가 없이 품명만 출력 옵션값이 True일때
                                bp.PrintText(sSql1 & vbCrLf, sBoldFromOpt)
                            Else
                                bp.PrintText(sSql1 & Format(arr1, "").PadLeft(3) & vbCrLf, sBoldFromOpt)
                            End If

                        End If

                        If PrintDivLine_Opt = "True" Then
                            bp.PrintText("--------------------------------" & vbCrLf, sBoldFromOpt)
                        End If

                        Temp2 = Temp2 + 1

                        If m_bPrintSpaceLine Then
                            If Temp2 Mod 10 = 0 Then
                                bp.PrintText(vbCrLf, sBoldFromOpt)
                            End If
                        End If
                    End If
                End If
            Next JJ

            ' Finds the lowest and highest seq among the checked rows. With no checked row
            ' Temp3 is set to 99.
            If (m_sTblnm = "sale") = True And g_DBver >= "002" Then
                ' Integer.MaxValue serves as the start value for the minimum search, so any real
                ' seq replaces it.
                Temp3 = Integer.MaxValue
                MaxTemp = 0
                For JJ = 0 To m_RowCount - 2
                    If DGTrade.Item(JJ, 0) = "√" Then
                        If Temp3 > Val(DGTrade.Item(JJ, 1)) Then
                            Temp3 = Val(DGTrade.Item(JJ, 1))
                        End If
                        If MaxTemp < Val(DGTrade.Item(JJ, 1)) Then MaxTemp = Val(DGTrade.Item(JJ, 1))
                    End If
                Next JJ
                If Temp3 = Integer.MaxValue Then Temp3 = 99
                ' An error in the balance query is shown, but printing then carries on with
                ' whatever slastmibul holds.
                Try
                    sSql = ""
                    sSql = sSql & "SELECT sum(total) as total "
                    sSql = sSql & " FROM sale "
                    sSql = sSql & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' This sums the totals of all of this customer's sales with seq lower than the
                    ' first checked row. Those are the sales that came before this receipt.
                    sSql = sSql & " AND seq < " & Temp3

                    GetSqlReader(sSql, rs)

                    If Not rs Is Nothing Then
                        ' A SUM query gives one row, so the loop keeps that single value; a NULL
                        ' sum turns into 0 through Val.
                        Do Until Not rs.Read()
                            slastmibul = Val(rs.Item("total").ToString)
                        Loop
                    Else
                        slastmibul = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    rs.Close()
                End Try
            End If

            Dim nWinpriceQty As Double = 0
            Dim nWinpriceNow As Double = 0

            ' The seq-based payment helpers are used only for the newer sale layout. Other cases
            ' use NowInputPrice2. Each helper fills nWinpriceNow and nWinpriceQty by reference.
            If GetOptionValue("ChkSeqInputPrice", "True") = True Then
                If (m_sTblnm = "sale") = False Or g_DBver < "002" Then
                    nowinputprice = NowInputPrice2(txtCcode.Text, nWinpriceNow, nWinpriceQty)
                Else
                    slastmibul2 = NowInputPriceSeq(txtCcode.Text, Temp3, nWinpriceNow, nWinpriceQty)

                    ' When the checked rows span several seq values (lowest below highest),
                    ' payments are summed over that range. Otherwise they are taken for the single
                    ' seq.
                    If Temp3 <> MaxTemp And Temp3 < MaxTemp Then
                        nowinputprice = NowInputPriceSeqMulti(txtCcode.Text, Temp3, MaxTemp, nWinpriceNow, nWinpriceQty)
                    Else
                        nowinputprice = NowInputPriceSeqNow(txtCcode.Text, Temp3, nWinpriceNow, nWinpriceQty)
                    End If
                End If
            Else
                nowinputprice = NowInputPrice2(txtCcode.Text, nWinpriceNow, nWinpriceQty)
            End If


            'S2)=====================================================================

            bp.PrintText("================================" & vbCrLf, sBoldFromOpt)

            ' The taxable supply, VAT and tax-free supply lines are printed only when ChkHideAmt
            ' is "True".
            If GetOptionValue("ChkHideAmt", "False") = "True" Then
                bp.PrintText("과세  공급가액: " & Format(nPrePrice, "#,##0.###").PadLeft(16) & vbCrLf, sBoldFromOpt)
                bp.PrintText("부    가    세: " & Format(dSumVat, "#,##0.###").PadLeft(16) & vbCrLf, sBoldFromOpt)
                bp.PrintText("면세  공급가액: " & Format(dSumExemption, "#,##0.###").PadLeft(16) & vbCrLf, sBoldFromOpt)
            End If
            If ChkAT970Prt_Total_Opt = "True" Then
                bp.PrintText("총  합  금  액: " & Format(nTotPrice, "#,##0.###").PadLeft(16) & vbCrLf, sBoldFromOpt)
            End If
            ' The balance block is printed for the sale table, or for any table when ChkMibulUse
            ' is "True".
            If (m_sTblnm = "sale") = True Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                bp.PrintText("--------------------------------" & vbCrLf, sBoldFromOpt)
                If ChkAT970Prt_Omisu_Opt = "True" Then  '전미수액 체크
                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then              '매출이 아니면
                        If cbWhere.SelectedIndex = 1 Then
                            bp.PrintText("전미불액:" & Format(nClosingBalance, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                        Else
                            bp.PrintText("전미수액:" & Format(nClosingBalance, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                        End If
                    Else
                        ' Example: a stored balance of 70,000, earlier sales of 40,000 and
                        ' slastmibul2 of 15,000 print 95,000 as the previous balance.
                        bp.PrintText("전미수액:" & Format(nClosingBalance + slastmibul - slastmibul2, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                    End If
                End If

                If ChkAT970Prt_Remo_Opt = "True" Then                      '출금액 체크, 할인액 체크
                    If cbWhere.SelectedIndex = 1 Then
                        ' nWinpriceNow and nWinpriceQty are printed as the payment and discount
                        ' lines, and nowinputprice as their total.
                        bp.PrintText("  출금액:" & Format(nWinpriceNow, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                        bp.PrintText("  할인액:" & Format(nWinpriceQty, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                        bp.PrintText("총출금액:" & Format(nowinputprice, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                    Else
                        bp.PrintText("  입금액:" & Format(nWinpriceNow, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                        bp.PrintText("  할인액:" & Format(nWinpriceQty, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                        bp.PrintText("총입금액:" & Format(nowinputprice, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                    End If
                End If

                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    Dim sAftermibul As Double

                    If (m_sTblnm = "sale") = False Or g_DBver < "002" Then              '매출이 아니면
                        ' Example: total 30,000 plus previous balance 70,000 minus payments of
                        ' 20,000 prints 80,000. The seq layout also adds slastmibul and subtracts
                        ' slastmibul2.
                        sAftermibul = nTotPrice + nClosingBalance - nowinputprice
                    Else
                        sAftermibul = nTotPrice + nClosingBalance - nowinputprice + slastmibul - slastmibul2
                    End If

                    If cbWhere.SelectedIndex = 1 Then
                        bp.PrintText("현미불액:" & Format(sAftermibul, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                    Else
                        bp.PrintText("현미수액:" & Format(sAftermibul, "#,##0.###").PadLeft(23) & vbCrLf, sBoldFromOpt)
                    End If
                End If

                If ChkAT970Prt_Bank_Opt = "True" Then
                    ' The account number is read from the options at print time, with an empty
                    ' default.
                    stAccountNum = GetOptionValue("AccountNum", "")
                    bp.PrintText("계좌번호:" & stAccountNum.PadRight(23) & vbCrLf, sBoldFromOpt)
                End If
            End If

            If ChkAT970Prt_Memo_Opt = "True" Then
                bp.PrintText(PrintMemo_Opt & vbCrLf, sBoldFromOpt)
            End If
            bp.PrintText("================================" & vbCrLf, sBoldFromOpt)

            ' The loop runs from 0, so Val(OPT_PrtBlank) + 1 line feeds are printed. "3" gives 4
            ' feeds, and an empty value gives 1.
            For i = 0 To Val(OPT_PrtBlank)
                bp.PrintText(vbCrLf, 0)
            Next

            ' Leaving here still runs the Finally block, which waits for the job and closes the
            ' printer.
            Exit Sub

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Waiting for the print to finish before Close lets the queued receipt reach the
            ' printer.
            bp.WaitUntilPrintEnd()
            bp.Close()
        End Try

    End Sub


    '////////////////////////////////////////////////////////////////////////////


    Private Sub btnPreClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreClose.Click
        ' Only hides the preview panel; no other state changes.
        pnlPreveiw.Visible = False
    End Sub

End Class
