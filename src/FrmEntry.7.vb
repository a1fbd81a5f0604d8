' Saves one entry-form line into the sale or buy table and records special prices.
' SellBuy_MultySave reads the storage, quantities, unit price and discount from the form, works
' out the total quantity and the discount, and gets amount and tax from GetCalcVat. It then
' inserts a new row or updates an existing same-day row. sale_Check finds that row and leaves its
' old quantities and key in the m_Old fields, which the update branch reads. Stock is adjusted
' through UpdateCurnInvnQnt, and the form is cleared only after the statement succeeds.
' IntSpecialPrice writes product_d price rows when the entered price differs from m_dDanga.
Imports VB = Microsoft.VisualBasic

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records the price dNowDanga for a customer/product pair in product_d when it differs from
    ''' m_dDanga. LabDan.Text picks the action: "기본" and "다중" insert a new row dated today, and "특별"
    ''' updates the existing row. Any other label text, or an unchanged price, writes nothing.
    ''' </summary>
    Private Sub IntSpecialPrice(ByVal ccode As String, ByVal pcode As String, _
    ByVal iGubun As Integer, ByVal dNowDanga As Double)
        '특별 단가테이블 
        Dim sSql As String = ""
        Try
            ' The three cases are matched on the exact label text, so a label with any other value
            ' falls through with no write and no message.
            Select Case Me.LabDan.Text
                Case "기본"
                    ' m_dDanga is the price the form held before editing; with equal prices no row
                    ' is written. For example, with m_dDanga 1000 and dNowDanga 1200, a row with
                    ' price 1200 is added.
                    If dNowDanga <> m_dDanga Then
                        sSql = ""
                        sSql = sSql & "INSERT INTO product_d (ccode, pcode, price, sdate, part)"
                        sSql = sSql & " VALUES("
                        ' Single quotes are doubled so that codes containing an apostrophe stay
                        ' inside the SQL string literal.
                        sSql = sSql & " '" & Replace(ccode, "'", "''") & "' "
                        sSql = sSql & ", '" & Replace(pcode, "'", "''") & "' "
                        sSql = sSql & ", " & dNowDanga
                        ' sdate is stored as text in yyyy-MM-dd form, which is the same format
                        ' used for dealdate elsewhere in this form.
                        sSql = sSql & ", '" & Format(Now, "yyyy-MM-dd") & "' "
                        sSql = sSql & ", " & iGubun
                        sSql = sSql & ")"
                        If SqlExecute(sSql) = False Then
                            MessageBox.Show(g_sSaveErrorMsg)
                            Exit Sub
                        End If
                    End If
                ' For an existing special price, the row is located by customer, product, part and
                ' the old price m_dDanga, then given the new price and today's date.
                Case "특별"
                    If dNowDanga <> m_dDanga Then
                        sSql = ""
                        sSql = sSql & "UPDATE product_d SET "
                        sSql = sSql & " price = " & dNowDanga
                        sSql = sSql & ", sdate = '" & Format(Now, "yyyy-MM-dd") & "' "
                        sSql = sSql & " WHERE ccode = '" & Replace(ccode, "'", "''") & "' "
                        sSql = sSql & " AND pcode = '" & Replace(pcode, "'", "''") & "' "
                        ' Matching on the old price means a row whose stored price no longer
                        ' equals m_dDanga is not changed by this statement.
                        sSql = sSql & " AND price = " & m_dDanga
                        sSql = sSql & " AND part = " & iGubun

                        If SqlExecute(sSql) = False Then
                            MessageBox.Show(g_sSaveErrorMsg)
                            Exit Sub
                        End If
                    End If
                Case "다중"
                    If dNowDanga <> m_dDanga Then
                        sSql = ""
                        sSql = sSql & "INSERT INTO product_d (ccode, pcode, price, sdate, part)"
                        sSql = sSql & " VALUES("
                        sSql = sSql & " '" & Replace(ccode, "'", "''") & "' "
                        sSql = sSql & ", '" & Replace(pcode, "'", "''") & "' "
                        sSql = sSql & ", " & dNowDanga
                        sSql = sSql & ", '" & Format(Now, "yyyy-MM-dd") & "' "
                        sSql = sSql & ", " & iGubun
                        sSql = sSql & ")"
                        If SqlExecute(sSql) = False Then
                            MessageBox.Show(g_sSaveErrorMsg)
                            Exit Sub
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Any exception is reported to the user and swallowed, so callers get no signal that
            ' the price was not recorded.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and executes one INSERT or UPDATE for the current form line against the table named
    ''' in m_sTblnm ("sale" or "buy"), adjusts stock, then clears the inputs and refreshes the
    ''' trader display. Errors are shown in a message box and not rethrown.
    ''' </summary>
    Private Sub SellBuy_MultySave()
        Dim dDC As Double
        Dim dAmount As Double
        Dim seq As Integer
        Dim dTax As Double
        Dim dCode As String
        Dim dBoxQnt As Double
        Dim dTotalQnt As Double '총수량
        Dim dpackqnt As Double
        Dim dpiceqnt As Double
        Dim dDanga As Double
        Dim sSellday As String
        Dim iStorage As Integer
        Dim sPCODE As String
        Dim dTotal As Double
        Try
            Dim iPos As Integer
            Dim reader As System.Data.SqlServerCe.SqlCeDataReader = Nothing
            ' The storage combo items begin with a numeric code followed by a space. For "3 Main",
            ' InStr gives 2, Left takes "3 " and Val yields 3. An item with no space gives
            ' position 0, an empty prefix and storage 0.
            iPos = InStr(Me.cbStorage.SelectedItem, " ")
            iStorage = Val(VB.Left(Me.cbStorage.SelectedItem, iPos))

            dCode = Me.txtCcode.Text

            sPCODE = txtPCode.Text
            ' Thousands separators are removed before Val, so "1,200" becomes 1200; Val stops at
            ' the first character that is not numeric.
            dBoxQnt = Val(Me.TxtBoxQnt.Text.ToString.Replace(",", ""))
            dpiceqnt = Val(Me.txtQty.Text.ToString.Replace(",", ""))
            ' packqnt is the number of pieces per box for this product, read from product_m.
            dpackqnt = Val(GetSqlScalar("product_m", "packqnt", "code = '" & Replace(sPCODE, "'", "''") & "' "))

            ' Total pieces equal boxes times pieces per box plus loose pieces. With packqnt 12, 2
            ' boxes and 5 pieces, dTotalQnt is 29. A packqnt of 0 makes the box count add nothing.
            dTotalQnt = (dpackqnt * dBoxQnt) + dpiceqnt

            dDanga = Val(Me.DdPrice.Text.Replace(",", ""))
            '거래일자 
            sSellday = Format(Now, "yyyy-MM-dd")
            ' SelectDCKind_Opt 0 applies the discount to the whole line, and 1 applies it per
            ' unit. SelectDCGubun_Opt 0 treats TxtDC as a money amount, and any other value treats
            ' it as a percentage.
            If SelectDCKind_Opt = 0 Then
                If SelectDCGubun_Opt = 0 Then
                    '금액 
                    dDC = Val(TxtDC.Text.Replace(",", ""))
                Else
                    ' In tax-inclusive mode (m_iTaxmode 2), the percentage is taken from price
                    ' times quantity times 1.1. For 29 pieces at 1000 with 10%, that is 29000 ×
                    ' 1.1 × 0.1 = 3190. Otherwise it is round(29000) × 0.1 = 2900.
                    If m_iTaxmode = 2 Then '부가세포함 
                        dDC = RoundArith((dTotalQnt * dDanga) * (1.1) * (Val(TxtDC.Text.Replace(",", "")) / 100), 0)
                    Else
                        dDC = RoundArith(dDanga * dTotalQnt, 0) * (Val(TxtDC.Text.Replace(",", "")) / 100)
                    End If

                End If
            ElseIf SelectDCKind_Opt = 1 Then
                ' A per-unit money discount is multiplied by the quantity, so 50 off each of 29
                ' pieces gives 1450. A per-unit percentage gives round(29 × 1000 × 0.1) = 2900.
                If SelectDCGubun_Opt = 0 Then
                    '금액 
                    dDC = dTotalQnt * Val(TxtDC.Text.Replace(",", ""))
                Else
                    dDC = RoundArith(dTotalQnt * (dDanga * (Val(TxtDC.Text.Replace(",", "")) / 100)), 0)
                End If
            End If
            ' GetCalcVat fills dAmount and dTax by reference from the customer, product, quantity
            ' and price. Both values are needed before the total is formed.
            Call GetCalcVat(dCode, sPCODE, dTotalQnt, dDanga, dAmount, dTax)

            ' Line total is amount plus tax minus discount. For example, 29000 + 2900 − 2900 =
            ' 29000.
            dTotal = (dAmount + dTax) - dDC

            Dim sSql As String
            sSql = ""
            ' Only the "sale" and "buy" tables produce a statement; for any other m_sTblnm, sSql
            ' stays empty.
            If m_sTblnm = "sale" Or m_sTblnm = "buy" Then '판매장부
                ' SelectQntUse_Opt is compared as the text "True". Only when it matches does the
                ' code look for an existing same-day row to merge into.
                If SelectQntUse_Opt = "True" Then
                    ' sale_Check searches m_sTblnm, so it covers buy entries too. When it returns
                    ' True, it has also loaded m_OldQnt, m_OldBoxQnt, m_OldPiceQnt, m_OldCode and
                    ' m_OldDC, which the update branch below depends on.
                    If sale_Check(iStorage, dCode, sPCODE, sSellday) = False Then '추가
                        ' Buy entries, and sale entries when g_DBver sorts below "002" as a
                        ' string, use the insert without a seq column. Sale entries on later
                        ' database versions also store seq.
                        If (m_sTblnm = "sale") = False Or (g_DBver < "002") = True Then
                            sSql = sSql & " INSERT INTO " & m_sTblnm
                            sSql = sSql & " (scode, ccode, cname, pcode, pname"
                            sSql = sSql & ", pnorm, qnt, price, amount, tax, dc"
                            sSql = sSql & ", total, dealdate, dealtime, boxqnt, piceqnt) "

                            sSql = sSql & " VALUES ("
                            sSql = sSql & " " & iStorage
                            sSql = sSql & ", '" & Replace(txtCcode.Text, "'", "''") & "'"
                            sSql = sSql & ", '" & Replace(txtCName.Text, "'", "''") & "'"
                            sSql = sSql & ", '" & Replace(Me.txtPCode.Text, "'", "''") & "'"
                            sSql = sSql & ", '" & Replace(Me.txtPName.Text, "'", "''") & "'"
                            sSql = sSql & ", '" & Replace(Me.txtPNorm.Text, "'", "''") & "'"
                            sSql = sSql & ", " & dTotalQnt
                            sSql = sSql & ", " & dDanga
                            sSql = sSql & ", " & dAmount
                            sSql = sSql & ", " & dTax
                            sSql = sSql & ", " & (dDC)
                            sSql = sSql & ", " & dTotal
                            sSql = sSql & ", '" & Format(Now, "yyyy-MM-dd") & "'"
                            sSql = sSql & ", '" & Format(Now, "HHmm") & "'"
                            sSql = sSql & ", " & dBoxQnt
                            sSql = sSql & ", " & dpiceqnt
                            sSql = sSql & ")"
                        Else
                            ' A non-zero m_seq is reused as is. Otherwise the largest non-zero seq
                            ' already stored for this customer in sale is taken.
                            If m_seq <> 0 Then
                                seq = m_seq
                            Else
                                Try
                                    sSql = ""
                                    sSql = sSql & "SELECT max(seq) as seq "
                                    sSql = sSql & " FROM sale "
                                    sSql = sSql & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
                                    sSql = sSql & " AND seq <> 0 "
                                    GetSqlReader(sSql, reader)
                                    If reader Is Nothing = False Then
                                        ' MAX returns one row. With no matching rows it is NULL,
                                        ' which turns into an empty string, Val gives 0, and seq
                                        ' falls back to 1. With an existing maximum of 4, seq
                                        ' stays 4 and is not incremented.
                                        Do While (reader.Read())
                                            seq = Val(reader("seq").ToString())
                                        Loop
                                        If seq = 0 Then
                                            seq = 1
                                        Else

                                        End If
                                    Else
                                        seq = 1
                                    End If
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                Finally
                                    reader.Close()
                                End Try
                            End If

                            ' sSql is reset here because it still holds the SELECT text used to
                            ' read seq.
                            sSql = ""
                            sSql = sSql & " INSERT INTO " & m_sTblnm
                            sSql = sSql & " (scode, ccode, cname, pcode, pname"
                            sSql = sSql & ", pnorm, qnt, price, amount, tax, dc"
                            sSql = sSql & ", total, dealdate, dealtime, boxqnt, piceqnt, seq) "

                            sSql = sSql & " VALUES ("
                            sSql = sSql & " " & iStorage
                            sSql = sSql & ", '" & Replace(txtCcode.Text, "'", "''") & "'"
                            sSql = sSql & ", '" & Replace(txtCName.Text, "'", "''") & "'"
                            sSql = sSql & ", '" & Replace(Me.txtPCode.Text, "'", "''") & "'"
                            sSql = sSql & ", '" & Replace(Me.txtPName.Text, "'", "''") & "'"
                            sSql = sSql & ", '" & Replace(Me.txtPNorm.Text, "'", "''") & "'"
                            sSql = sSql & ", " & dTotalQnt
                            sSql = sSql & ", " & dDanga
                            sSql = sSql & ", " & dAmount
                            sSql = sSql & ", " & dTax
                            sSql = sSql & ", " & (dDC)
                            sSql = sSql & ", " & dTotal
                            sSql = sSql & ", '" & Format(Now, "yyyy-MM-dd") & "'"
                            sSql = sSql & ", '" & Format(Now, "HHmm") & "'"
                            sSql = sSql & ", " & dBoxQnt
                            sSql = sSql & ", " & dpiceqnt
                            sSql = sSql & ", " & seq
                            sSql = sSql & ")"
                        End If


                    Else '변경
                        ' Merging into the existing row: amount and tax are recalculated for the
                        ' combined quantity (new plus m_OldQnt). With 10 pieces already stored and
                        ' 29 new, they are computed for 39.
                        Call GetCalcVat(dCode, sPCODE, dTotalQnt + m_OldQnt, dDanga, dAmount, dTax)
                        ' In this branch the total is amount plus tax with no discount subtracted,
                        ' while the dc column below receives only the new entry's discount.
                        dTotal = (dAmount + dTax)

                        sSql = ""
                        sSql = sSql & "UPDATE " & m_sTblnm & " SET "
                        sSql = sSql & "  scode = " & iStorage
                        sSql = sSql & ", ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
                        sSql = sSql & ", cname = '" & Replace(txtCName.Text, "'", "''") & "'"
                        sSql = sSql & ", pcode = '" & Replace(Me.txtPCode.Text, "'", "''") & "'"
                        sSql = sSql & ", pname = '" & Replace(Me.txtPName.Text, "'", "''") & "'"
                        sSql = sSql & ", pnorm = '" & Replace(Me.txtPNorm.Text, "'", "''") & "'"
                        sSql = sSql & ", qnt = " & dTotalQnt + m_OldQnt
                        sSql = sSql & ", price = " & dDanga
                        sSql = sSql & ", amount = " & dAmount
                        sSql = sSql & ", tax = " & dTax
                        sSql = sSql & ", dc = " & (dDC)
                        sSql = sSql & ", total = " & dTotal
                        sSql = sSql & ", dealdate = '" & Format(Now, "yyyy-MM-dd") & "'"
                        sSql = sSql & ", dealtime = '" & Format(Now, "HHmm") & "'"
                        ' Box and piece counts are likewise added to the stored ones, and the row
                        ' is identified by its code key m_OldCode read in sale_Check.
                        sSql = sSql & ", boxqnt = " & dBoxQnt + m_OldBoxQnt
                        sSql = sSql & ", piceqnt = " & dpiceqnt + m_OldPiceQnt
                        sSql = sSql & " WHERE code = " & m_OldCode
                    End If

                    ' Stock moves by this entry's quantity only, not the merged total: a sale
                    ' subtracts dTotalQnt and a buy adds it. This happens before the sale/buy
                    ' statement is executed.
                    If m_sTblnm = "sale" Then
                        '재고처리 
                        UpdateCurnInvnQnt(Me.txtPCode.Text, dTotalQnt * -1, iStorage)
                    Else
                        UpdateCurnInvnQnt(Me.txtPCode.Text, dTotalQnt, iStorage)
                    End If
                Else '재고 사용 안함
                    ' Without the merge option, every entry becomes a new row; the choice between
                    ' the seq and non-seq inserts follows the same rule as above.
                    If (m_sTblnm = "sale") = False Or (g_DBver < "002") = True Then
                        sSql = sSql & " INSERT INTO " & m_sTblnm
                        sSql = sSql & " (scode, ccode, cname, pcode, pname"
                        sSql = sSql & ", pnorm, qnt, price, amount, tax, dc"
                        sSql = sSql & ", total, dealdate, dealtime, boxqnt, piceqnt) "

                        sSql = sSql & " VALUES ("
                        sSql = sSql & " " & iStorage
                        sSql = sSql & ", '" & Replace(txtCcode.Text, "'", "''") & "'"
                        sSql = sSql & ", '" & Replace(txtCName.Text, "'", "''") & "'"
                        sSql = sSql & ", '" & Replace(Me.txtPCode.Text, "'", "''") & "'"
                        sSql = sSql & ", '" & Replace(Me.txtPName.Text, "'", "''") & "'"
                        sSql = sSql & ", '" & Replace(Me.txtPNorm.Text, "'", "''") & "'"
                        sSql = sSql & ", " & dTotalQnt
                        sSql = sSql & ", " & dDanga
                        sSql = sSql & ", " & dAmount
                        sSql = sSql & ", " & dTax
                        sSql = sSql & ", " & (dDC)
                        sSql = sSql & ", " & dTotal
                        sSql = sSql & ", '" & Format(Now, "yyyy-MM-dd") & "'"
                        sSql = sSql & ", '" & Format(Now, "HHmm") & "'"
                        sSql = sSql & ", " & dBoxQnt
                        sSql = sSql & ", " & dpiceqnt
                        sSql = sSql & ")"
                    Else
                        ' Same seq choice as in the merge path: reuse m_seq, or else take the
                        ' customer's current maximum, with 1 when there is none.
                        If m_seq <> 0 Then
                            seq = m_seq
                        Else
                            Try
                                sSql = ""
                                sSql = sSql & "SELECT max(seq) as seq "
                                sSql = sSql & " FROM sale "
                                sSql = sSql & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
                                sSql = sSql & " AND seq <> 0 "
                                GetSqlReader(sSql, reader)
                                If reader Is Nothing = False Then
                                    Do While (reader.Read())
                                        seq = Val(reader("seq").ToString())
                                    Loop
                                    If seq = 0 Then
                                        seq = 1
                                    Else

                                    End If
                                Else
                                    seq = 1
                                End If
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            Finally
                                reader.Close()
                            End Try
                        End If

                        sSql = ""
                        sSql = sSql & " INSERT INTO " & m_sTblnm
                        sSql = sSql & " (scode, ccode, cname, pcode, pname"
                        sSql = sSql & ", pnorm, qnt, price, amount, tax, dc"
                        sSql = sSql & ", total, dealdate, dealtime, boxqnt, piceqnt, seq) "

                        sSql = sSql & " VALUES ("
                        sSql = sSql & " " & iStorage
                        sSql = sSql & ", '" & Replace(txtCcode.Text, "'", "''") & "'"
                        sSql = sSql & ", '" & Replace(txtCName.Text, "'", "''") & "'"
                        sSql = sSql & ", '" & Replace(Me.txtPCode.Text, "'", "''") & "'"
                        sSql = sSql & ", '" & Replace(Me.txtPName.Text, "'", "''") & "'"
                        sSql = sSql & ", '" & Replace(Me.txtPNorm.Text, "'", "''") & "'"
                        sSql = sSql & ", " & dTotalQnt
                        sSql = sSql & ", " & dDanga
                        sSql = sSql & ", " & dAmount
                        sSql = sSql & ", " & dTax
                        sSql = sSql & ", " & (dDC)
                        sSql = sSql & ", " & dTotal
                        sSql = sSql & ", '" & Format(Now, "yyyy-MM-dd") & "'"
                        sSql = sSql & ", '" & Format(Now, "HHmm") & "'"
                        sSql = sSql & ", " & dBoxQnt
                        sSql = sSql & ", " & dpiceqnt
                        sSql = sSql & ", " & seq
                        sSql = sSql & ")"
                    End If

                    ' Stock is adjusted here as well, with the sign chosen by table as in the
                    ' merge path.
                    If m_sTblnm = "sale" Then
                        '재고처리 
                        UpdateCurnInvnQnt(Me.txtPCode.Text, dTotalQnt * -1, iStorage)
                    Else
                        UpdateCurnInvnQnt(Me.txtPCode.Text, dTotalQnt, iStorage)
                    End If
                End If
            End If
            ' The built statement runs once here. On failure the save error message is shown and
            ' the form keeps its inputs.
            If SqlExecute(sSql) = False Then
                MessageBox.Show(g_sSaveErrorMsg)
                Exit Sub
            End If
            ' Inputs are cleared and the trader view is refreshed only after a successful write,
            ' so a failed save leaves the entry for another try.
            Call Inputcleartext(False)
            Refresh_Trader(txtCcode.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when m_sTblnm already holds a row with the same storage, product, customer and
    ''' deal date, and loads that row's quantities, discount and code into the m_Old fields for the
    ''' caller's UPDATE. It returns False when no row matches or when any error occurs, which leads
    ''' the caller to insert.
    ''' </summary>
    Private Function sale_Check(ByVal scode As Integer, ByVal Ccode As String, _
        ByVal Pcode As String, ByVal Sellday As String) As Boolean
        Dim m_rs As System.Data.SqlServerCe.SqlCeDataReader = Nothing
        Dim rowReccnt As Integer
        Dim sSql As String
        Try
            sale_Check = False
            ' The count comes first, so the detail query runs only when at least one row exists.
            rowReccnt = GetSQLCount(m_sTblnm, " scode=" & scode & " AND pcode='" & Replace(Pcode, "'", "''") & "' AND ccode = '" & Replace(Ccode, "'", "''") & "' AND dealdate = '" & Replace(Sellday, "'", "''") & "'")
            If rowReccnt = 0 Then
                sale_Check = False
            ElseIf rowReccnt > 0 Then
                sale_Check = True
                sSql = ""
                sSql = sSql & "SELECT qnt, boxqnt, piceqnt, code, dc "
                sSql = sSql & " FROM " & m_sTblnm
                sSql = sSql & " WHERE scode=" & scode
                sSql = sSql & " AND pcode='" & Replace(Pcode, "'", "''") & "'"
                sSql = sSql & " AND ccode = '" & Replace(Ccode, "'", "''") & "'"
                sSql = sSql & " AND dealdate = '" & Replace(Sellday, "'", "''") & "'"

                GetSqlReader(sSql, m_rs)
                If m_rs Is Nothing = False Then
                    ' If several rows match, the loop overwrites the m_Old fields on each pass, so
                    ' the values of the last row read remain.
                    Do While (m_rs.Read())
                        m_OldQnt = Val(m_rs("qnt").ToString())
                        m_OldBoxQnt = Val(m_rs("boxqnt").ToString())
                        m_OldPiceQnt = Val(m_rs("piceqnt").ToString())
                        m_OldCode = Val(m_rs("code").ToString())
                        m_OldDC = Val(m_rs("dc").ToString())
                    Loop
                End If
                ' The reader is closed only in the branch that opened it; when no rows match, it
                ' is never opened.
                m_rs.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            sale_Check = False
        End Try

    End Function
    ''' <summary>
    ''' Does the same check as sale_Check but always against the buy table regardless of m_sTblnm,
    ''' and fills the same m_Old fields from the matching buy row.
    ''' </summary>
    Private Function buy_Check(ByVal scode As Integer, ByVal Ccode As String, _
        ByVal Pcode As String, ByVal Sellday As String) As Boolean

        Dim m_rs As System.Data.SqlServerCe.SqlCeDataReader = Nothing
        Dim rowReccnt As Integer
        Dim sSql As String
        Try
            buy_Check = False
            ' Same storage, product, customer and date match as sale_Check, with the table name
            ' fixed to buy.
            rowReccnt = GetSQLCount("buy", " scode=" & scode & " AND pcode='" & Replace(Pcode, "'", "''") & "' AND ccode = '" & Replace(Ccode, "'", "''") & "' AND dealdate = '" & Replace(Sellday, "'", "''") & "'")
            If rowReccnt = 0 Then
                buy_Check = False
            ElseIf rowReccnt > 0 Then
                buy_Check = True
                sSql = ""
                sSql = sSql & "SELECT qnt, boxqnt, piceqnt, code, dc "
                sSql = sSql & " FROM buy "
                sSql = sSql & " WHERE scode=" & scode
                sSql = sSql & " AND pcode='" & Replace(Pcode, "'", "''") & "'"
                sSql = sSql & " AND ccode = '" & Replace(Ccode, "'", "''") & "'"
                sSql = sSql & " AND dealdate = '" & Replace(Sellday, "'", "''") & "'"

                GetSqlReader(sSql, m_rs)
                If m_rs Is Nothing = False Then
                    ' With more than one match, the last row read determines m_OldQnt,
                    ' m_OldBoxQnt, m_OldPiceQnt, m_OldCode and m_OldDC.
                    Do While (m_rs.Read())
                        m_OldQnt = Val(m_rs("qnt").ToString())
                        m_OldBoxQnt = Val(m_rs("boxqnt").ToString())
                        m_OldPiceQnt = Val(m_rs("piceqnt").ToString())
                        m_OldCode = Val(m_rs("code").ToString())
                        m_OldDC = Val(m_rs("dc").ToString())
                    Loop
                End If
                m_rs.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Any error is shown and reported as "no existing row".
            buy_Check = False
        End Try

    End Function
End Class
