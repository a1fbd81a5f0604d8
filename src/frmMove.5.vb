' Runs the grid and product-lookup actions of a stock move form. Grid cells are edited through the
' FrmNum number pad, which reads and writes its value through the shared g_sNum string. Each
' quantity change rewrites the row, adds the change to the totals in the last grid row, saves the
' row through Trade_Change and takes the old stock count off then puts the new one on with
' UpdateMoveInvnQnt. Product search starts from the text box on Enter or from two sets of Hangul
' initial-consonant buttons that all call ChoSungSelect. Menu items save or reset the grid's
' column widths in a file under FormIni.
Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

#Region "Variable"
#End Region

    ''' <summary>
    ''' Flips the mark in column 0 for rows 0 through m_RowCount - 2, so the last row, which holds
    ''' the totals, is never marked. With m_RowCount = 4, rows 0 to 2 flip and row 3 stays as it is.
    ''' An empty grid exits before the loop.
    ''' </summary>
    Private Sub BtnChk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChk.Click
        If m_RowCount = 0 Then Exit Sub
        For i As Integer = 0 To m_RowCount - 2
            If DGMove(i, 0) = "√" Then
                DGMove(i, 0) = ""
            Else
                DGMove(i, 0) = "√"
            End If
        Next
    End Sub

    Private Sub DGMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGMove.Click
        Dim CurrentRow As Integer
        Dim ColNumber As Integer
        CurrentRow = DGMove.CurrentCell.RowNumber
        ColNumber = DGMove.CurrentCell.ColumnNumber
        ' Val gives 0 for an empty or non-numeric cell, so rows with nothing usable in column 7
        ' cannot be marked.
        If Val(DGMove(CurrentRow, 7).ToString) = 0 Then Exit Sub
        Try
            If CurrentRow > -1 Then
                Select Case ColNumber
                    Case 0
                        ' Only a click in column 0 changes anything. A click in any other column
                        ' falls through the Select without effect.
                        If DGMove(CurrentRow, 0).ToString = "" Then
                            DGMove(CurrentRow, 0) = "√"
                        Else
                            DGMove(CurrentRow, 0) = ""
                        End If
                End Select
            Else
                ' A negative row number lands here, and a column-0 click then flips every data row
                ' the same way BtnChk does.
                Select Case ColNumber
                    Case 0
                        For i As Integer = 0 To m_RowCount - 2
                            If DGMove(i, 0) = "√" Then
                                DGMove(i, 0) = ""
                            Else
                                DGMove(i, 0) = "√"
                            End If
                        Next
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enter runs the product search first. Focus moves on only if the search filled the product
    ''' code. It goes to the box count when TxtBox already holds 1 or more, and otherwise to the
    ''' unit count.
    ''' </summary>
    Private Sub txtMovePro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMovePro.KeyDown

        If e.KeyCode <> Keys.Enter Then Exit Sub

        Call btnMoveProSel_Click(Nothing, Nothing)

        If txtMoveProCode.Text = "" Then Exit Sub

        If Val(TxtBox.Text) >= 1 Then
            TxtBox.Focus()
            TxtBox.SelectAll()
        Else
            txtMoveNum.Focus()
            txtMoveNum.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Both count boxes share this handler. Enter saves through btnMoveSave_Click, which is passed
    ''' Nothing for both arguments, so that handler must not depend on them.
    ''' </summary>
    Private Sub TxtBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMoveNum.KeyDown, TxtBox.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Call btnMoveSave_Click(Nothing, Nothing)
    End Sub

    Private Sub BtnChoSel01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChoSel01.Click
        txtMovePro.Text = ""
        txtMovePro.Focus()
        ' The panel's base position (23, 45) is scaled by g_dMulty and cut to whole pixels by Int.
        ' With g_dMulty = 2 it appears at (46, 90).
        PnlChoSel.Location = New Point(Int(23 * g_dMulty), Int(45 * g_dMulty))
        PnlChoSel.Visible = True
    End Sub

    ''' <summary>
    ''' Load_Product fills DGProductMove for the given initial and returns the row count. More than
    ''' one match opens the chooser panel at g_iOSX, g_iOSY. None shows a message. Exactly one
    ''' copies the code and name from row 0 into the entry fields.
    ''' </summary>
    Private Sub ChoSungSelect(ByVal sText As String)
        Dim ProductCount As Integer
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ProductCount = Load_Product(DGProductMove, "", 0, sText)
        If ProductCount > 1 Then
            pnlProductMove.Location = New Point(g_iOSX, g_iOSY)
            pnlProductMove.Visible = True
            PnlChoSungPro.Visible = True
            PnlChoSungPro.BringToFront()
        ElseIf ProductCount = 0 Then
            MessageBox.Show("검색된 상품이 없습니다")
        Else
            ' A single result row with an empty code counts as no product. The text is cleared so
            ' the user can search again.
            If DGProductMove(0, 0).ToString = "" Then
                MessageBox.Show("상품를 입력해 주십시요")
                txtMovePro.Text = ""
                txtMovePro.Focus()
            Else
                txtMoveProCode.Text = DGProductMove(0, 0).ToString
                txtMovePro.Text = DGProductMove(0, 1).ToString
                ' The options are compared as the text "False" and "True", so any other spelling
                ' or case leaves focus where it is.
                If KeyNumView_Opt = "False" Then
                    If SelectBoxUse_Opt = "True" Then TxtBox.Focus() Else txtMoveNum.Focus()
                End If
                ' When auto-save is checked, a single match is saved at once without waiting for a
                ' count.
                If Me.ChkMoveAutSave.Checked Then Call Save_Move()
            End If
        End If
        ' The cursor is reset and the consonant panel is hidden on every path, including the
        ' no-result path.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        PnlChoSel.Visible = False
    End Sub

    Private Sub BtnChosungClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosungClose.Click
        PnlChoSel.Visible = False
    End Sub

    ''' <summary>
    ''' The fourteen BtnChosung handlers each pass one initial consonant, in alphabet order, to
    ''' ChoSungSelect.
    ''' </summary>
    Private Sub BtnChosung01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung01.Click
        ChoSungSelect("ㄱ")
    End Sub

    Private Sub BtnChosung02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung02.Click
        ChoSungSelect("ㄴ")
    End Sub

    Private Sub BtnChosung03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung03.Click
        ChoSungSelect("ㄷ")
    End Sub

    Private Sub BtnChosung04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung04.Click
        ChoSungSelect("ㄹ")
    End Sub

    Private Sub BtnChosung05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung05.Click
        ChoSungSelect("ㅁ")
    End Sub

    Private Sub BtnChosung06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung06.Click
        ChoSungSelect("ㅂ")
    End Sub

    Private Sub BtnChosung07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung07.Click
        ChoSungSelect("ㅅ")
    End Sub

    Private Sub BtnChosung08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung08.Click
        ChoSungSelect("ㅇ")
    End Sub

    Private Sub BtnChosung09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung09.Click
        ChoSungSelect("ㅈ")
    End Sub

    Private Sub BtnChosung10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung10.Click
        ChoSungSelect("ㅊ")
    End Sub

    Private Sub BtnChosung11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung11.Click
        ChoSungSelect("ㅋ")
    End Sub

    Private Sub BtnChosung12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung12.Click
        ChoSungSelect("ㅌ")
    End Sub

    Private Sub BtnChosung13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung13.Click
        ChoSungSelect("ㅍ")
    End Sub

    Private Sub BtnChosung14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung14.Click
        ChoSungSelect("ㅎ")
    End Sub


    ''' <summary>
    ''' Acts only when the current cell lands on the box column (2), the unit column (3) or the
    ''' price column. The row also uses column 4 for the total quantity, column 8 for the product
    ''' code, COL_코드 for the record key, and column 9 plus COL_입고창고코드 for the two storage values
    ''' passed to UpdateMoveInvnQnt.
    ''' </summary>
    Private Sub DGMove_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGMove.CurrentCellChanged
        Dim ProductCode As Integer
        Dim RowNum As Integer
        Dim ColNumber As Integer
        Dim CalBonPice2 As Double
        Dim PrevPacking As Double
        Dim PrevQnt As Double : Dim PrevBoxQnt As Double : Dim PrevPiceQnt As Double : Dim Price As Double
        Dim ProductVat As Integer
        Dim LendStorage As Integer
        Dim MovePcode As String
        Dim CalBonQnt As Double
        Dim CalBonPice As Double
        Dim CalPrice As Double

        RowNum = DGMove.CurrentCell.RowNumber
        ColNumber = DGMove.CurrentCell.ColumnNumber
        ' A row whose key is empty or zero exits before any edit, and so does the totals row when
        ' its key is blank.
        If Val(DGMove(RowNum, COL_코드).ToString) = 0 Then Exit Sub
        If RowNum < 0 Then Exit Sub
        If ColNumber <> 3 And ColNumber <> 2 And ColNumber <> COL_단가 Then Exit Sub

        ProductCode = Val(DGMove(RowNum, COL_코드))
        MovePcode = DGMove(RowNum, 8)
        PrevQnt = Val(DGMove(RowNum, 4).ToString.Replace(",", ""))
        PrevPiceQnt = Val(DGMove(RowNum, 3).ToString.Replace(",", ""))
        PrevBoxQnt = Val(DGMove(RowNum, 2).ToString.Replace(",", ""))
        Price = Val(DGMove(RowNum, COL_단가).ToString.Replace(",", ""))
        LendStorage = Val(DGMove(RowNum, 9).ToString)
        ProductVat = Val(DGMove(RowNum, COL_입고창고코드).ToString)
        ' packqnt is the number of units in one box, and the code uses total = boxes × packqnt +
        ' units. Single quotes in the product code are doubled before it is put into the lookup.
        PrevPacking = Val(GetSqlScalar("product_m", "packqnt", "code = '" & Replace(MovePcode, "'", "''") & "' "))

        Select Case ColNumber
            Case 2
                ' With zero units per box the box count cannot be edited, so the message shows
                ' before the pad opens.
                If PrevPacking = 0 Then
                    MessageBox.Show("내품수량이 관리되지 않는 품목입니다.")
                    Exit Sub
                End If

                ' g_sNum starts the pad at the current value with commas removed, and FrmNum
                ' writes the result back into it. Comparing the result with the cell detects a
                ' real change, so confirming the same number does nothing.
                g_sNum = DGMove(RowNum, 2).ToString.Replace(",", "")
                FrmNum.ShowDialog()
                g_bNumView = True
                If DGMove(RowNum, 2).ToString.Replace(",", "") <> g_sNum Then

                    ' The stock update takes off the whole old total here and adds the whole new
                    ' total after saving. The net effect is the difference, and skipping either
                    ' half would leave stock off by a full quantity.
                    UpdateMoveInvnQnt(LendStorage, ProductVat, -PrevQnt, MovePcode)

                    ' Example with 12 units per box: 2 boxes and 5 units give a total of 29.
                    ' Entering 3 boxes gives 3×12+5 = 41, so CalBonPice = 1 box and CalBonQnt = 12
                    ' units are added to the totals row.
                    CalPrice = PrevQnt : PrevQnt = (Val(g_sNum) * PrevPacking) + PrevPiceQnt
                    CalBonPice = Val(g_sNum) - Val(DGMove(RowNum, 2).ToString.Replace(",", ""))
                    CalBonQnt = PrevQnt - CalPrice

                    DGMove(RowNum, 4) = PrevQnt : DGMove(RowNum, 2) = Val(g_sNum)
                    DGMove(RowNum, COL_금액) = Format(PrevQnt * Price, "#,##0.###")

                    ' The total row, the last (m_RowCount - 1), gets the deltas added rather than a
                    ' recount, so its totals stay right only while every quantity edit goes through
                    ' this handler.
                    DGMove(m_RowCount - 1, 4) = Val(DGMove(m_RowCount - 1, 4).ToString.Replace(",", "")) + CalBonQnt
                    DGMove(m_RowCount - 1, 2) = Val(DGMove(m_RowCount - 1, 2).ToString.Replace(",", "")) + CalBonPice

                    ' Saves the new total, box count, unchanged units and price to the invn_move
                    ' row that has this key.
                    Call Trade_Change(ProductCode, MovePcode, PrevQnt, Val(g_sNum), PrevPiceQnt, Price)

                    UpdateMoveInvnQnt(LendStorage, ProductVat, PrevQnt, MovePcode)
                End If
            Case 3
                g_sNum = DGMove(RowNum, 3).ToString.Replace(",", "")
                FrmNum.ShowDialog()
                g_bNumView = True
                If DGMove(RowNum, 3).ToString.Replace(",", "") <> g_sNum Then

                    UpdateMoveInvnQnt(LendStorage, ProductVat, -PrevQnt, MovePcode)

                    ' CalPrice here holds the old total, not a price. It is the base for the
                    ' CalBonQnt change.
                    CalPrice = PrevQnt

                    ' Units of at least one box are split into boxes plus a remainder. With 12 per
                    ' box, 2 boxes, 5 units and a total of 29, entering 27 gives 2 more boxes, 3
                    ' units, 4 boxes and a total of 51. CalBonQnt = 22 and CalBonPice2 = 3 - 5 =
                    ' -2.
                    If PrevPacking > 0 And PrevPacking <= Val(g_sNum) Then
                        ' CLng rounds to the nearest whole number before the integer division \.
                        CalBonPice = Val(CLng(Val(g_sNum)) \ CLng(PrevPacking)) : CalBonPice2 = Val(Val(g_sNum) Mod PrevPacking) - Val(DGMove(RowNum, 3))

                        DGMove(RowNum, 3) = Val(g_sNum) Mod PrevPacking
                        DGMove(RowNum, 2) = (CLng(Val(g_sNum)) \ CLng(PrevPacking)) + Val(DGMove(RowNum, 2).ToString.Replace(",", ""))

                        PrevQnt = Val(DGMove(RowNum, 2)) * PrevPacking + Val(DGMove(RowNum, 3).ToString.Replace(",", "")) : DGMove(RowNum, 4) = PrevQnt
                        DGMove(RowNum, COL_금액) = Format(PrevQnt * Price, "#,##0.###")
                        CalBonQnt = PrevQnt - CalPrice
                    Else
                        ' Less than one box replaces the unit count and moves the total by the
                        ' difference. With 2 boxes, 5 units and a total of 29, entering 7 gives
                        ' CalBonPice2 = 2 and a total of 31. CalBonPice stays 0, so the box total
                        ' does not change.
                        If PrevPacking > 0 Then
                            CalBonPice2 = Val(g_sNum) - Val(DGMove(RowNum, 3))
                            CalBonQnt = CalBonPice2
                            PrevQnt = (Val(DGMove(RowNum, 2)) * PrevPacking) + Val(g_sNum)
                            DGMove(RowNum, 4) = Val(DGMove(RowNum, 4).ToString.Replace(",", "")) + CalBonPice2
                            DGMove(RowNum, 3) = Val(g_sNum)
                            DGMove(RowNum, COL_금액) = Format(Val(DGMove(RowNum, 4).ToString.Replace(",", "")) * Price, "#,##0.###")
                        Else    '낱개 관리되지않는 경우
                            PrevQnt = Val(g_sNum)
                            CalBonQnt = PrevQnt - CalPrice : CalBonPice2 = PrevQnt - CalPrice

                            DGMove(RowNum, 4) = PrevQnt : DGMove(RowNum, 3) = Val(g_sNum)
                            DGMove(RowNum, COL_금액) = Format(PrevQnt * Price, "#,##0.###")
                        End If
                    End If

                    ' The values are read back from the grid, so whatever the branches wrote is
                    ' what gets saved.
                    Call Trade_Change(ProductCode, MovePcode, Val(DGMove(RowNum, 4).ToString.Replace(",", "")), Val(DGMove(RowNum, 2).ToString.Replace(",", "")), Val(DGMove(RowNum, 3).ToString.Replace(",", "")), Price)

                    ' Puts the new total back on after the old total was taken off at the start of
                    ' this branch.
                    UpdateMoveInvnQnt(LendStorage, ProductVat, PrevQnt, MovePcode)

                    ' Adds the box, total and unit changes to the totals row. CalBonPice is 0
                    ' unless the entry carried over into whole boxes.
                    DGMove(m_RowCount - 1, 2) = Val(DGMove(m_RowCount - 1, 2).ToString.Replace(",", "")) + CalBonPice
                    DGMove(m_RowCount - 1, 4) = Val(DGMove(m_RowCount - 1, 4).ToString.Replace(",", "")) + CalBonQnt
                    DGMove(m_RowCount - 1, 3) = Val(DGMove(m_RowCount - 1, 3).ToString.Replace(",", "")) + CalBonPice2
                End If
            ' A price edit changes no stock. The amount is the total quantity times the new price,
            ' with thousands separators and up to three decimals. For example, 29 at 1500 shows
            ' "43,500".
            Case COL_단가
                g_sNum = DGMove(RowNum, COL_단가).ToString.Replace(",", "")
                FrmNum.ShowDialog()
                g_bNumView = True
                If DGMove(RowNum, COL_단가).ToString.Replace(",", "") <> g_sNum Then
                    DGMove(RowNum, COL_단가) = Format(Val(g_sNum), "#,##0.###")
                    DGMove(RowNum, COL_금액) = Format(Val(DGMove(RowNum, 4).ToString.Replace(",", "")) * Val(g_sNum), "#,##0.###")
                    Call Trade_Change(ProductCode, MovePcode, Val(DGMove(RowNum, 4).ToString.Replace(",", "")), Val(DGMove(RowNum, 2).ToString.Replace(",", "")), Val(DGMove(RowNum, 3).ToString.Replace(",", "")), Val(g_sNum))
                End If
        End Select
        ' Clears the pad value and sends focus back to the product box for the next entry. The
        ' early exits above skip this step.
        g_sNum = ""
        txtMovePro.Focus()
    End Sub


    ''' <summary>
    ''' Builds an UPDATE of invn_move for the row whose code equals Tcode, joining the numbers
    ''' straight into the text. If SqlExecute returns False the save error message is shown.
    ''' Exceptions are only shown, so the caller carries on with the grid already changed.
    ''' </summary>
    Private Sub Trade_Change(ByVal Tcode As Integer, ByVal Pcode As String, ByVal Qnt As Double, ByVal BoxQnt As Double, ByVal PiceQnt As Double, ByVal Price As Double)
        Dim sSql As String = ""
        Dim T_name As String = ""

        T_name = "invn_move"

        Try
            sSql = ""
            sSql = sSql & "UPDATE " & T_name & " SET "
            sSql = sSql & " qnt = " & Qnt
            sSql = sSql & ", price = " & Price
            sSql = sSql & ", boxqnt = " & BoxQnt
            sSql = sSql & ", piceqnt = " & PiceQnt
            sSql = sSql & " WHERE code = " & Tcode
            If SqlExecute(sSql) = False Then
                MessageBox.Show(g_sSaveErrorMsg)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The BtnStrPro buttons map to the same fourteen consonants as the BtnChosung set, so both
    ''' panels search the same way.
    ''' </summary>
    Private Sub BtnStrPro01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro01.Click
        ChoSungSelect("ㄱ")
    End Sub

    Private Sub BtnStrPro02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro02.Click
        ChoSungSelect("ㄴ")
    End Sub

    Private Sub BtnStrPro03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro03.Click
        ChoSungSelect("ㄷ")
    End Sub

    Private Sub BtnStrPro04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro04.Click
        ChoSungSelect("ㄹ")
    End Sub

    Private Sub BtnStrPro05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro05.Click
        ChoSungSelect("ㅁ")
    End Sub

    Private Sub BtnStrPro06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro06.Click
        ChoSungSelect("ㅂ")
    End Sub

    Private Sub BtnStrPro07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro07.Click
        ChoSungSelect("ㅅ")
    End Sub

    Private Sub BtnStrPro08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro08.Click
        ChoSungSelect("ㅇ")
    End Sub

    Private Sub BtnStrPro09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro09.Click
        ChoSungSelect("ㅈ")
    End Sub

    Private Sub BtnStrPro10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro10.Click
        ChoSungSelect("ㅊ")
    End Sub

    Private Sub BtnStrPro11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro11.Click
        ChoSungSelect("ㅋ")
    End Sub

    Private Sub BtnStrPro12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro12.Click
        ChoSungSelect("ㅌ")
    End Sub

    Private Sub BtnStrPro13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro13.Click
        ChoSungSelect("ㅍ")
    End Sub

    Private Sub BtnStrPro14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro14.Click
        ChoSungSelect("ㅎ")
    End Sub

    ''' <summary>
    ''' Saves the widths of columns 1 to 13 of the first table style under keys A01 to M13 through
    ''' SetColWD. Column 0 is not saved, and the style needs at least 14 columns or the indexing
    ''' fails.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim iCnt As Integer = 1
        Dim sArray(12) As String

        sArray(0) = "A01" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(1) = "B02" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(2) = "C03" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(3) = "D04" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(4) = "E05" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(5) = "F06" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(6) = "G07" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(7) = "H08" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(8) = "I09" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(9) = "J10" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(10) = "K11" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(11) = "L12" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width : iCnt += 1
        sArray(12) = "M13" & "=" & Me.DGMove.TableStyles(0).GridColumnStyles(iCnt).Width

        SetColWD("FrmMove_DGMove.txt", sArray)
    End Sub

    ''' <summary>
    ''' Deletes the saved width file and then rebuilds the grid style with CreateStyleMove.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Call FileDelete("FrmMove_DGMove.txt")
        CreateStyleMove(DGMove)
    End Sub

    ''' <summary>
    ''' The path is APP_Path\FormIni\ plus the name. A missing file is simply skipped. The parameter
    ''' has no type, so it is an Object that becomes a string when joined to the path.
    ''' </summary>
    Private Sub FileDelete(ByVal _fileName)
        Dim FolderPath As String
        FolderPath = APP_Path & "\FormIni\" & _fileName

        If System.IO.File.Exists(FolderPath) = True Then System.IO.File.Delete(FolderPath)
    End Sub

    ''' <summary>
    ''' Turns off the width menu items while the product chooser panel is showing, and turns them
    ''' back on when it is hidden.
    ''' </summary>
    Private Sub MenuItem1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Popup
        If pnlProductMove.Visible = True Then
            MenuItem14.Enabled = False
            MenuItem15.Enabled = False
        Else
            MenuItem14.Enabled = True
            MenuItem15.Enabled = True
        End If
    End Sub
End Class
