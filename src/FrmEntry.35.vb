' Handles editing of trade lines shown in the DGTrade grid, plus a few keypress and print handlers
' on the same entry form. When the current cell moves onto a quantity, pack-quantity, price or
' discount column, the grid handler opens a numeric keypad dialog that exchanges its value through
' the shared g_sNum field. It then recomputes the line's total quantity and discount and saves the
' line through Trade_Change, which rewrites the matching sale or buy row and reloads the trader
' view. For quantity edits, stock is adjusted in two steps around the save: the old quantity is
' backed out and the new one is applied. In the disposal-registration mode, a remark kept in
' g_sBigo is saved separately through Trade_Bigo_Change.
Option Strict Off
Option Explicit On
Imports PrinterDLL_Net
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs each time the grid's current cell changes, so simply clicking or tabbing into an
    ''' editable column starts an edit. The grid has two column layouts. Every column index in the
    ''' second branch is one higher than in the first, so any new column must be added to both
    ''' branches.
    ''' </summary>
    Private Sub DGTrade_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGTrade.CurrentCellChanged
        Dim SumRowIdx, SubRowIdx, SubColIdx As Integer
        Dim BPriceNew, BGongDC, DGQnt2, PackQnt, BQnt As Double
        Dim sPCode, sPrnGubun As String
        Dim BPack As Double
        Dim SubRowIdx2 As Integer
        Dim sPrnGubun2 As String
        Dim BDGQnt2 As Double

        ' Without a customer code there is no trade to edit, and Trade_Change would refresh
        ' against an empty code.
        If Me.txtCcode.Text = "" Then Exit Sub

        ' Order lines are not edited through this handler.
        Select Case m_sTblnm
            Case "order_m"
                Exit Sub
        End Select

        Try
            ' g_DBver is compared as a string, so "001" takes the older layout and "002" or later
            ' takes the newer one. That newer layout only applies to the sale table.
            If m_sTblnm <> "sale" Or g_DBver < "002" Then
                SubRowIdx2 = Me.DGTrade.CurrentCell.RowNumber
                SubColIdx = Me.DGTrade.CurrentCell.ColumnNumber

                ' Column 12 holds the trade row's key. Blank or zero rows, such as empty grid
                ' lines, are skipped.
                If Val(Me.DGTrade.Item(SubRowIdx2, 12).ToString) = 0 Then Exit Sub
                If SubRowIdx2 < 0 Then Exit Sub

                ' When price changes are not allowed, entering the price (6) or discount (7)
                ' column does nothing.
                If g_bPriceChang = False Then
                    If SubColIdx = 6 OrElse SubColIdx = 7 Then Exit Sub

                End If

                ' SumRowIdx is the database key of the trade row, later used as the WHERE code in
                ' Trade_Change. It is not a grid row index.
                SumRowIdx = CInt(Val(Me.DGTrade.Item(SubRowIdx2, 12)))
                sPCode = Me.DGTrade.Item(SubRowIdx2, 11)

                ' Cells hold formatted text, so thousands separators are removed before Val.
                ' Otherwise Val("1,200") would stop at the comma and return 1.
                BPriceNew = Val(Me.DGTrade.Item(SubRowIdx2, 6).ToString.Replace(",", ""))
                BGongDC = Val(Me.DGTrade.Item(SubRowIdx2, 7).ToString.Replace(",", ""))
                BDGQnt2 = 0
                BQnt = Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", ""))
                BPack = Val(Me.DGTrade.Item(SubRowIdx2, 4).ToString.Replace(",", ""))
                DGQnt2 = Val(Me.DGTrade.Item(SubRowIdx2, 3).ToString.Replace(",", ""))
                sPrnGubun2 = Me.DGTrade.Item(SubRowIdx2, 9)

                ' Units per pack for this product, used to expand a pack count into a total
                ' quantity. Single quotes in the code are doubled so they stay inside the SQL
                ' literal.
                PackQnt = Val(GetSqlScalar("product_m", "packqnt", "code = '" + Replace(sPCode, "'", "''") + "' "))

                Select Case SubColIdx
                    Case 3 '>>수량
                        ' g_sNum is seeded with the current cell value before the keypad opens. If
                        ' g_bNumView is off, no dialog is shown and whatever g_sNum already holds
                        ' is used.
                        If g_bNumView Then
                            g_sNum = Me.DGTrade.Item(SubRowIdx2, 3).ToString.Replace(",", "")
                            FrmNum.ShowDialog()
                        End If
                        ' Only a value that differs from the cell counts as an edit. Re-entering
                        ' the same number skips both the stock adjustments and the save.
                        If Me.DGTrade.Item(SubRowIdx2, 3).ToString.Replace(",", "") <> g_sNum Then

                            ' First half of the stock adjustment, which backs out the old total
                            ' quantity (column 5). A sale adds it back to stock and a buy removes
                            ' it.
                            If m_sTblnm = "sale" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", "")), sPrnGubun2)
                            ElseIf m_sTblnm = "buy" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", "")) * -1, sPrnGubun2)
                            End If

                            BDGQnt2 = BQnt
                            ' Total quantity equals packs times units per pack plus loose pieces.
                            ' For example, 3 packs with PackQnt 12 and 5 pieces gives 41.
                            BQnt = Val(g_sNum) * PackQnt + Val(Me.DGTrade.Item(SubRowIdx2, 4).ToString.Replace(",", ""))
                            Me.DGTrade.Item(SubRowIdx2, 5) = BQnt
                            ' Keeps the discount proportional to quantity. An old quantity of 10
                            ' with a discount of 500 becomes 200 when the new quantity is 4. When
                            ' the old quantity is 0, the discount stays as it was.
                            If BDGQnt2 <> 0 Then
                                BGongDC = BQnt * (BGongDC / BDGQnt2)
                            End If
                            Me.DGTrade.Item(SubRowIdx2, 7) = RoundArith(BGongDC, 0)


                            ' Saves the new quantity together with the pack count (the entered
                            ' value) and the piece count (column 4).
                            Trade_Change(SumRowIdx, sPCode, BQnt, BPriceNew, RoundArith(BGongDC, 0), sPrnGubun2, Val(g_sNum), Val(Me.DGTrade.Item(SubRowIdx2, 4).ToString.Replace(",", "")))

                            ' Second half of the stock adjustment, which applies the new quantity.
                            ' For a sale going from 10 to 4, the stock changes by +10 and then −4,
                            ' a net of +6.
                            If m_sTblnm = "sale" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", "")) * -1, sPrnGubun2)
                            ElseIf m_sTblnm = "buy" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", "")), sPrnGubun2)
                            End If
                        End If

                        ' The cell is written only after Trade_Change has already refreshed the
                        ' trader view. Focus moves away so the grid can fire this event again, and
                        ' g_bNumView is set back on so the next cell entry shows the keypad.
                        Me.DGTrade.Item(SubRowIdx2, 3) = Val(g_sNum)
                        txtPName.Focus()
                        g_bNumView = True

                    Case 4 '>>포장수량
                        If g_bNumView Then
                            g_sNum = Me.DGTrade.Item(SubRowIdx2, 4).ToString.Replace(",", "")
                            FrmNum.ShowDialog()
                        End If
                        ' Same flow as the quantity column, but here the entered value is the
                        ' piece count while the pack count is read from column 3.
                        If Me.DGTrade.Item(SubRowIdx2, 4).ToString.Replace(",", "") <> g_sNum Then

                            If m_sTblnm = "sale" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", "")), sPrnGubun2)
                            ElseIf m_sTblnm = "buy" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", "")) * -1, sPrnGubun2)
                            End If


                            BDGQnt2 = BQnt
                            BQnt = Val(Me.DGTrade.Item(SubRowIdx2, 3).ToString.Replace(",", "")) * PackQnt + Val(g_sNum)
                            Me.DGTrade.Item(SubRowIdx2, 5) = BQnt
                            If BDGQnt2 <> 0 Then
                                BGongDC = BQnt * (BGongDC / BDGQnt2)
                            End If
                            Me.DGTrade.Item(SubRowIdx2, 7) = RoundArith(BGongDC, 0)


                            Trade_Change(SumRowIdx, sPCode, BQnt, BPriceNew, RoundArith(BGongDC, 0), sPrnGubun2, Val(Me.DGTrade.Item(SubRowIdx2, 3).ToString.Replace(",", "")), Val(g_sNum))

                            If m_sTblnm = "sale" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", "")) * -1, sPrnGubun2)
                            ElseIf m_sTblnm = "buy" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx2, 5).ToString.Replace(",", "")), sPrnGubun2)
                            End If
                        End If

                        Me.DGTrade.Item(SubRowIdx2, 4) = Val(g_sNum)
                        txtPName.Focus()
                        g_bNumView = True

                    ' Total quantity is derived from packs and pieces, so entering this column
                    ' does nothing.
                    Case 5 '>>총수량

                    Case 6 '>>단가
                        If g_bNumView Then
                            g_sNum = Me.DGTrade.Item(SubRowIdx2, 6).ToString.Replace(",", "")
                            FrmNum.ShowDialog()
                        End If
                        If Me.DGTrade.Item(SubRowIdx2, 6).ToString.Replace(",", "") <> g_sNum Then
                            ' A price change leaves quantities unchanged, so stock is not touched.
                            ' The existing quantity, discount, packs and pieces are passed along
                            ' unchanged.
                            Trade_Change(SumRowIdx, sPCode, BQnt, Val(g_sNum), BGongDC, sPrnGubun2, DGQnt2, BPack)
                        End If
                        Me.DGTrade.Item(SubRowIdx2, 6) = g_sNum
                        txtPName.Focus()
                        g_bNumView = True

                    Case 7 '>>할인액
                        If g_bNumView Then
                            g_sNum = Me.DGTrade.Item(SubRowIdx2, 7).ToString.Replace(",", "")
                            FrmNum.ShowDialog()
                        End If
                        If Me.DGTrade.Item(SubRowIdx2, 7).ToString.Replace(",", "") <> g_sNum Then
                            ' A discount change is saved as entered. It is not scaled by quantity
                            ' the way it is after a quantity edit.
                            Trade_Change(SumRowIdx, sPCode, BQnt, BPriceNew, Val(g_sNum), sPrnGubun2, DGQnt2, BPack)
                        End If
                        Me.DGTrade.Item(SubRowIdx2, 7) = g_sNum
                        txtPName.Focus()
                        g_bNumView = True

                End Select
            Else
                ' Newer sale layout, in which each column sits one position to the right of the
                ' older layout.
                SubRowIdx = Me.DGTrade.CurrentCell.RowNumber
                SubColIdx = Me.DGTrade.CurrentCell.ColumnNumber

                If Val(Me.DGTrade.Item(SubRowIdx, 13).ToString) = 0 Then Exit Sub
                If SubRowIdx < 0 Then Exit Sub

                If g_bPriceChang = False Then
                    If SubColIdx = 7 OrElse SubColIdx = 8 Then Exit Sub

                End If

                SumRowIdx = CInt(Val(Me.DGTrade.Item(SubRowIdx, 13)))
                sPCode = Me.DGTrade.Item(SubRowIdx, 12)

                BPriceNew = Val(Me.DGTrade.Item(SubRowIdx, 7).ToString.Replace(",", ""))
                BGongDC = Val(Me.DGTrade.Item(SubRowIdx, 8).ToString.Replace(",", ""))
                BDGQnt2 = 0
                BQnt = Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", ""))
                BPack = Val(Me.DGTrade.Item(SubRowIdx, 5).ToString.Replace(",", ""))
                DGQnt2 = Val(Me.DGTrade.Item(SubRowIdx, 4).ToString.Replace(",", ""))
                sPrnGubun = Me.DGTrade.Item(SubRowIdx, 10)

                PackQnt = Val(GetSqlScalar("product_m", "packqnt", "code = '" + Replace(sPCode, "'", "''") + "' "))


                Select Case SubColIdx

                    Case 4 '>>수량
                        If g_bNumView Then
                            g_sNum = Me.DGTrade.Item(SubRowIdx, 4).ToString.Replace(",", "")
                            ' In the third cbWhere entry, with the disposal option set to "6342",
                            ' FrmNumInput is shown instead of FrmNum. It also receives the line's
                            ' remark through g_sBigo.
                            If cbWhere.SelectedIndex = 2 And GetOptionValue_PC("폐기등록관리", "0") = "6342" Then
                                g_sBigo = Me.DGTrade.Item(SubRowIdx, COL_비고2).ToString
                                FrmNumInput.ShowDialog()
                            Else
                                FrmNum.ShowDialog()
                            End If
                        End If
                        ' The raw cell is compared with g_sNum without removing commas, unlike the
                        ' other columns.
                        If Me.DGTrade.Item(SubRowIdx, 4) <> g_sNum Then

                            If m_sTblnm = "sale" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", "")), sPrnGubun)
                            ElseIf m_sTblnm = "buy" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", "")) * -1, sPrnGubun)
                            End If

                            BDGQnt2 = BQnt
                            BQnt = Val(g_sNum) * PackQnt + Val(Me.DGTrade.Item(SubRowIdx, 5).ToString.Replace(",", ""))
                            Me.DGTrade.Item(SubRowIdx, 6) = BQnt
                            If BDGQnt2 <> 0 Then
                                BGongDC = BQnt * (BGongDC / BDGQnt2)
                            End If
                            Me.DGTrade.Item(SubRowIdx, 8) = RoundArith(BGongDC, 0)


                            Trade_Change(SumRowIdx, sPCode, BQnt, BPriceNew, RoundArith(BGongDC, 0), sPrnGubun, Val(g_sNum), Val(Me.DGTrade.Item(SubRowIdx, 5).ToString.Replace(",", "")))

                            If m_sTblnm = "sale" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", "")) * -1, sPrnGubun)
                            ElseIf m_sTblnm = "buy" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", "")), sPrnGubun)
                            End If
                        End If

                        ' The remark is saved through a separate UPDATE only if it differs from
                        ' the grid's remark column. It is written after the quantity save, so both
                        ' changes reach the same row.
                        If cbWhere.SelectedIndex = 2 And GetOptionValue_PC("폐기등록관리", "0") = "6342" And Me.DGTrade.Item(SubRowIdx, COL_비고2) <> g_sBigo Then
                            Trade_Bigo_Change(SumRowIdx, g_sBigo)
                        End If

                        ' Written back with grouping and up to three decimals. For example, 1234.5
                        ' is shown as "1,234.5".
                        Me.DGTrade.Item(SubRowIdx, 4) = String.Format("{0:#,##0.###}", Val(g_sNum))

                        txtPName.Focus()
                        g_bNumView = True


                    Case 5 '>>포장수량
                        If g_bNumView Then
                            g_sNum = Me.DGTrade.Item(SubRowIdx, 5).ToString.Replace(",", "")
                            If cbWhere.SelectedIndex = 2 And GetOptionValue_PC("폐기등록관리", "0") = "6342" Then
                                g_sBigo = Me.DGTrade.Item(SubRowIdx, COL_비고2).ToString
                                FrmNumInput.ShowDialog()
                            Else
                                FrmNum.ShowDialog()
                            End If
                        End If
                        If Me.DGTrade.Item(SubRowIdx, 5).ToString.Replace(",", "") <> g_sNum Then

                            If m_sTblnm = "sale" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", "")), sPrnGubun)
                            ElseIf m_sTblnm = "buy" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", "")) * -1, sPrnGubun)
                            End If


                            BDGQnt2 = BQnt
                            ' The pack count comes from column 4 and the entered value becomes the
                            ' loose pieces, which is the mirror image of the column 4 case.
                            BQnt = Val(Me.DGTrade.Item(SubRowIdx, 4).ToString.Replace(",", "")) * PackQnt + Val(g_sNum)
                            Me.DGTrade.Item(SubRowIdx, 6) = BQnt
                            If BDGQnt2 <> 0 Then
                                BGongDC = BQnt * (BGongDC / BDGQnt2)
                            End If
                            Me.DGTrade.Item(SubRowIdx, 8) = RoundArith(BGongDC, 0)


                            Trade_Change(SumRowIdx, sPCode, BQnt, BPriceNew, RoundArith(BGongDC, 0), sPrnGubun, Val(Me.DGTrade.Item(SubRowIdx, 4).ToString.Replace(",", "")), Val(g_sNum))

                            If m_sTblnm = "sale" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", "")) * -1, sPrnGubun)
                            ElseIf m_sTblnm = "buy" Then
                                UpdateCurnInvnQnt(sPCode, Val(Me.DGTrade.Item(SubRowIdx, 6).ToString.Replace(",", "")), sPrnGubun)
                            End If
                        End If

                        Me.DGTrade.Item(SubRowIdx, 5) = String.Format("{0:#,##0.###}", Val(g_sNum))

                        If cbWhere.SelectedIndex = 2 And GetOptionValue_PC("폐기등록관리", "0") = "6342" And Me.DGTrade.Item(SubRowIdx, COL_비고2) <> g_sBigo Then
                            Trade_Bigo_Change(SumRowIdx, g_sBigo)
                        End If

                        txtPName.Focus()
                        g_bNumView = True


                    Case 6 '>>총수량

                    Case 7 '>>단가
                        If g_bNumView Then
                            g_sNum = Me.DGTrade.Item(SubRowIdx, 7).ToString.Replace(",", "")
                            If cbWhere.SelectedIndex = 2 And GetOptionValue_PC("폐기등록관리", "0") = "6342" Then
                                g_sBigo = Me.DGTrade.Item(SubRowIdx, COL_비고2).ToString
                                FrmNumInput.ShowDialog()
                            Else
                                FrmNum.ShowDialog()
                            End If
                        End If
                        If Me.DGTrade.Item(SubRowIdx, 7).ToString.Replace(",", "") <> g_sNum Then

                            ' From DB version "004" on, when a discount-rate option is active, a
                            ' price change recomputes the discount from the line's rate instead of
                            ' keeping the old amount. Any other SelectDCKind_Opt value leaves
                            ' BGongDC unchanged.
                            If g_DBver >= "004" And SelectDCGubun_Opt <> 0 Then
                                Dim tmpDCrate2 As Double
                                tmpDCrate2 = Val(Me.DGTrade.Item(SubRowIdx, COL_할인율2).ToString.Replace(",", ""))
                                If SelectDCKind_Opt = 0 Then
                                    If m_iTaxmode = 2 Then
                                        ' Rate applied to the amount including a 1.1 factor, then
                                        ' rounded. With quantity 3, price 1000 and rate 10%, this
                                        ' gives 3000 × 1.1 × 0.1 = 330.
                                        BGongDC = RoundArith((BQnt * Val(g_sNum)) * 1.1 * (tmpDCrate2 / 100), 0)
                                    Else
                                        ' The amount is rounded first and the rate is applied
                                        ' afterward, with no final rounding. The same inputs give
                                        ' 300.
                                        BGongDC = (RoundArith(Val(g_sNum) * BQnt, 0) * (tmpDCrate2 / 100))
                                    End If
                                ElseIf SelectDCKind_Opt = 1 Then
                                    ' Rate applied per unit price and then multiplied by quantity,
                                    ' rounded once at the end. With quantity 3, price 1000 and
                                    ' rate 10%, this also gives 300.
                                    BGongDC = RoundArith(BQnt * (Val(g_sNum) * (tmpDCrate2 / 100)), 0)
                                End If
                            End If

                            Trade_Change(SumRowIdx, sPCode, BQnt, Val(g_sNum), BGongDC, sPrnGubun, DGQnt2, BPack)
                        End If
                        Me.DGTrade.Item(SubRowIdx, 7) = String.Format("{0:#,##0.###}", Val(g_sNum))

                        If cbWhere.SelectedIndex = 2 And GetOptionValue_PC("폐기등록관리", "0") = "6342" And Me.DGTrade.Item(SubRowIdx, COL_비고2) <> g_sBigo Then
                            Trade_Bigo_Change(SumRowIdx, g_sBigo)
                        End If

                        txtPName.Focus()
                        g_bNumView = True

                    Case 8 '>>할인액
                        If g_bNumView Then
                            g_sNum = Me.DGTrade.Item(SubRowIdx, 8).ToString.Replace(",", "")
                            If cbWhere.SelectedIndex = 2 And GetOptionValue_PC("폐기등록관리", "0") = "6342" Then
                                g_sBigo = Me.DGTrade.Item(SubRowIdx, COL_비고2).ToString
                                FrmNumInput.ShowDialog()
                            Else
                                FrmNum.ShowDialog()
                            End If
                        End If
                        If Me.DGTrade.Item(SubRowIdx, 8).ToString.Replace(",", "") <> g_sNum Then
                            ' The entered discount replaces the stored one. Price, quantity, packs
                            ' and pieces are passed through unchanged.
                            Trade_Change(SumRowIdx, sPCode, BQnt, BPriceNew, Val(g_sNum), sPrnGubun, DGQnt2, BPack)
                        End If

                        Me.DGTrade.Item(SubRowIdx, 8) = String.Format("{0:#,##0.###}", Val(g_sNum))

                        If cbWhere.SelectedIndex = 2 And GetOptionValue_PC("폐기등록관리", "0") = "6342" And Me.DGTrade.Item(SubRowIdx, COL_비고2) <> g_sBigo Then
                            Trade_Bigo_Change(SumRowIdx, g_sBigo)
                        End If

                        txtPName.Focus()
                        g_bNumView = True
                End Select
            End If

        Catch ex As Exception
            ' Any failure, such as a bad cell index or a failed lookup, is shown to the user and
            ' the edit stops. Stock adjustments that already ran are not undone.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites one trade row from its inputs. VAT is computed through GetCalcVat, the total is
    ''' derived, every amount column is updated in a single UPDATE, and on success the trader view
    ''' is reloaded.
    ''' </summary>
    Private Sub Trade_Change(ByVal Tcode As Integer, ByVal Pcode As String, ByVal Qnt As Double, ByVal Danga As Double, ByVal DC As Double, ByVal Scode As String, ByVal BoxQnt As Double, ByVal PiceQnt As Double)
        Dim sSql, TradeCode2 As String
        Dim Amt, GongV As Double
        Dim Total As Double
        Dim sCcode As String

        sSql = ""
        TradeCode2 = ""
        ' The target table follows the form's current table. For any table other than buy or sale,
        ' the name stays empty.
        If m_sTblnm = "buy" Then
            TradeCode2 = "buy"
        ElseIf m_sTblnm = "sale" Then
            TradeCode2 = "sale"
        End If

        Try
            sCcode = Me.txtCcode.Text
            ' Amt and GongV are filled by GetCalcVat from the customer, product, quantity and
            ' price. They are not set anywhere else before use.
            GetCalcVat(sCcode, Pcode, Qnt, Danga, Amt, GongV)
            ' Line total equals amount plus tax minus discount. For example, 3000 + 300 − 200 =
            ' 3100.
            Total = Amt + GongV - DC

            '수정
            sSql = ""
            sSql = sSql & "UPDATE " & TradeCode2 & " SET "
            sSql = sSql & " qnt = " & Qnt
            sSql = sSql & ", price = " & Danga
            sSql = sSql & ", amount = " & Amt
            sSql = sSql & ", tax = " & GongV
            sSql = sSql & ", dc = " & DC
            sSql = sSql & ", total = " & Total
            sSql = sSql & ", boxqnt = " & BoxQnt
            sSql = sSql & ", piceqnt = " & PiceQnt
            ' Tcode is the row's key taken from the grid's key column, so exactly the edited line
            ' is targeted.
            sSql = sSql & " WHERE code = " & Tcode
            ' On failure the save error message is shown and the refresh is skipped, so the grid
            ' keeps its pre-edit view.
            If SqlExecute(sSql) = False Then
                MessageBox.Show(g_sSaveErrorMsg)
                Exit Sub
            End If

            ' The trader's lines are reloaded so the grid and the totals reflect the saved values.
            Refresh_Trader(Me.txtCcode.Text)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Saves only the print remark of one sale row, keyed by the same row code as Trade_Change.
    ''' </summary>
    Private Sub Trade_Bigo_Change(ByVal Tcode As Integer, ByVal Bigo As String)
        Dim sSql, TradeCode2 As String
        Dim sCcode As String

        sSql = ""
        TradeCode2 = ""
        ' The sale table is always used, because remarks are edited only in the sale-only disposal
        ' mode.
        TradeCode2 = "sale"

        Try
            sCcode = Me.txtCcode.Text
            sSql = ""
            sSql = sSql & "UPDATE " & TradeCode2 & " SET "
            ' Single quotes are doubled so a remark such as O'Neil stays inside the SQL string
            ' literal.
            sSql = sSql & " prnbigo = '" & Replace(Bigo, "'", "''") & "'"
            sSql = sSql & " WHERE code = " & Tcode
            If SqlExecute(sSql) = False Then
                MessageBox.Show(g_sSaveErrorMsg)
                Exit Sub
            End If

            Refresh_Trader(Me.txtCcode.Text)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Pressing Enter in the product name box starts a product search.
    ''' </summary>
    Private Sub txtPName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPName.KeyPress
        ' Static guard that ignores another Enter while a search from an earlier Enter is still
        ' running.
        Static bExec As Boolean = False
        Static bExec2 As Boolean

        If e.KeyChar = Chr(13) Then
            If bExec Then Exit Sub
            bExec = True
            Prod_Search()
            bExec = False
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter in the customer name box starts a customer search.
    ''' </summary>
    Private Sub txtCName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCName.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Blocks the UI thread for half a second before the search runs.
            System.Threading.Thread.Sleep(500)
            Cust_Search()
        End If
    End Sub
    Private Sub BtnRecPrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnRecPrt.Click

        ' Printing is refused when the receive grid shows no rows.
        If DGReceive.VisibleRowCount < 1 Then
            MessageBox.Show("출력 할 내역이 없습니다.")
            Exit Sub
        End If

        Print_Rec_Start()


    End Sub

End Class
