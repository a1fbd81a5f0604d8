' Handles the buttons of a trade-entry form: resizing the grid, saving, deleting checked rows and
' printing checked rows. Delete and print both first count grid rows whose column 0 holds "√", and
' stop with a message when none are checked. Delete removes each checked row's record from the
' table named by m_sTblnm, adjusts stock through UpdateCurnInvnQnt, reloads the grid with
' Refresh_Trader and then shows a panel through MessageDel. Every layout position is scaled by
' g_dMulty. Printing picks a preview routine or Print_Start from the "Printer" option.
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region " Windows Form 디자이너에서 생성한 코드 "

    ' 참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
#End Region

    ''' <summary>
    ''' The button text toggles between "B" (grid small, expand on click) and "S" (grid large,
    ''' shrink on click). Both layouts put the grid bottom at 270 unscaled (28 + 242 = 145 + 125),
    ''' so only the top moves. The two buttons follow the grid top. Any other text leaves the layout
    ''' unchanged.
    ''' </summary>
    Private Sub BtnBig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBig.Click
        If BtnBig.Text = "B" Then
            ' Int rounds down after scaling, so with g_dMulty = 1.5 the x position 5 becomes 7.
            DGTrade.Location = New Point(Int(5 * g_dMulty), Int(28 * g_dMulty))
            DGTrade.Height = Int(242 * g_dMulty)
            BtnBig.Text = "S"
            BtnBig.Location = New Point(Int(5 * g_dMulty), Int(28 * g_dMulty))
            BtnChk.Location = New Point(Int(27 * g_dMulty), Int(28 * g_dMulty))
        ElseIf BtnBig.Text = "S" Then
            DGTrade.Location = New Point(Int(5 * g_dMulty), Int(145 * g_dMulty))
            DGTrade.Height = Int(125 * g_dMulty)
            BtnBig.Text = "B"
            BtnBig.Location = New Point(Int(5 * g_dMulty), Int(145 * g_dMulty))
            BtnChk.Location = New Point(Int(27 * g_dMulty), Int(145 * g_dMulty))
        End If
    End Sub

    ''' <summary>
    ''' Places PnlSave at (50, 114) scaled and enables Timer1 with interval g_nTimerTime. Timer1 is
    ''' also used by MessageDel.
    ''' </summary>
    Private Sub MesaageSave()
        Try
            PnlSave.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlSave.Visible = True
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        SellBuySave()
    End Sub
    ''' <summary>
    ''' Exceptions from SellBuy_SaveTotal are shown as a message box and are not passed to the
    ''' caller.
    ''' </summary>
    Private Sub SellBuySave()
        Try
            DGTrade.Focus()

            SellBuy_SaveTotal()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        Dim PCode As Integer
        Dim chk_i As Integer = 0
        Dim PItemCd As String
        Dim PQnt As Double
        Dim PRow As Integer = 0
        Dim PSection As String
        Dim PJaego As String

        chk_i = 0
        Try
            ' The last grid row (index m_RowCount - 1) is excluded, so m_RowCount = 5 checks rows
            ' 0 to 3. With m_RowCount of 0 or 1 the loop does not run and the "select rows"
            ' message is shown.
            For PRow = 0 To m_RowCount - 2
                If DGTrade.Item(PRow, 0) = "√" Then chk_i = chk_i + 1
            Next PRow

            If chk_i = 0 Then
                MessageBox.Show("삭제 할 내역을 선택 하세요.")
                Exit Sub
            End If

            ' Button2 (No) is the default, so pressing Enter cancels the delete.
            If MessageBox.Show("선택된 전표 자료들을 정말로 삭제 하시겠습니까?", "삭제", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            For PRow = 0 To m_RowCount - 2
                If DGTrade.Item(PRow, 0) = "√" Then
                    ' This parses as ((m_sTblnm = "sale") = False) Or (g_DBver < "002"). Tables
                    ' other than "sale", and any table when the version string sorts below "002",
                    ' use this column layout. A "sale" table with version "002" or later reads
                    ' every field one column to the right.
                    If m_sTblnm = "sale" = False Or g_DBver < "002" Then
                        PCode = DGTrade.Item(PRow, 12)
                        PItemCd = DGTrade.Item(PRow, 11)
                        ' Thousands separators are removed before Val, so "1,200" becomes 1200.
                        PQnt = Val(DGTrade.Item(PRow, 5).ToString.Replace(",", ""))
                        PSection = DGTrade.Item(PRow, 9)
                    Else
                        PCode = DGTrade.Item(PRow, 13)
                        PItemCd = DGTrade.Item(PRow, 12)
                        PQnt = Val(DGTrade.Item(PRow, 6).ToString.Replace(",", ""))
                        PSection = DGTrade.Item(PRow, 10)
                    End If

                    PJaego = ""
                    ' PCode is an Integer, so the WHERE clause always holds a plain number.
                    PJaego = PJaego & "DELETE FROM " & m_sTblnm
                    PJaego = PJaego & " WHERE Code = " & PCode

                    ' A failed delete stops the loop. Rows already deleted, and their stock
                    ' changes, remain. The grid is not refreshed and the wait cursor is not reset
                    ' on this path.
                    If SqlExecute(PJaego) = False Then
                        MessageBox.Show("삭제 오류")
                        Exit Sub
                    End If

                    ' A deleted sale row passes +PQnt and a deleted buy row passes -PQnt to
                    ' UpdateCurnInvnQnt. Any other table name changes no stock.
                    Select Case m_sTblnm
                        Case "sale" '판매
                            Call UpdateCurnInvnQnt(PItemCd, PQnt, PSection)
                        Case "buy" '입고
                            Call UpdateCurnInvnQnt(PItemCd, -PQnt, PSection)
                    End Select
                End If
            Next PRow

            ' Reloads the grid for the customer code in txtCcode after all checked rows are
            ' processed.
            Call Refresh_Trader(txtCcode.Text)
            Cursor.Current = Cursors.Default
            MessageDel()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Places PnlDel at the same scaled spot as the save panel and restarts the shared Timer1.
    ''' </summary>
    Private Sub MessageDel()
        Try
            PnlDel.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlDel.Visible = True
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        Dim PCode As Integer = 0
        Dim chk_i As Integer = 0
        chk_i = 0
        Try
            ' PCode is only used as the row index here. It runs over the same range as the delete
            ' check, excluding the last row.
            For PCode = 0 To m_RowCount - 2
                If DGTrade.Item(PCode, 0) = "√" Then chk_i = chk_i + 1
            Next PCode

            If chk_i = 0 Then
                MessageBox.Show("출력 할 내역을 선택 하세요.")
                Exit Sub
            End If

            ' Selection index 0 prints with a fixed title. Any other selection uses
            ' PrintTitle_Opt.
            If cbWhere.SelectedIndex = 0 Then
                m_sPrintTitle = "주 문 서"
            Else
                m_sPrintTitle = PrintTitle_Opt
            End If

            ' Only the exact string "True" turns on m_bPrintSpaceLine.
            If GetOptionValue("PrintSpaceLine", "False") = "True" Then
                m_bPrintSpaceLine = True
            Else
                m_bPrintSpaceLine = False
            End If

            ' When the preview option is not exactly "True", the print goes straight to
            ' Print_Start whatever printer is configured.
            If PrintPreviewUse_Opt = "True" Then
                Dim pPrinter As Integer = 0
                ' Val turns the option into a number. Values 0 and 1 share a preview, as do 3 and
                ' 5. Value 4 only shows a message. Values not listed, such as 24 or negative
                ' numbers, match no branch and do nothing.
                pPrinter = Val(GetOptionValue("Printer", 0))
                If pPrinter = 0 Then
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_Preview1300()
                ElseIf pPrinter = 1 Then
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_Preview1300()
                ElseIf pPrinter = 2 Then
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_PreviewWoosim()
                ElseIf pPrinter = 3 Then
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_Preview1300_Big()
                ElseIf pPrinter = 4 Then
                    MsgBox("모비트론 PDA 장비는 더이상 사용 할 수 없습니다.")
                ElseIf pPrinter = 5 Then
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_Preview1300_Big()

                ElseIf pPrinter = 6 Then 'Kun Commercial DC-KB109
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_Preview1300_Big_DC()
                ElseIf pPrinter = 7 Then 'Kun Commercial DC-KB209
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_Preview1300_Big2()
                ElseIf pPrinter = 8 Then 'Windows
                    Call Print_Start()
                ElseIf pPrinter = 9 Then 'eTec
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_Preview1300_Box()
                ElseIf pPrinter = 10 Then
                    Call Print_Start()
                ElseIf pPrinter = 11 Then
                    Call Print_Start()
                ElseIf pPrinter = 12 Then
                    Call Print_Start()
                ElseIf pPrinter = 13 Then
                    Call Print_Start()
                ElseIf pPrinter = 14 Then
                    Call Print_Start()
                ElseIf pPrinter = 15 Then
                    Call Print_Start()
                ElseIf pPrinter = 16 Then
                    Call Print_Start()
                ElseIf pPrinter = 17 Then
                    Call Print_Start()
                ElseIf pPrinter = 18 Then
                    Call Print_Start()
                ElseIf pPrinter = 19 Then
                    pnlPreveiw.Location = New Point(g_iOSX, g_iOSY)
                    pnlPreveiw.Visible = True
                    Call Print_Preview7700_Big2()
                ElseIf pPrinter = 20 Then
                    Call Print_Start()
                ElseIf pPrinter = 21 Then
                    Call Print_Start()
                ElseIf pPrinter = 22 Then
                    Call Print_Start()
                ElseIf pPrinter = 23 Then
                    Call Print_Start()

                End If
            Else
                Call Print_Start()
            End If

        Catch ex As Exception
            ' Any exception from the checks, option reads or print routines shows this fixed text
            ' instead of the exception message.
            MessageBox.Show("미리보기 오류")
        End Try
    End Sub

End Class
