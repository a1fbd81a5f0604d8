' Event handlers for the entry form that turn taps into grid loads, numeric-pad input,
' payment-type layout changes and form switches. Numeric text boxes hand their text to the modal
' FrmNum pad through the shared string g_sNum and read the result back from it, with g_bNumView
' and a per-handler static flag deciding whether the pad opens. BtnNew reads the next sale
' sequence for the customer code from the SQL Server CE database, stores it in m_seq and reloads
' DGTrade. m_RowCount holds the grid row count that BtnChk and BtnNew check before doing anything.
' Rows of buttons reload the customer or product grid with the current search text and one Hangul
' consonant.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows how many DGReceive rows are currently visible on screen, which depends on grid height,
    ''' not on how many rows were loaded.
    ''' </summary>
    Private Sub DGReceive_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGReceive.DoubleClick

        MessageBox.Show(DGReceive.VisibleRowCount)

    End Sub

    ''' <summary>
    ''' Has no Handles clause of its own and simply forwards the same sender and args to
    ''' BtnRecPrt_Click, so both paths run identical code.
    ''' </summary>
    Private Sub BtnRecPrt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        BtnRecPrt_Click(sender, e)

    End Sub



    ''' <summary>
    ''' Me.Close() does not end this handler, so the lines after it still run: the wait cursor is
    ''' set and FrmComp is opened modelessly with Show.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click

        Me.Close()


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frm As New FrmComp
        frm.Show()


    End Sub

    ''' <summary>
    ''' Same close-then-open order as MenuItem12_Click, but opening FrmProduct.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click

        Me.Close()


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frm As New FrmProduct
        frm.Show()

    End Sub

    Private Sub TxtIPDC_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIPDC.GotFocus

        ' A Static local keeps its value across calls, so it acts as a re-entry guard: ShowDialog
        ' and the focus moves below can raise GotFocus again while this handler is still running,
        ' and that nested call exits at once.
        Static aa As Boolean = False
        If aa = False Then aa = True Else Exit Sub

        Try

            ' The option flags are strings compared with "True", so any other text, including an
            ' empty value, counts as off.
            If KeyBoardView_Opt = "True" Then Me.InputPanel1.Enabled = True
            If KeyNumView_Opt = "True" Then
                ' When g_bNumView is False the pad is skipped, yet the box is still overwritten
                ' with whatever g_sNum already holds, and the flag is set back to True below, so
                ' only that one focus event skips the pad.
                If g_bNumView = True Then
                    ' Commas are stripped before the pad sees the value, e.g. "1,200" becomes
                    ' "1200"; the text written back is g_sNum as the pad leaves it, with no commas
                    ' added here.
                    g_sNum = ((TxtIPDC.Text).Replace(",", ""))
                    FrmNum.ShowDialog()

                End If
                Me.TxtIPDC.Text = g_sNum
                ' Moving focus off the box means the next tap on it raises GotFocus again and
                ' reopens the pad.
                Me.DGTrade.Focus()
                g_bNumView = True
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

            ' Reset in Finally so an exception from the pad or from the assignment does not leave
            ' the guard stuck and block every later focus.
            aa = False
        End Try


    End Sub

    ''' <summary>
    ''' Same pad round-trip as TxtIPDC_GotFocus, applied to TxtPayDC, with its own static guard.
    ''' </summary>
    Private Sub TxtPayDC_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPayDC.GotFocus

        Static aa As Boolean = False
        If aa = False Then aa = True Else Exit Sub

        Try


            If KeyBoardView_Opt = "True" Then Me.InputPanel1.Enabled = True
            If KeyNumView_Opt = "True" Then
                If g_bNumView = True Then
                    g_sNum = ((TxtPayDC.Text).Replace(",", ""))
                    FrmNum.ShowDialog()

                End If
                Me.TxtPayDC.Text = g_sNum
                Me.DGTrade.Focus()
                g_bNumView = True
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

            aa = False
        End Try


    End Sub

    ''' <summary>
    ''' Unlike the two handlers above, this passes the text without stripping commas and writes the
    ''' result back only when the pad actually opened.
    ''' </summary>
    Private Sub TxtBoxQnt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBoxQnt.GotFocus

        Static aa As Boolean = False
        If aa = False Then aa = True Else Exit Sub

        Try

            Me.TxtBoxQnt.SelectAll()
            ' FrmNum.m_bSaveBtn is True only while this handler runs the pad and is set back to
            ' False after it.
            FrmNum.m_bSaveBtn = True

            If KeyBoardView_Opt = "True" Then Me.InputPanel1.Enabled = True
            If KeyNumView_Opt = "True" Then
                If g_bNumView = True Then

                    g_sNum = (CType(Me.TxtBoxQnt.Text, String))
                    FrmNum.ShowDialog()
                    TxtBoxQnt.Text = g_sNum

                    ' After the quantity is entered, SellBuy_SaveTotal runs if either
                    ' SelectBoxSave_Opt is "True" or g_sSaveClick is "1"; the ElseIf keeps it from
                    ' running twice when both hold.
                    If SelectBoxSave_Opt = "True" Then
                        SellBuy_SaveTotal()
                    ElseIf g_sSaveClick = "1" Then
                        SellBuy_SaveTotal()
                    End If

                End If

                Me.DGTrade.Focus()
                g_bNumView = True
                FrmNum.m_bSaveBtn = False

                ' This focus move comes after DGTrade.Focus, so when g_sSaveClick is "1" the final
                ' focus lands on txtPName.
                If g_sSaveClick = "1" Then
                    Me.txtPName.Focus()
                End If


            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

            aa = False
        End Try


    End Sub

    Private Sub TxtBoxQnt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBoxQnt.KeyPress

        ' ChrW(13) is the carriage return sent by Enter; it moves input on to the quantity box.
        If (e.KeyChar = ChrW(13)) Then  'This capture Enter button key

            txtQty.Focus()

        End If

    End Sub

    Private Sub CmbCashType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCashType.SelectedIndexChanged

        ' Index 0 widens the combo to fill the row and hides both extra lists; indexes 1 and 2
        ' shrink it to show the card or bank list beside it. g_dMulty scales the widths and Int
        ' drops the fraction, e.g. with 1.3: 164*1.3 = 213.2 gives 213 and 60*1.3 = 78. Any other
        ' index, such as -1 with no selection, leaves the layout unchanged.
        If CmbCashType.SelectedIndex = 0 Then ' 현금
            CmbCashType.Width = Int(164 * g_dMulty)
            CmbCard.Visible = False
            CmbBank.Visible = False
        ElseIf CmbCashType.SelectedIndex = 1 Then ' 카드
            CmbCashType.Width = Int(60 * g_dMulty)
            CmbCard.Visible = True
            CmbBank.Visible = False
        ElseIf CmbCashType.SelectedIndex = 2 Then  ' 통장
            CmbCashType.Width = Int(60 * g_dMulty)
            CmbCard.Visible = False
            CmbBank.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Same layout rules as CmbCashType, applied to the second set of payment controls.
    ''' </summary>
    Private Sub CmbCashType2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCashType2.SelectedIndexChanged

        If CmbCashType2.SelectedIndex = 0 Then ' 현금
            CmbCashType2.Width = Int(164 * g_dMulty)
            CmbCard2.Visible = False
            CmbBank2.Visible = False
        ElseIf CmbCashType2.SelectedIndex = 1 Then ' 카드
            CmbCashType2.Width = Int(60 * g_dMulty)
            CmbCard2.Visible = True
            CmbBank2.Visible = False
        ElseIf CmbCashType2.SelectedIndex = 2 Then  ' 통장
            CmbCashType2.Width = Int(60 * g_dMulty)
            CmbCard2.Visible = False
            CmbBank2.Visible = True
        End If

    End Sub

    Private Sub BtnChk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChk.Click

        Dim CNT As Int32

        ' Exits when no rows are counted; the loop then stops at m_RowCount - 2, so the last
        ' counted row is never toggled. With m_RowCount 5 rows 0 to 3 flip, and with 1 the loop
        ' runs zero times.
        If m_RowCount = 0 Then Exit Sub

        For CNT = 0 To m_RowCount - 2

            ' Each row flips on its own: a checked row is cleared and any other value becomes "√",
            ' so mixed rows stay mixed in reverse.
            If DGTrade.Item(CNT, 0) = "√" Then
                DGTrade.Item(CNT, 0) = ""
            Else
                DGTrade.Item(CNT, 0) = "√"
            End If

        Next

    End Sub

    Private Sub BtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNew.Click

        Dim sSelect As String


        Dim SqlReader As SqlCeDataReader = Nothing
        Dim lUSeq As Integer

        ' Does nothing unless the grid has rows counted.
        If m_RowCount = 0 Then Exit Sub

        Try
            sSelect = ""
            sSelect = sSelect & "SELECT max(seq) as seq "

            sSelect = sSelect & " FROM sale "

            ' Apostrophes are doubled so a customer code like O'Neil stays inside the SQL string
            ' literal.
            sSelect = sSelect & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"

            ' Rows with seq 0 are left out, so they never affect the next number.
            sSelect = sSelect & " AND seq <> 0 "

            Call GetSqlReader(sSelect, SqlReader)

            If SqlReader Is Nothing = False Then

                While SqlReader.Read
                    ' MAX yields one row; with max seq 7 this gives 8. If no rows match, MAX is
                    ' NULL, ToString gives "", Val("") is 0 and the result is 1.
                    lUSeq = Val(SqlReader("seq").ToString) + 1
                End While

                ' Nothing for an Integer is 0, so this catches the case where Read returned no row
                ' and lUSeq was never set.
                If lUSeq = Nothing Then
                    lUSeq = 1
                End If

            Else
                lUSeq = 1
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' On failure m_seq and the grid are left unchanged.
            Exit Sub
        Finally
            If SqlReader IsNot Nothing Then SqlReader.Close()
        End Try


        m_seq = lUSeq
        m_RowCount = 0

        ' m_RowCount is replaced by the count the loader returns for the new sequence.
        m_RowCount = Load_Trader_saleSeq(Me.DGTrade, m_sTblnm, txtCcode.Text, m_seq)


    End Sub

    Private Sub BtnSelMul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelMul.Click

        ' Replaces m_RowCount with the multi-product grid count, which BtnAllSale_Click walks.
        ' BtnMultyClose_Click and the save reload the trade grid count.
        m_RowCount = Load_MultyProSell(Me.DGMultyPro, txtPName.Text, m_iPricenm)

    End Sub

    Private Sub BtnTxtClear6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear6.Click

        ' Clears the location and puts the cursor back in it for fresh input.
        TxtLocation.Text = ""
        TxtLocation.Focus()

    End Sub

    ''' <summary>
    ''' Each of the fourteen customer buttons, ㄱ through ㅎ, makes the same call with the txtCName
    ''' text, m_sTranBuySale and the same file name, differing only in the consonant passed.
    ''' </summary>
    Private Sub BtnStrCus01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus01.Click


        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㄱ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus02.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㄴ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus03.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㄷ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus04.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㄹ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus05.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅁ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus06.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅂ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus07.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅅ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus08.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅇ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus09.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅈ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus10.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅊ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus11.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅋ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus12.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅌ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus13.Click

        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅍ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus14.Click

        ' Last customer button, passing ㅎ.
        modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "ㅎ", "FrmEntry_customer.txt")
    End Sub

    ''' <summary>
    ''' Each product button chooses Load_ProductSell_Quick when SelectProdQuc_Opt is "True" and
    ''' Load_ProductSell otherwise, with the same arguments; unlike BtnSelMul, none of them changes
    ''' m_RowCount.
    ''' </summary>
    Private Sub BtnStrPro01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro01.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㄱ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㄱ")
        End If

    End Sub

    Private Sub BtnStrPro02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro02.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㄴ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㄴ")
        End If

    End Sub

    Private Sub BtnStrPro03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro03.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㄷ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㄷ")
        End If

    End Sub

    Private Sub BtnStrPro04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro04.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㄹ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㄹ")
        End If

    End Sub

    Private Sub BtnStrPro05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro05.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅁ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅁ")
        End If

    End Sub

    Private Sub BtnStrPro06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro06.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅂ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅂ")
        End If

    End Sub

    Private Sub BtnStrPro07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro07.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅅ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅅ")
        End If

    End Sub

    Private Sub BtnStrPro08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro08.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅇ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅇ")
        End If

    End Sub

    Private Sub BtnStrPro09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro09.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅈ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅈ")
        End If

    End Sub

    Private Sub BtnStrPro10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro10.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅊ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅊ")
        End If

    End Sub

    Private Sub BtnStrPro11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro11.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅋ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅋ")
        End If

    End Sub

    Private Sub BtnStrPro12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro12.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅌ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅌ")
        End If

    End Sub

    ''' <summary>
    ''' Last product button in this set, passing ㅍ with the same quick-or-full choice.
    ''' </summary>
    Private Sub BtnStrPro13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro13.Click

        If SelectProdQuc_Opt = "True" Then
            Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅍ")
        Else
            Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅍ")
        End If


    End Sub

End Class
