Imports System.Data.SqlServerCe

Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1: no move yet for these warehouses, product, day and user; 2: there is one, and its
    ''' quantities are loaded into g_pMoveQut, g_pMoveBoxQut and g_pMovePiceQut for Save_Move to add to.
    ''' </summary>
    Private Function Move_Gubun(ByVal nOut As Integer, ByVal nIn As Integer, ByVal sPcode As String, ByVal sDate As String) As Integer
        ' Starts as Nothing so the Finally block only closes a reader that was actually opened.
        Dim rd As SqlCeDataReader = Nothing
        Try
            ' Matches on out warehouse, in warehouse, product, day and the current user
            ' (g_sUsercode). Only the first matching row is read, and Read is skipped when
            ' GetSqlReader returns False.
            If GetSqlReader("SELECT qnt, boxqnt, piceqnt FROM invn_move WHERE scode_o = @p0 AND scode_i = @p1 AND pcode = @p2 AND dealdate = @p3 AND ucode = @p4", rd, nOut, nIn, sPcode, sDate, g_sUsercode) AndAlso rd.Read() Then
                ' Val takes the leading numeric part of the text and gives 0 for text that is not
                ' numeric.
                g_pMoveQut = Val(rd(0).ToString)
                g_pMoveBoxQut = Val(rd(1).ToString)
                g_pMovePiceQut = Val(rd(2).ToString)
                Return 2 '기존자료
            End If
            ' On this path the g_pMove globals keep whatever values they held before the call.
            Return 1 '신규등록
        Finally
            ' Runs on every exit, including both returns and an exception from the query.
            If rd IsNot Nothing Then rd.Close()
        End Try
    End Function

    Private Sub btnMoveSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveSave.Click
        ' The wait cursor is shown only while Save_Move runs.
        Cursor.Current = Cursors.WaitCursor
        Save_Move()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the current move and takes its quantity back from the in warehouse to the out one.
    ''' </summary>
    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        Dim irow As Integer = DGMove.CurrentRowIndex
        ' A code of 0 in the selected row means it holds no saved move, so there is nothing to
        ' delete.
        If irow < 0 OrElse Val(DGMove(irow, COL_코드).ToString) = 0 Then
            MessageBox.Show("삭제할 내용이 없습니다.", g_sProjectName)
            Exit Sub
        End If
        ' The stock rollback, refresh and notice happen only if the delete succeeded.
        If SqlExecute("DELETE FROM invn_move WHERE code = @p0", Val(DGMove(irow, COL_코드).ToString)) Then
            ' The quantity is negated so that UpdateMoveInvnQnt reverses the original transfer.
            ' For example, a move of 5 is passed as -5. The row's values are read here, before
            ' Refresh_Move reloads the grid they come from.
            UpdateMoveInvnQnt(DGMove(irow, COL_출고창고코드), DGMove(irow, COL_입고창고코드), -Val(DGMove(irow, COL_수량).ToString), DGMove(irow, COL_상품코드).ToString)
            Refresh_Move() '삭제후 재조회
            ' The position is scaled by g_dMulty. With g_dMulty = 1.5, the panel lands at (75,
            ' 171).
            PnlDel.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlDel.Visible = True
            ' Timer1_Tick hides the panel again after g_nTimerTime.
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' One tick hides both the save and delete notices. Disabling the timer makes each notice a
        ' one-shot.
        PnlSave.Visible = False
        PnlDel.Visible = False
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Prints the ticked moves on the printer chosen by option Printer. 18-23 use the STM routine:
    ''' FrmMove has no STM-7700 one, and FrmSilsa's two STM routines have the same body.
    ''' </summary>
    Private Sub BtnPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrt.Click
        ' If the option is missing it defaults to 0, which takes the Bip1300 path.
        Select Case Val(GetOptionValue("Printer", 0))
            Case 0, 1, 3, 6, 7, 9, 14, 15 : PrintMove_Bip1300()
            Case 10, 11 : PrintMove_AT970()
            Case 12, 13, 18 To 23 : PrintMove_STM7100()
            Case 16, 17 : PrintMove_MC8800p()
            ' Any other printer value only shows this message and prints nothing.
            Case Else : MessageBox.Show("블루버드 1300 양식에서만 인쇄를 지원합니다.", g_sProjectName)
        End Select
    End Sub

    Private Sub DGProductMove_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGProductMove.CurrentCellChanged
        ' Column 0 of the chosen row supplies the product code and column 1 the product name.
        Dim irow As Integer = DGProductMove.CurrentCell.RowNumber
        pnlProductMove.Visible = False
        PnlChoSungPro.Visible = False
        txtMoveProCode.Text = DGProductMove(irow, 0).ToString
        txtMovePro.Text = DGProductMove(irow, 1).ToString
        ' Focus is moved only when the number pad is off. With it on, focusing a box would open
        ' FrmNum through TxtBox_GotFocus.
        If KeyNumView_Opt = "False" Then
            If SelectBoxUse_Opt = "True" Then TxtBox.Focus() Else txtMoveNum.Focus()
        End If
        ' With auto save ticked, the move is saved as soon as a product is picked.
        If ChkMoveAutSave.Checked Then Save_Move()
    End Sub

    Private Sub btnPcloseMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPcloseMove.Click
        pnlProductMove.Visible = False
        PnlChoSungPro.Visible = False
        txtMovePro.Focus()
    End Sub

    Private Sub btnMovePlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovePlus.Click
        ' Non-numeric text counts as 0, so pressing plus gives 1.
        txtMoveNum.Text = Val(txtMoveNum.Text) + 1
    End Sub

    Private Sub btnMoveMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveMinus.Click
        ' No lower limit is applied, so a value of 0 becomes -1.
        txtMoveNum.Text = Val(txtMoveNum.Text) - 1
    End Sub

    ''' <summary>
    ''' Box or piece box: the keyboard or the number pad (FrmNum through g_sNum), per option.
    ''' </summary>
    Private Sub TxtBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMoveNum.GotFocus, TxtBox.GotFocus
        ' The static flag is shared by both boxes. It stops re-entry while FrmNum is open or focus
        ' is being moved, since either can raise GotFocus again.
        Static bGotFocus As Boolean = False
        If bGotFocus Then Exit Sub
        bGotFocus = True
        Try
            If KeyBoardView_Opt = "True" Then InputPanel1.Enabled = True
            If KeyNumView_Opt = "True" Then
                If g_bNumView = True Then
                    g_sNum = CType(sender, TextBox).Text
                    FrmNum.ShowDialog()
                End If
                CType(sender, TextBox).Text = g_sNum
                ' Moving focus away keeps the box from holding focus and reopening the pad at
                ' once.
                DGMove.Focus() '아래쪽 숨겨진 화면 떄문에
                g_bNumView = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Resetting in Finally means an exception cannot leave the handler locked for later
            ' focus events.
            bGotFocus = False
        End Try
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' Each menu item closes this form first, then shows the chosen form as a new instance.
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmBasic_Dialog As New FrmBasic
        FrmBasic_Dialog.Show()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmEntry_Dialog As New FrmEntry
        FrmEntry_Dialog.Show()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmDetail_Dialog As New FrmDetail
        FrmDetail_Dialog.Show()
    End Sub

    '재고실사
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmSilsa_Dialog As New FrmSilsa
        FrmSilsa_Dialog.Show()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmDetailPrint_Dialog As New FrmDetailPrint
        FrmDetailPrint_Dialog.Show()
    End Sub

    '거래처등록
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmComp_Dialog As New FrmComp
        FrmComp_Dialog.Show()
    End Sub

    '상품등록
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmProduct_Dialog As New FrmProduct
        FrmProduct_Dialog.Show()
    End Sub

End Class
