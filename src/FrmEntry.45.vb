Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region "메뉴"
    '기초관리
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New FrmBasic
        frm.Show()
    End Sub
    '처리내역
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New FrmDetail
        frm.Show()
    End Sub
    '재고실사
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New FrmSilsa
        frm.Show()
    End Sub
    '창고이동
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New FrmMove
        frm.Show()
    End Sub
    '현황출력
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New FrmDetailPrint
        frm.Show()
    End Sub

    ''' <summary>
    ''' 그리드저장: saves the column widths of the grid MenuItem15 would reset, under the keys its
    ''' style reads back.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim Cn As Integer
        Dim ColWidths As New List(Of String)
        Dim sFile As String
        Dim DG1 As DataGrid = DGTrade
        Dim sKeys() As String = {"A01", "B02", "C03", "D04", "E05", "F06", "G07", "H08"}
        Dim nCols As Integer

        Cn = 1
        If pnlProduct.Visible = True Then
            DG1 = DGProduct
            If SelectProdQuc_Opt = "False" Then
                sFile = "FrmEntry_pnlProduct.txt" : nCols = 4
            Else
                sFile = "Insert_ProducSelect.txt" : nCols = 3
            End If
        ElseIf PnlMultyPro.Visible = True Then
            DG1 = DGMultyPro
            sFile = "FrmEntry_PnlMultyPro.txt" : nCols = 6
        ElseIf pnlCustomer.Visible = True Then
            DG1 = DGCustomer
            sFile = "FrmEntry_customer.txt" : nCols = 3 : Cn = 0
        Else
            ' No customer picked yet: the trade grid has no columns to save.
            If DGTrade.TableStyles.Count = 0 Then Exit Sub
            sFile = "FrmEntry_PnlTrade.txt" : nCols = 8
            ' The N column (key 14) is there only on the sales page.
            If DGTrade.TableStyles(0).GridColumnStyles(1).MappingName = "N" Then
                ColWidths.Add("N14=" & DGTrade.TableStyles(0).GridColumnStyles(1).Width)
                Cn = 2
            End If
        End If

        For i As Integer = 0 To nCols - 1
            ColWidths.Add(sKeys(i) & "=" & DG1.TableStyles(0).GridColumnStyles(Cn + i).Width)
        Next
        SetColWD(sFile, ColWidths.ToArray())
    End Sub
#End Region

#Region "패널 닫기 / 타이머"
    Private Sub btnPclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPclose.Click
        Me.pnlProduct.Visible = False
        Me.txtPName.Focus()
    End Sub

    Private Sub BtnMultyClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMultyClose.Click
        Me.PnlMultyPro.Visible = False
        Refresh_Trader(txtCcode.Text)
        Me.txtPName.Focus()
    End Sub

    Private Sub BtnipClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnipClose.Click
        pnlReceive.Visible = False
    End Sub

    '타이머
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            PnlSave.Visible = False
            PnlDel.Visible = False
            Timer1.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "입력"
    ''' <summary>
    ''' Keypad for the discount, the receipt amount and the receipt discount rate, as
    ''' TxtIPDC_GotFocus.
    ''' </summary>
    Private Sub TxtDC_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDC.GotFocus, txtInprice.GotFocus, TxtIpDCP.GotFocus
        Static aa As Boolean = False
        If aa = False Then aa = True Else Exit Sub

        Dim txtBox As TextBox = CType(sender, TextBox)
        Try
            If KeyBoardView_Opt = "True" Then Me.InputPanel1.Enabled = True
            If KeyNumView_Opt = "True" Then
                If g_bNumView = True Then
                    g_sNum = txtBox.Text.Replace(",", "")
                    FrmNum.ShowDialog()
                End If
                txtBox.Text = g_sNum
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
    ''' InsertCusDC works the customer discount amount out of the box and piece quantities and the
    ''' price, so it follows them when they change. Only where the discount goes to TxtDC: on the
    ''' order page (or DC type 1) it lowers the price itself, which must happen once.
    ''' </summary>
    Private Sub txtQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged, TxtBoxQnt.TextChanged, DdPrice.TextChanged
        If txtPCode.Text = "" Or OPT_PC_iDCType <> 0 Or m_sTblnm = "order_m" Then Exit Sub
        If LabDan.Text <> "특별" OrElse m_bSpPriceAddCustDC Then InsertCusDC(txtCcode.Text)
    End Sub

    ''' <summary>
    ''' Box (4) and piece (5) quantities of the multi-product list are entered with the keypad;
    ''' BtnAllSale reads them.
    ''' </summary>
    Private Sub DGMultyPro_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGMultyPro.CurrentCellChanged
        Dim iRow As Integer = DGMultyPro.CurrentCell.RowNumber
        Dim iCol As Integer = DGMultyPro.CurrentCell.ColumnNumber

        If iRow < 0 Or (iCol <> 4 And iCol <> 5) Then Exit Sub
        If g_bNumView Then
            g_sNum = DGMultyPro(iRow, iCol).ToString
            FrmNum.ShowDialog()
        End If
        DGMultyPro(iRow, iCol) = Val(g_sNum).ToString
        g_bNumView = True
    End Sub
#End Region

#Region "입금처리"
    Private Sub BtnipSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnipSave.Click
        Dim iType As Integer = 1 '현금
        Dim sItem As String = ""
        Dim iSub As Integer
        Dim sCols As String = "ccode, cname, price, dealdate, dealtime, dc, type, subcode, submemo, fee, seq"
        Dim sVals As String = "@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10"
        Try
            If txtInprice.Text = "" Then
                MessageBox.Show("금액을 입력하세요")
                Exit Sub
            End If
            ' The type codes are the ones Load_receive maps back: 1 cash, 5 card, 6 bank. As in
            ' BtnPaySave, the card or bank item is "code name" and a card's fee comes from crcard.
            If CmbCashType.SelectedIndex = 1 Then iType = 5 : sItem = CmbCard.SelectedItem
            If CmbCashType.SelectedIndex = 2 Then iType = 6 : sItem = CmbBank.SelectedItem
            iSub = Val(Strings.Left(sItem, InStr(sItem, " ")))
            ' createdate exists only from DB version "008"; it is the deal date.
            If g_DBver >= "008" Then sCols &= ", createdate" : sVals &= ", @p3"

            If SqlExecute("INSERT INTO receive (" & sCols & ") VALUES (" & sVals & ")",
                          txtCcode.Text, txtCName.Text, Val(txtInprice.Text.Replace(",", "")), Format(Now, "yyyy-MM-dd"),
                          Format(Now, "HHmm"), Val(TxtIPDC.Text.Replace(",", "")), iType, iSub, Mid(sItem, InStr(sItem, " ") + 1),
                          If(iType = 5, Val(GetSqlValue("SELECT fee FROM crcard WHERE code = @p0", iSub)), 0), m_seq) = False Then
                MessageBox.Show(modMain.g_sSaveErrorMsg)
                Exit Sub
            End If
            txtInprice.Text = ""
            TxtIPDC.Text = ""
            Refresh_ReceptMoney()
            MesaageSave()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BtnipDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnipDel.Click
        Try
            If DGReceive.VisibleRowCount > 0 Then '기록이존재
                If SqlExecute("DELETE FROM receive WHERE code = @p0", Val(DGReceive.Item(DGReceive.CurrentRowIndex, 0))) Then
                    Refresh_ReceptMoney()
                    MessageDel()
                End If
            Else
                MessageBox.Show("삭제할 내용이 없습니다.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the receipts again and works the totals out as btnPrice does (per slip or per day).
    ''' </summary>
    Private Sub Refresh_ReceptMoney()
        Refresh_Recept()
        If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
            Call Calc_Money2()
        Else
            Call Calc_Money()
        End If
    End Sub
#End Region

End Class
