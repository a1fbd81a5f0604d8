' Shows a per-customer receivables summary on a handheld form and prints it, either as a list of
' final balances or as a one-slip summary of the period totals. Refresh_Sheet reads the customer
' table into a string-typed DataTable with one row per customer and a trailing total row, fills
' the amount columns with per-customer scalar queries, and binds the table to DGMain. m_RowCount
' then records the row count, and every print routine reads its figures back from the grid by row
' and column index, so a search must run before printing gives anything useful. The two print
' buttons read the stored "Printer" option and send the job to one routine per printer family. The
' zero-balance checkbox is loaded from and saved to a stored option, and each search reads it
' directly.
#Region "Imports"

Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms
Imports System.Drawing
Imports Bluebird
Imports M3PosDllNet

#End Region

''' <summary>
''' Grid cells are strings throughout: numbers are written with ToString or Format and read back
''' with Val, which stops at the first character it cannot read, so "1,234" reads back as 1. Only
''' plain numeric text survives the passes and the printouts intact.
''' </summary>
Public Class FrmMisu

#Region "Variables"

    '--------------------------------------------------------------------------------------
    'Variables
    '--------------------------------------------------------------------------------------
    Private Const COL_거래처명 As Int32 = 0
    ''' <summary>
    ''' Column positions in the DataTable and grid. They must match the order in which Refresh_Sheet
    ''' adds the DataColumns and CreateStyleDGMain adds the column styles, and the print routines
    ''' use the literal indexes 0 to 5 for the same columns. COL_거래처코드 is last and holds the key
    ''' used in every per-customer query.
    ''' </summary>
    Private Const COL_총매출액 As Int32 = 1
    Private Const COL_총매입액 As Int32 = 2
    Private Const COL_총입금액 As Int32 = 3
    Private Const COL_총출금액 As Int32 = 4
    Private Const COL_최종미수액 As Int32 = 5
    Private Const COL_거래처코드 As Int32 = 6

    ''' <summary>
    ''' Rows in the table last bound to DGMain, including the total row, so data rows are 0 to
    ''' m_RowCount - 2 and the total row is m_RowCount - 1. It stays 0 until the first refresh
    ''' completes.
    ''' </summary>
    Private m_RowCount As Int32

#End Region

#Region "SubRoutines"

    '--------------------------------------------------------------------------------------
    'SUB
    '--------------------------------------------------------------------------------------

    Private Sub FrmMisu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load places the main panel at the global screen offsets, fills the customer-type filter,
        ' sets both dates to today and restores the zero-balance option; no query runs until the
        ' search button is pressed.
        Me.PnlMain.Location = New System.Drawing.Point(g_iOSX, g_iOSY)

        FormInit(Me)

        CmbSB.Items.Clear()
        ' The order of these entries is the SelectedIndex order that Refresh_Sheet turns into a
        ' part filter (0 no filter, 1 part = 1, 2 part = 0, 3 part = 2) and that BtnChoSel01_Click
        ' turns into a mode for the customer picker.
        CmbSB.Items.Add("전체")
        CmbSB.Items.Add("매출처")
        CmbSB.Items.Add("매입처")
        CmbSB.Items.Add("매입매출처")
        CmbSB.SelectedIndex = 0

        ' Format yields a text date that is converted back to a Date on assignment, so both
        ' pickers hold today with no time part and the default period covers today only.
        DTdate1.Value = Format(Now, "yyyy-MM-dd")
        DTdate2.Value = Format(Now, "yyyy-MM-dd")

        ' The same key is read again each time the option panel opens and is written only by
        ' BtnSave4_Click.
        Me.chkZeroView.Checked = GetOptionValue("미수금현황_잔액0포함", True)

        ' The form is shown first and the option button is then raised above the controls that
        ' overlap it.
        Me.Show()
        BtnOption.BringToFront()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub BtnCls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCls.Click
        Me.Close() '폼 종료
    End Sub

    ''' <summary>
    ''' Shows PnlSelect as a brief notice after a search and starts Timer1, whose first tick hides
    ''' it again. Positions are scaled by g_dMulty, so at a factor of 2 the panel sits at (100,
    ''' 228). Any error here is ignored, so a failing notice never reaches the caller's message box.
    ''' </summary>
    Private Sub MessageSelect()
        Try

            PnlSelect.Location = New System.Drawing.Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlSelect.Visible = True

            ' Timer.Interval is in milliseconds, so g_nTimerTime sets how long the notice stays
            ' up.
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each search rebuilds the whole table from the database.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Refresh_Sheet()
    End Sub


    ''' <summary>
    ''' Builds the grid in one read pass and five update passes. The read pass lists customers with
    ''' their stored balance; passes one to four fill sales, purchases, receipts and payments within
    ''' the picked dates; pass five replaces the stored balance with the final receivable. Each pass
    ''' writes its column total into the last row. With n customers it issues 6n scalar queries
    ''' (four dated, two undated), so 50 customers mean 300 round trips after the list query.
    ''' </summary>
    Private Sub Refresh_Sheet()


        Dim dgBase As DataGrid
        Dim sSQL As String
        Dim sCCode As String
        Dim SqlReader As SqlCeDataReader = Nothing
        ' The table name must equal the MappingName of the style built in CreateStyleDGMain, or
        ' the grid shows default columns instead of the styled ones.
        Dim dtTable As New DataTable("DGMain")
        Dim loopi As Int32
        ' Counts data rows read. After the read pass it equals both the number of customers and
        ' the index of the total row, which is how each later pass tells the total row apart.
        Dim rowindex As Int32 = 0
        Dim subtot As Double = 0 ' 총매출액
        Dim subtot2 As Double = 0 ' 총매입액
        Dim subtot3 As Double = 0 ' 총입금액
        Dim subtot4 As Double = 0 ' 총출금액
        Dim subtot5 As Double = 0 ' 미수액


        Dim dr As DataRow
        Try
            dgBase = DGMain
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            sSQL = ""
            ' Hidden customers are left out; curn_baln_sale is the stored balance that pass five
            ' starts from.
            sSQL = sSQL & "SELECT code, compname, curn_baln_sale FROM customer "
            sSQL = sSQL & " WHERE hidden = 0 "
            ' Index 0 adds no condition, so every non-hidden customer is listed.
            Select Case Me.CmbSB.SelectedIndex
                Case 0
                Case 1
                    sSQL = sSQL & " AND part = 1 "
                Case 2
                    sSQL = sSQL & " AND part = 0 "
                Case 3
                    sSQL = sSQL & " AND part = 2 "
            End Select

            ' Trim is used only to test for blank input; the untrimmed text goes into the pattern,
            ' so spaces typed around the name become part of the match.
            If Trim(txtCName.Text) <> "" Then
                ' Single quotes in the typed name are doubled so the text stays inside the quoted
                ' LIKE literal. The % on both sides matches the text anywhere in compname, so "ab"
                ' also matches "xaby".
                sSQL = sSQL & " AND compname like '%" & Replace(txtCName.Text, "'", "''") & "%' "
            End If

            ' This filter uses the stored balance, not the final receivable computed in pass five,
            ' so a customer that passes it can still show 0 in the last column.
            If Me.chkZeroView.Checked = False Then
                sSQL = sSQL & " AND curn_baln_sale <> 0 "
            End If


            ' GetSqlReader fills SqlReader through its ByRef argument; columns and rows are built
            ' only when a reader comes back.
            GetSqlReader(sSQL, SqlReader)
            If Not SqlReader Is Nothing Then
                ' Every column is String, so numbers are kept as text and read back with Val in
                ' the later passes.
                dtTable.Columns.Add(New DataColumn("거래처명", GetType(String)))
                dtTable.Columns.Add(New DataColumn("총매출액", GetType(String)))
                dtTable.Columns.Add(New DataColumn("총매입액", GetType(String)))
                dtTable.Columns.Add(New DataColumn("총입금액", GetType(String)))
                dtTable.Columns.Add(New DataColumn("총출금액", GetType(String)))
                dtTable.Columns.Add(New DataColumn("최종미수액", GetType(String)))
                dtTable.Columns.Add(New DataColumn("거래처코드", GetType(String)))

                Do While SqlReader.Read()
                    dr = dtTable.NewRow()
                    rowindex = rowindex + 1
                    dr(COL_거래처명) = SqlReader("compname").ToString
                    dr(COL_최종미수액) = SqlReader("curn_baln_sale").ToString ' 현미수액

                    sCCode = SqlReader("code").ToString

                    dr(COL_거래처코드) = sCCode


                    ' Val turns the raw balance into a number for the running total. This first
                    ' sum only lasts until pass five resets and rebuilds subtot5.
                    subtot5 = subtot5 + Val(SqlReader("curn_baln_sale"))


                    dtTable.Rows.Add(dr)
                    ' The limit is checked after the row is added, so at most g_nMaxLine + 1
                    ' customers are kept. With g_nMaxLine = 100, reading stops after row 101 and
                    ' rowindex is 101.
                    If rowindex > g_nMaxLine Then Exit Do
                Loop
                ' The total row is appended after the loop even when no customer was read, so the
                ' table has rowindex + 1 rows and the total sits at index rowindex. With no
                ' customers it is row 0.
                dr = dtTable.NewRow()
                dr(COL_거래처명) = "합계"
                ' Grouped with up to three decimals, so 1234567.5 becomes "1,234,567.5"; pass five
                ' overwrites this cell.
                dr(COL_최종미수액) = Format(subtot5, "#,##0.###")
                dr(COL_거래처코드) = ""
                dtTable.Rows.Add(dr)
            End If

            ' The reader is closed before the per-customer scalar queries start.
            SqlReader.Close()

            '매출
            For loopi = 0 To rowindex
                ' Pass one: rows 0 to rowindex - 1 get the sales sum for the period, and row
                ' rowindex, the total row, receives subtot.
                dr = dtTable.Rows(loopi)

                If loopi <> rowindex Then
                    ' The code is escaped again before it goes into the quoted ccode literal, the
                    ' same way as the name filter.
                    sCCode = Replace(CStr(dr(COL_거래처코드)), "'", "''")

                    ' Both dates go through ToShortDateString and DataFormatChange before being
                    ' joined into the condition, and the range includes both ends. Val maps a
                    ' result that does not start with a number to 0, and ToString stores the
                    ' number back as plain text, so a sum of 15000 is stored as "15000" without
                    ' grouping.
                    dr(COL_총매출액) =
                    Val(GetSqlScalar("sale", "SUM(total)", " ccode = '" & sCCode & "' AND dealdate >= '" & DataFormatChange(
                            DTdate1.Value.ToShortDateString()) & "' AND dealdate <= '" & DataFormatChange(
                            DTdate2.Value.ToShortDateString()) & "' ")
                            ).ToString

                    ' Reading the stored text back with Val keeps the running total equal to the
                    ' sum of the displayed cells.
                    subtot = subtot + Val(dr(COL_총매출액))


                Else
                    ' Only the total row gets grouped formatting; data rows keep plain numbers,
                    ' which Val in the print routines reads whole.
                    dr(COL_총매출액) = Format(subtot, "#,##0.###")
                End If
            Next
            ' Pass two repeats pass one against the buy table for the 총매입액 column.
            For loopi = 0 To rowindex
                If loopi > rowindex Then Exit For
                dr = dtTable.Rows(loopi)

                If loopi <> rowindex Then
                    sCCode = Replace(CStr(dr(COL_거래처코드)), "'", "''")

                    dr(COL_총매입액) =
                    Val(GetSqlScalar("buy", "SUM(total)", " ccode = '" & sCCode & "' AND dealdate >= '" & DataFormatChange(
                            DTdate1.Value.ToShortDateString()) & "' AND dealdate <= '" & DataFormatChange(
                            DTdate2.Value.ToShortDateString()) & "' ")
                            ).ToString

                    subtot2 = subtot2 + Val(dr(COL_총매입액))


                Else
                    dr(COL_총매입액) = Format(subtot2, "#,##0.###")
                End If
            Next


            ' Pass three sums price + dc from the receive table for the period.
            For loopi = 0 To rowindex
                If loopi > rowindex Then Exit For
                dr = dtTable.Rows(loopi)

                If loopi <> rowindex Then
                    sCCode = Replace(CStr(dr(COL_거래처코드)), "'", "''")

                    ' Each receive row counts price + dc, so a row with price 9000 and dc 1000
                    ' adds 10000.
                    dr(COL_총입금액) =
                    Val(GetSqlScalar("receive", "SUM(price + dc)", " ccode = '" & sCCode & "' AND dealdate >= '" & DataFormatChange(
                            DTdate1.Value.ToShortDateString()) & "' AND dealdate <= '" & DataFormatChange(
                            DTdate2.Value.ToShortDateString()) & "' ")
                            ).ToString

                    subtot3 = subtot3 + Val(dr(COL_총입금액))


                Else
                    dr(COL_총입금액) = Format(subtot3, "#,##0.###")
                End If
            Next

            ' Pass four does the same against the payment table for 총출금액, again adding dc to
            ' price.
            For loopi = 0 To rowindex
                If loopi > rowindex Then Exit For
                dr = dtTable.Rows(loopi)

                If loopi <> rowindex Then
                    sCCode = Replace(CStr(dr(COL_거래처코드)), "'", "''")

                    dr(COL_총출금액) =
                    Val(GetSqlScalar("payment", "SUM(price + dc)", " ccode = '" & sCCode & "' AND dealdate >= '" & DataFormatChange(
                            DTdate1.Value.ToShortDateString()) & "' AND dealdate <= '" & DataFormatChange(
                            DTdate2.Value.ToShortDateString()) & "' ")
                            ).ToString

                    subtot4 = subtot4 + Val(dr(COL_총출금액))


                Else
                    dr(COL_총출금액) = Format(subtot4, "#,##0.###")
                End If
            Next
            ' Clears the running total from the read pass; otherwise the total row would add the
            ' stored balances and the final receivables together.
            subtot5 = 0
            ' Pass five ignores the date pickers: the final receivable is the stored balance plus
            ' all sales ever minus all receipts and discounts ever.
            For loopi = 0 To rowindex
                If loopi > rowindex Then Exit For
                dr = dtTable.Rows(loopi)

                If loopi <> rowindex Then
                    sCCode = Replace(CStr(dr(COL_거래처코드)), "'", "''")

                    ' Worked example: a stored balance of 1000, all-time sales of 5000 and
                    ' all-time receive price + dc of 3000 give 1000 + 5000 - 3000 = 3000.
                    ' Purchases and payments do not enter this figure. The Double result is stored
                    ' as text in the String column.
                    dr(COL_최종미수액) = Val(dr(COL_최종미수액)) +
                                         Val(GetSqlScalar("sale", "SUM(total)", " ccode = '" & sCCode & "'")) -
                                         Val(GetSqlScalar("receive", "SUM(price + dc)", " ccode = '" & sCCode & "'"))


                    subtot5 = subtot5 + Val(dr(COL_최종미수액))

                Else
                    dr(COL_최종미수액) = Format(subtot5, "#,##0.###")
                End If

            Next

            ' Binding replaces the previous table. DG_Design runs on the grid first, and
            ' CreateStyleDGMain then sets the column layout.
            DGMain.DataSource = dtTable
            Call DG_Design(dgBase)

            CreateStyleDGMain(dgBase)

            ' Saved for the print routines, which read the grid by index rather than the
            ' DataTable.
            m_RowCount = dtTable.Rows.Count

            ' The notice shows only when every step above succeeded; a failure goes to the message
            ' box instead.
            MessageSelect()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The cursor is reset whether or not the refresh failed.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Defines one column style per DataTable column, in the same order as the COL_ constants.
    ''' Widths are base pixels scaled by g_dMulty and cut to whole numbers by Int, so 60 becomes 90
    ''' at a factor of 1.5.
    ''' </summary>
    Private Sub CreateStyleDGMain(ByRef DG1 As DataGrid)

        Dim dgcol1 As DataGridTextBoxColumn
        Dim dgcol2 As DataGridTextBoxColumn
        Dim dgcol3 As DataGridTextBoxColumn
        Dim dgcol4 As DataGridTextBoxColumn
        Dim dgcol5 As DataGridTextBoxColumn
        Dim dgcol6 As DataGridTextBoxColumn
        Dim dgcol7 As DataGridTextBoxColumn
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "DGMain"

        dgcol1 = New DataGridTextBoxColumn
        dgcol1.HeaderText = "거래처명"
        ' Each MappingName must equal a DataColumn name from Refresh_Sheet; a mismatch leaves that
        ' column out of the view.
        dgcol1.MappingName = "거래처명"
        dgcol1.Width = Int(100 * g_dMulty)
        dgcol1.NullText = ""

        dgcol2 = New DataGridTextBoxColumn
        dgcol2.HeaderText = "총매출액"
        dgcol2.MappingName = "총매출액"
        dgcol2.Width = Int(60 * g_dMulty)
        dgcol2.NullText = ""

        dgcol3 = New DataGridTextBoxColumn
        dgcol3.HeaderText = "총매입액"
        dgcol3.MappingName = "총매입액"
        dgcol3.Width = Int(60 * g_dMulty)
        dgcol3.NullText = ""

        dgcol4 = New DataGridTextBoxColumn
        dgcol4.HeaderText = "총입금액"
        dgcol4.MappingName = "총입금액"
        dgcol4.Width = Int(60 * g_dMulty)
        dgcol4.NullText = ""

        dgcol5 = New DataGridTextBoxColumn
        dgcol5.HeaderText = "총출금액"
        dgcol5.MappingName = "총출금액"
        dgcol5.Width = Int(60 * g_dMulty)
        dgcol5.NullText = ""

        dgcol6 = New DataGridTextBoxColumn
        dgcol6.HeaderText = "최종미수액"
        dgcol6.MappingName = "최종미수액"
        dgcol6.Width = Int(60 * g_dMulty)
        dgcol6.NullText = ""
        dgcol6.Format = Format("", "#,##0.###")

        dgcol7 = New DataGridTextBoxColumn
        dgcol7.HeaderText = "거래처코드"
        dgcol7.MappingName = "거래처코드"
        ' Width 0 keeps the customer code in the row but out of sight, since 0 times any factor is
        ' still 0.
        dgcol7.Width = Int(0 * g_dMulty)
        dgcol7.NullText = ""


        ts1.GridColumnStyles.Add(dgcol1)
        ts1.GridColumnStyles.Add(dgcol2)
        ts1.GridColumnStyles.Add(dgcol3)
        ts1.GridColumnStyles.Add(dgcol4)
        ts1.GridColumnStyles.Add(dgcol5)
        ts1.GridColumnStyles.Add(dgcol6)
        ts1.GridColumnStyles.Add(dgcol7)



        ' Clearing first keeps a single table style on the grid however many searches run.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' The menu item closes the form the same way the close button does.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close() '폼 종료
    End Sub

    ''' <summary>
    ''' Toggles the on-screen keyboard: each press flips InputPanel1.Enabled.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MenuItem2.Click
        '--------------------------------------------------------------------------------------
        '소프트 키보드 표시
        '--------------------------------------------------------------------------------------
        If Me.InputPanel1.Enabled = True Then
            Me.InputPanel1.Enabled = False
        Else
            Me.InputPanel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs once per MessageSelect call: the first tick hides the notice panel and stops the timer.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            PnlSelect.Visible = False
            Timer1.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the name filter so the next search is not limited by name, and returns focus to the
    ''' box.
    ''' </summary>
    Private Sub BtnTxtClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BtnTxtClear2.Click
        txtCName.Text = ""
        Me.txtCName.Focus()
    End Sub

#End Region

    ''' <summary>
    ''' Prints the per-customer list of final balances. The printer family comes from the stored
    ''' "Printer" option: 0, 1, 3, 6, 7, 9, 14 and 15 go to PrintMisu_Bip1300, 10 and 11 to
    ''' PrintMisu_AT970, 12 and 13 to PrintMisu_STM7100, 16 and 17 to PrintMisu_MC8800p, and 18 to
    ''' 23 to PrintMisu_STM7700. Values 2, 4, 5 and 8 get an unsupported-form message, and any other
    ''' value does nothing.
    ''' </summary>
    Private Sub BtnPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrt.Click


        Dim iPrinterType As Int32 = 0
        ' One visible row or fewer means the grid holds at most the total row, so there is nothing
        ' to list.
        If Me.DGMain.VisibleRowCount <= 1 Then
            MessageBox.Show("출력할 데이터가 없습니다.")
            Exit Sub
        End If


        ' Val turns the stored option into a number; text that does not start with a number reads
        ' as 0 and takes the first branch.
        iPrinterType = Val(GetOptionValue("Printer", 0))

        If iPrinterType = 0 Then
            '''''''''''''''''''''''''''''''''''''''''블루버드 고정(미선택)
            PrintMisu_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 1 Then
            ''''''''''''''''''''''''''''''''''''''''''블루버드 고정(스페셜 프린트)
            PrintMisu_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 2 Then
            '''''''''''''''''''''''''''''''''''''''''''포스라인
            MessageBox.Show("지원하지 않는 영수증 양식 입니다.")
            Exit Sub
        ElseIf iPrinterType = 3 Then
            PrintMisu_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 4 Then
            '''''''''''''''''''''''''''''''''''''''''''스타
            MessageBox.Show("지원하지 않는 영수증 양식 입니다.")
            Exit Sub
        ElseIf iPrinterType = 5 Then
            '''''''''''''''''''''''''''''''''''''''''''위즈원
            MessageBox.Show("지원하지 않는 영수증 양식 입니다.")
            Exit Sub
        ElseIf iPrinterType = 6 Then
            PrintMisu_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 7 Then
            PrintMisu_Bip1300()
            '''''''''''''''''''''''''''''''''''''''''''세이코 SDT-BK46L
            Exit Sub
        ElseIf iPrinterType = 8 Then
            '''''''''''''''''''''''''''''''''''''''''''디오스
            MessageBox.Show("지원하지 않는 영수증 양식 입니다.")
            Exit Sub
        ElseIf iPrinterType = 9 Then
            PrintMisu_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 10 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''LG Cityzen AT-970
            PrintMisu_AT970()
        ElseIf iPrinterType = 11 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''LG Cityzen AT-970
            PrintMisu_AT970()
        ElseIf iPrinterType = 12 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7100
            PrintMisu_STM7100()
        ElseIf iPrinterType = 13 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7100
            PrintMisu_STM7100()
        ElseIf iPrinterType = 14 Then
            PrintMisu_Bip1300()
        ElseIf iPrinterType = 15 Then
            PrintMisu_Bip1300()
            '''''''''''''Diamond
        ElseIf iPrinterType = 16 Then
            PrintMisu_MC8800p()
        ElseIf iPrinterType = 17 Then
            PrintMisu_MC8800p()
        ElseIf iPrinterType = 18 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintMisu_STM7700()
        ElseIf iPrinterType = 19 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintMisu_STM7700()
        ElseIf iPrinterType = 20 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintMisu_STM7700()
        ElseIf iPrinterType = 21 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintMisu_STM7700()
        ElseIf iPrinterType = 22 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintMisu_STM7700()
        ElseIf iPrinterType = 23 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintMisu_STM7700()
        End If

    End Sub

    ''' <summary>
    ''' Prints through the shared PrinterControl. It opens the printer, sets the font language,
    ''' barcode and font codes, prints a title, a header and one line per customer, feeds blank
    ''' lines, then waits for completion and restores the font language. OPT_PrtBold must be exactly
    ''' "True" to add 2 to the bold code; any other text leaves the base code 2000.
    ''' </summary>
    Private Sub PrintMisu_STM7700()
        Dim dtotal As Double
        '출력
        Dim oPrinter As New Bluebird.BIP.Printer.Printer

        Try

            Dim intBash As Long
            Dim loopi As Int64
            Dim nResult As Int32

            If OPT_PrtBold = "True" Then
                intBash = 2
            Else : intBash = 0
            End If

            PrinterControl.PrinterOpen()
            ' After the wait, the font language is switched to 2012, so later printing does not
            ' keep this setting.
            PrinterControl.PrinterSetFontLang(2013)

            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("최종미수현황" & vbNewLine)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterLineFeed(1)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + intBash)
            PrinterControl.PrinterPrint("================================" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내      역" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbNewLine)
            PrinterControl.PrinterPrint(" 거래처명            최종미수금 " & vbNewLine)
            PrinterControl.PrinterPrint("--------------------------------" & vbNewLine)

            ' Rows 0 to m_RowCount - 2 are the customers, and the total row is left out. Column 0
            ' is the name and column 5 the final receivable, which is plain numeric text, so Val
            ' reads it whole.
            For loopi = 0 To m_RowCount - 2 - 0
                Dim GCName As String = DGMain(loopi, 0).ToString
                dtotal = Val(DGMain(loopi, 5))

                ' The name goes through HLeft with width 22 and the amount is right-aligned in 10
                ' characters, 32 columns together. PadLeft never shortens, so a longer amount
                ' widens the line.
                PrinterControl.PrinterPrint(HLeft(GCName, 22, False) & Format(dtotal, "#,##0.###").PadLeft(10) & vbNewLine)
            Next loopi

            ' PrinterLineFeed gets the blank-line count directly, so a setting of "3" feeds 3
            ' lines, whereas the loops in the Bip1300, MC8800p and AT970 routines emit one more.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' PrinterWaitComplete blocks until printing ends. Its result picks the branch below,
            ' and 1017 and 1018 show a message after closing.
            nResult = PrinterControl.PrinterWaitComplete()
            PrinterControl.PrinterSetFontLang(2012)

            If (nResult = 999) Then
                PrinterControl.PrinterClose()
            ElseIf (nResult = 1017) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf (nResult = 1018) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Uses the shared dllPrinter spool: each line sets justification, is saved to the spool with a
    ''' numeric style argument and the bold flag, then is printed at once with
    ''' Print_Spool_Printer(True). This layout is 42 characters wide. Errors are caught and dropped
    ''' without a message.
    ''' </summary>
    Private Sub PrintMisu_MC8800p()
        Dim dtotal As Double
        Dim bBold As Boolean
        Try

            Dim loopi As Int64
            Dim i As Int32

            If OPT_PrtBold = "True" Then
                bBold = True
            Else
                bBold = False
            End If

            dllPrinter.SetJustification_Printer(1)
            ' String.Format with no placeholder returns the text unchanged, so the extra 3 does
            ' not alter the string; the style comes from the second Save_Spool_Printer argument.
            dllPrinter.Save_Spool_Printer(String.Format("최종미수현황" & vbNewLine, 3),
                                          3, bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer(String.Format(vbNewLine, 0),
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbNewLine, 0),
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("내   역" & vbNewLine, 2),
                                          2, bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbNewLine, 0),
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(
                String.Format(" 거래처명                      최종미수금 " & vbNewLine, 0), 0,
                bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbNewLine, 0),
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)

            For loopi = 0 To m_RowCount - 2 - 0
                Dim GCName As String = DGMain(loopi, 0).ToString
                dtotal = Val(DGMain(loopi, 5))


                dllPrinter.SetJustification_Printer(0)
                ' The name gets HLeft width 29 and the amount 13, 42 in total, matching the
                ' 42-character layout.
                dllPrinter.Save_Spool_Printer(
                    HLeft(GCName, 29, False) & Format(dtotal, "#,##0.###").PadLeft(13) & vbNewLine,
                    0,
                    bBold)
                dllPrinter.Print_Spool_Printer(True)
            Next loopi
            ' The loop runs from 0 to the option value, so a setting of "3" prints 4 empty lines.
            ' CInt needs numeric text here; an exception from it ends the routine silently after
            ' the rows have already printed.
            For i = 0 To CInt(OPT_PrtBlank)
                dllPrinter.Save_Spool_Printer(String.Format(vbNewLine, 0), 0, bBold)
                dllPrinter.Print_Spool_Printer(True)
            Next


        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Builds text packets for the print object: options set with PrnDef_TextPacketSetOptions apply
    ''' to the strings added after them, and nothing prints until PrnDef_TextPacketSend is followed
    ''' by PrnDef_PrintAndWaitComplete. The header goes out as one packet, the customer lines in
    ''' batches, and the blank feed with the remaining lines at the end. PrnDef_CurrentMax421
    ''' receives the speed and strobe globals before any text.
    ''' </summary>
    Private Sub PrintMisu_AT970()

        Dim dtotal As Double
        Try


            Dim tempItemType As PrinterDLL_Net.Printer.TextOptions

            Dim i As Int32
            Dim loopi As Int64

            Dim tempFontNoraml As PrinterDLL_Net.Printer.TextOptions
            Dim tempFontBIG As PrinterDLL_Net.Printer.TextOptions


            ' Three option sets: normal text, double width and height for the title, and
            ' emphasized double width for the section heading; all are left-justified.
            tempFontNoraml = New PrinterDLL_Net.Printer.TextOptions
            tempFontNoraml.bFont_A_B = 0
            tempFontNoraml.bEmphasized = 0
            tempFontNoraml.bDouble_Height = 0
            tempFontNoraml.bDouble_Width = 0
            tempFontNoraml.bUnderline = 0
            tempFontNoraml.nJustification = 0 ' 0 : Left, 1 : Center, 2 : Right
            tempFontNoraml.nLineFeed_mm = 0

            tempFontBIG = New PrinterDLL_Net.Printer.TextOptions
            tempFontBIG.bFont_A_B = 0
            tempFontBIG.bEmphasized = 0
            tempFontBIG.bDouble_Height = 1
            tempFontBIG.bDouble_Width = 1
            tempFontBIG.bUnderline = 0
            tempFontBIG.nJustification = 0 ' 0 : Left, 1 : Center, 2 : Right
            tempFontBIG.nLineFeed_mm = 0

            tempItemType = New PrinterDLL_Net.Printer.TextOptions
            tempItemType.bFont_A_B = 0
            tempItemType.bEmphasized = 1
            tempItemType.bDouble_Height = 0
            tempItemType.bDouble_Width = 1
            tempItemType.bUnderline = 0
            tempItemType.nJustification = 0 ' 0 : Left, 1 : Center, 2 : Right
            tempItemType.nLineFeed_mm = 0

            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            print.PrnDef_TextPacketSetOptions(tempFontBIG)
            print.PrnDef_TextPacketAddString( _
                "최종미수현황" & vbCrLf)

            print.PrnDef_TextPacketSetOptions(tempFontNoraml)
            print.PrnDef_TextPacketAddString(" " & vbCrLf)

            print.PrnDef_TextPacketAddString( _
                "================================" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(tempItemType)
            print.PrnDef_TextPacketAddString( _
                "    내   역" & vbCrLf)

            print.PrnDef_TextPacketSetOptions(tempFontNoraml)
            print.PrnDef_TextPacketAddString( _
                "================================" & vbCrLf)
            print.PrnDef_TextPacketAddString( _
                " 거래처명            최종미수금 " & vbCrLf)
            print.PrnDef_TextPacketAddString( _
                "--------------------------------" & vbCrLf)

            print.PrnDef_TextPacketSend()
            ' 반환값 체크(결과가 ACK 이면 패킷전송 완료 및 다음 페킷처리 계속 진행가능)
            ' ACK(0) 패킷 전송정상 , No_Paper(1) 종이없음,Ack_Timeout(2) 패킷전송후 ACK응답시간 초과, Response_Timeout(3) 패킷전송후 FLASH 데이터 응답시간 초과
            i = print.PrnDef_PrintAndWaitComplete(50)
            ' A failure code only shows a message, and the customer lines are still added and sent
            ' afterwards.
            If (i = 1) Then
                MessageBox.Show("No Paper")
            ElseIf (i = 2) Then
                MessageBox.Show("Ack Timerout")
            ElseIf (i = 3) Then
                MessageBox.Show("Response TimeOut")
            End If


            For loopi = 0 To m_RowCount - 2 - 0
                Dim str품명 As String = DGMain(loopi, 0).ToString
                dtotal = Val(DGMain(loopi, 5))

                print.PrnDef_TextPacketAddString( _
                HLeft(str품명, 19, False) & Format(dtotal, "#,##0.###").PadLeft(13) & vbCrLf)

                ' Flushes when loopi is a multiple of 10, right after rows 0, 10, 20 and so on.
                ' With 25 customers the flushes carry row 0, rows 1 to 10 and rows 11 to 20, and
                ' rows 21 to 24 go out with the final packet.
                If loopi Mod 10 = 0 Then
                    print.PrnDef_TextPacketSend()

                    ' 반환값 체크(결과가 ACK 이면 패킷전송 완료 및 다음 페킷처리 계속 진행가능)
                    ' ACK(0) 패킷 전송정상 , No_Paper(1) 종이없음,Ack_Timeout(2) 패킷전송후 ACK응답시간 초과, Response_Timeout(3) 패킷전송후 FLASH 데이터 응답시간 초과
                    i = print.PrnDef_PrintAndWaitComplete(50)
                    If (i = 1) Then
                        MessageBox.Show("No Paper")
                    ElseIf (i = 2) Then
                        MessageBox.Show("Ack Timerout")
                    ElseIf (i = 3) Then
                        MessageBox.Show("Response TimeOut")
                    End If

                End If
            Next loopi

            ' Adds OPT_PrtBlank + 1 empty lines to the last packet, 4 for a setting of 3.
            For i = 0 To Val(OPT_PrtBlank)
                print.PrnDef_TextPacketAddString( _
                vbCrLf)
            Next

            print.PrnDef_TextPacketSend()

            ' 반환값 체크(결과가 ACK 이면 패킷전송 완료 및 다음 페킷처리 계속 진행가능)
            ' ACK(0) 패킷 전송정상 , No_Paper(1) 종이없음,Ack_Timeout(2) 패킷전송후 ACK응답시간 초과, Response_Timeout(3) 패킷전송후 FLASH 데이터 응답시간 초과
            i = print.PrnDef_PrintAndWaitComplete(50)
            If (i = 1) Then
                MessageBox.Show("No Paper")
                Exit Sub
            ElseIf (i = 2) Then
                MessageBox.Show("Ack Timerout")
                Exit Sub
            ElseIf (i = 3) Then
                MessageBox.Show("Response TimeOut")
            End If
        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same sequence as PrintMisu_STM7700 on PrinterControl, but without the font
    ''' language switch, with a different last font code for the title and with the 42-character
    ''' layout (name width 29, amount 13).
    ''' </summary>
    Private Sub PrintMisu_STM7100()
        Dim dtotal As Double
        Try

            Dim intBash As Long
            Dim loopi As Long
            Dim nResult As Int32

            If OPT_PrtBold = "True" Then
                intBash = 2
            Else : intBash = 0
            End If

            PrinterControl.PrinterOpen()

            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("최종미수현황" & vbNewLine)

            PrinterControl.PrinterLineFeed(1)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + intBash)

            PrinterControl.PrinterPrint("==========================================" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내    역" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)

            PrinterControl.PrinterPrint("==========================================" & vbNewLine)
            PrinterControl.PrinterPrint(" 거래처명                      최종미수금 " & vbNewLine)

            PrinterControl.PrinterPrint("------------------------------------------" & vbNewLine)

            For loopi = 0 To m_RowCount - 2 - 0
                Dim GCName As String = DGMain(loopi, 0).ToString
                dtotal = Val(DGMain(loopi, 5))

                PrinterControl.PrinterPrint(HLeft(GCName, 29, False) & Format(dtotal, "#,##0.###").PadLeft(13) & vbNewLine)

            Next loopi


            ' Feeds exactly OPT_PrtBlank lines; Val turns text that does not start with a number
            ' into 0.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            nResult = PrinterControl.PrinterWaitComplete()

            If (nResult = 999) Then
                PrinterControl.PrinterClose()
            ElseIf (nResult = 1017) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf (nResult = 1018) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If

        Catch ex As Exception
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Drives a Bluebird BIP printer object created for this call: Open(0), then density, line
    ''' spacing and font type, then each line with an attribute value. In Finally it waits for the
    ''' end of printing and closes. The layout is 32 characters wide, with name width 19 and amount
    ''' 13.
    ''' </summary>
    Private Sub PrintMisu_Bip1300()
        Dim dtotal As Double
        '출력
        Dim oPrinter As New Bluebird.BIP.Printer.Printer
        Try

            Dim loopi As Int64

            Dim intBash As Long
            ' Bold adds 1 to the attribute of each line except the title and the blank feed,
            ' including the heading's 8.
            If OPT_PrtBold = "True" Then
                intBash = 1
            Else : intBash = 0
            End If
            ' Leaving from inside Try still runs Finally, so WaitUntilPrintEnd and Close are
            ' called even when Open fails.
            If oPrinter.Open(0) = False Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            oPrinter.SetDensity(4)
            oPrinter.SetLineSpacing(24)
            oPrinter.RegisterFontType(2)


            ' The title uses attribute 58 on its own; the bold setting is not added to it.
            oPrinter.PrintText("최종미수현황" & vbNewLine, 58)
            oPrinter.PrintText(" " & vbNewLine, intBash)
            oPrinter.PrintText("================================" & vbNewLine, intBash)
            oPrinter.PrintText("   내      역   " & vbNewLine, 8 + intBash)
            oPrinter.PrintText("================================" & vbNewLine, intBash)
            oPrinter.PrintText(" 거래처명            최종미수금 " & vbNewLine, intBash)
            oPrinter.PrintText("--------------------------------" & vbNewLine, intBash)

            For loopi = 0 To m_RowCount - 2 - 0
                Dim GCName As String = DGMain(loopi, 0).ToString
                dtotal = Val(DGMain(loopi, 5))

                oPrinter.PrintText(HLeft(GCName, 19, False) & Format(dtotal, "#,##0.###").PadLeft(13) & vbNewLine, intBash)
            Next

            ' The loop from 0 prints OPT_PrtBlank + 1 newlines with attribute 0.
            For loopi = 0 To Val(OPT_PrtBlank)
                oPrinter.PrintText(vbNewLine, 0)
            Next

        Catch ex As Exception

        Finally

            oPrinter.WaitUntilPrintEnd()
            oPrinter.Close()

        End Try
    End Sub
#Region "일 계 표"
    ''' <summary>
    ''' Prints the period summary slip. It uses the same "Printer" option values and branch layout
    ''' as BtnPrt_Click, calling each family's PrintDay_ routine.
    ''' </summary>
    Private Sub BtnDayPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDayPrt.Click
        Dim iPrinterType As Int32 = 0

        ' The summary reads the total row, which exists only after a search; one visible row or
        ' fewer is treated as nothing to print.
        If Me.DGMain.VisibleRowCount <= 1 Then
            MessageBox.Show("출력할 데이터가 없습니다.")
            Exit Sub
        End If

        iPrinterType = Val(GetOptionValue("Printer", 0))

        If iPrinterType = 0 Then
            '''''''''''''''''''''''''''''''''''''''''블루버드 고정(미선택)
            PrintDay_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 1 Then
            ''''''''''''''''''''''''''''''''''''''''''블루버드 고정(스페셜 프린트)
            PrintDay_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 2 Then
            '''''''''''''''''''''''''''''''''''''''''''포스라인
            MessageBox.Show("지원하지 않는 영수증 양식 입니다.")
            Exit Sub
        ElseIf iPrinterType = 3 Then
            PrintDay_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 4 Then
            '''''''''''''''''''''''''''''''''''''''''''스타
            MessageBox.Show("지원하지 않는 영수증 양식 입니다.")
            Exit Sub
        ElseIf iPrinterType = 5 Then
            '''''''''''''''''''''''''''''''''''''''''''위즈원
            MessageBox.Show("지원하지 않는 영수증 양식 입니다.")
            Exit Sub
        ElseIf iPrinterType = 6 Then
            PrintDay_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 7 Then
            PrintDay_Bip1300()
            '''''''''''''''''''''''''''''''''''''''''''세이코 SDT-BK46L
            Exit Sub
        ElseIf iPrinterType = 8 Then
            '''''''''''''''''''''''''''''''''''''''''''디오스
            MessageBox.Show("지원하지 않는 영수증 양식 입니다.")
            Exit Sub
        ElseIf iPrinterType = 9 Then
            PrintDay_Bip1300()
            Exit Sub
        ElseIf iPrinterType = 10 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''LG Cityzen AT-970
            PrintDay_AT970()
        ElseIf iPrinterType = 11 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''LG Cityzen AT-970
            PrintDay_AT970()
        ElseIf iPrinterType = 12 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7100
            PrintDay_STM7100()
        ElseIf iPrinterType = 13 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7100
            PrintDay_STM7100()
        ElseIf iPrinterType = 14 Then
            PrintDay_Bip1300()
        ElseIf iPrinterType = 15 Then
            PrintDay_Bip1300()
            '''''''''''''Diamond
        ElseIf iPrinterType = 16 Then
            PrintDay_MC8800p()
        ElseIf iPrinterType = 17 Then
            PrintDay_MC8800p()
        ElseIf iPrinterType = 18 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintDay_STM7700()
        ElseIf iPrinterType = 19 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintDay_STM7700()
        ElseIf iPrinterType = 20 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintDay_STM7700()
        ElseIf iPrinterType = 21 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintDay_STM7700()
        ElseIf iPrinterType = 22 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintDay_STM7700()
        ElseIf iPrinterType = 23 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''서울 전자 STM-7700
            PrintDay_STM7700()
        End If

    End Sub

    ''' <summary>
    ''' Prints the period, the user name g_sUsernm and four totals taken from the last grid row,
    ''' columns 1 to 4 (sales, purchases, receipts, payments). These are the grouped strings
    ''' Refresh_Sheet wrote, so they print as shown on screen; the final receivable is not printed.
    ''' The period is read from the pickers at print time, while the totals come from the last
    ''' search.
    ''' </summary>
    Private Sub PrintDay_STM7700()
        Try

            Dim intBash As Long
            Dim nResult As Int32

            If OPT_PrtBold = "True" Then
                intBash = 2
            Else : intBash = 0
            End If

            PrinterControl.PrinterOpen()

            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            PrinterControl.PrinterSetFontLang(2013)

            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)

            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("일 계 표" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)

            PrinterControl.PrinterLineFeed(1)
            PrinterControl.PrinterPrint("================================" & vbNewLine)

            PrinterControl.PrinterPrint(
                "기  간 : " & DTdate1.Text & " ~ " & DTdate2.Text & vbNewLine)
            PrinterControl.PrinterPrint("처리자 : " & g_sUsernm & vbNewLine)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + intBash)
            PrinterControl.PrinterPrint("================================" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내      역" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbNewLine)

            ' m_RowCount - 1 is the total row; PadLeft(20) right-aligns each total in 20
            ' characters after its label.
            PrinterControl.PrinterPrint(
                " 총매출액 :" & DGMain((m_RowCount - 1), 1).ToString.PadLeft(20) & vbNewLine)
            PrinterControl.PrinterPrint(
                " 총매입액 :" & DGMain((m_RowCount - 1), 2).ToString.PadLeft(20) & vbNewLine)
            PrinterControl.PrinterPrint(
                " 총입금액 :" & DGMain((m_RowCount - 1), 3).ToString.PadLeft(20) & vbNewLine)
            PrinterControl.PrinterPrint(
                " 총출금액 :" & DGMain((m_RowCount - 1), 4).ToString.PadLeft(20) & vbNewLine)
            PrinterControl.PrinterPrint("--------------------------------" & vbNewLine)

            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            nResult = PrinterControl.PrinterWaitComplete()
            ' Once printing has finished, the font language returns to the same value as in
            ' PrintMisu_STM7700.
            PrinterControl.PrinterSetFontLang(2012)

            If (nResult = 999) Then
                PrinterControl.PrinterClose()
            ElseIf (nResult = 1017) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf (nResult = 1018) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If

        Catch ex As Exception

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Prints the same summary content through the dllPrinter spool, one save-and-print pair per
    ''' line, with totals right-aligned in 30 characters for the 42-character layout.
    ''' </summary>
    Private Sub PrintDay_MC8800p()
        Dim bBold As Boolean

        Try


            If OPT_PrtBold = "True" Then
                bBold = True
            Else
                bBold = False
            End If


            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("일 계 표" & vbNewLine, 3),
                                          3,
                                          bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer(String.Format(vbNewLine, 0),
                                          0,
                                          bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbNewLine, 0),
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)


            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(
                "기  간 : " & DTdate1.Text & " ~ " & DTdate2.Text & vbNewLine, 0, bBold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer("처리자 : " & g_sUsernm & vbNewLine,
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbNewLine, 0),
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)


            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("내   역" & vbNewLine, 2), 2,
                                          bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbNewLine, 0),
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(
                " 총매출액 :" & DGMain((m_RowCount - 1), 1).ToString.PadLeft(30) & vbNewLine,
                0, bBold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(
                " 총매입액 :" & DGMain((m_RowCount - 1), 2).ToString.PadLeft(30) & vbNewLine,
                0, bBold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(
                " 총입금액 :" & DGMain((m_RowCount - 1), 3).ToString.PadLeft(30) & vbNewLine,
                0, bBold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(
                " 총출금액 :" & DGMain((m_RowCount - 1), 4).ToString.PadLeft(30) & vbNewLine,
                0, bBold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbNewLine, 0),
                                          0, bBold)
            dllPrinter.Print_Spool_Printer(True)

            ' OPT_PrtBlank is converted implicitly as the loop limit; starting from 0, the loop
            ' prints one more empty line than the setting.
            For i As Int32 = 0 To OPT_PrtBlank
                dllPrinter.Save_Spool_Printer(String.Format(vbNewLine, 0), 0, bBold)
                dllPrinter.Print_Spool_Printer(True)
            Next


        Catch ex As Exception

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole summary as one packet, trailing blank lines included, and sends it once. It
    ''' uses the same three option sets as PrintMisu_AT970.
    ''' </summary>
    Private Sub PrintDay_AT970()

        Dim i As Int32
        Try


            Dim tempItemType As PrinterDLL_Net.Printer.TextOptions


            Dim tempFontNoraml As PrinterDLL_Net.Printer.TextOptions
            Dim tempFontBIG As PrinterDLL_Net.Printer.TextOptions


            tempFontNoraml = New PrinterDLL_Net.Printer.TextOptions
            tempFontNoraml.bFont_A_B = 0
            tempFontNoraml.bEmphasized = 0
            tempFontNoraml.bDouble_Height = 0
            tempFontNoraml.bDouble_Width = 0
            tempFontNoraml.bUnderline = 0
            tempFontNoraml.nJustification = 0 ' 0 : Left, 1 : Center, 2 : Right
            tempFontNoraml.nLineFeed_mm = 0

            tempFontBIG = New PrinterDLL_Net.Printer.TextOptions
            tempFontBIG.bFont_A_B = 0
            tempFontBIG.bEmphasized = 0
            tempFontBIG.bDouble_Height = 1
            tempFontBIG.bDouble_Width = 1
            tempFontBIG.bUnderline = 0
            tempFontBIG.nJustification = 0 ' 0 : Left, 1 : Center, 2 : Right
            tempFontBIG.nLineFeed_mm = 0

            tempItemType = New PrinterDLL_Net.Printer.TextOptions
            tempItemType.bFont_A_B = 0
            tempItemType.bEmphasized = 1
            tempItemType.bDouble_Height = 0
            tempItemType.bDouble_Width = 1
            tempItemType.bUnderline = 0
            tempItemType.nJustification = 0 ' 0 : Left, 1 : Center, 2 : Right
            tempItemType.nLineFeed_mm = 0

            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            print.PrnDef_TextPacketSetOptions(tempFontBIG)
            print.PrnDef_TextPacketAddString( _
                "일 계 표" & vbCrLf)

            print.PrnDef_TextPacketSetOptions(tempFontNoraml)
            print.PrnDef_TextPacketAddString(" " & vbCrLf)

            print.PrnDef_TextPacketAddString( _
                "================================" & vbCrLf)
            print.PrnDef_TextPacketAddString( _
                    "기  간 : " & DTdate1.Text & " ~ " & DTdate2.Text & vbCrLf)
            print.PrnDef_TextPacketAddString("처리자 : " & g_sUsernm & vbCrLf)
            print.PrnDef_TextPacketAddString( _
                "================================" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(tempItemType)
            print.PrnDef_TextPacketAddString( _
                "    내    역" & vbCrLf)

            print.PrnDef_TextPacketSetOptions(tempFontNoraml)
            print.PrnDef_TextPacketAddString( _
                "================================" & vbCrLf)

            print.PrnDef_TextPacketAddString( _
                    " 총매출액 :" & DGMain((m_RowCount - 1), 1).ToString.PadLeft(20) & vbCrLf)
            print.PrnDef_TextPacketAddString( _
                " 총매입액 :" & DGMain((m_RowCount - 1), 2).ToString.PadLeft(20) & vbCrLf)
            print.PrnDef_TextPacketAddString(
                " 총입금액 :" & DGMain((m_RowCount - 1), 3).ToString.PadLeft(20) & vbCrLf)
            print.PrnDef_TextPacketAddString(
                " 총출금액 :" & DGMain((m_RowCount - 1), 4).ToString.PadLeft(20) & vbCrLf)
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)

            For i = 0 To Val(OPT_PrtBlank)
                print.PrnDef_TextPacketAddString( _
                vbCrLf)
            Next

            print.PrnDef_TextPacketSend()

            ' Only the single send is checked; codes 1 to 3 show the matching message.
            i = print.PrnDef_PrintAndWaitComplete(50)
            If (i = 1) Then
                MessageBox.Show("No Paper")
                Exit Sub
            ElseIf (i = 2) Then
                MessageBox.Show("Ack Timerout")
                Exit Sub
            ElseIf (i = 3) Then
                MessageBox.Show("Response TimeOut")
            End If
        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Prints the summary on PrinterControl without the font language switch, 42 characters wide,
    ''' with totals padded to 30.
    ''' </summary>
    Private Sub PrintDay_STM7100()
        Try

            Dim intBash As Long
            Dim nResult As Int32

            If OPT_PrtBold = "True" Then
                intBash = 2
            Else : intBash = 0
            End If

            PrinterControl.PrinterOpen()

            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("일 계 표" & vbNewLine)

            PrinterControl.PrinterLineFeed(1)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + intBash)

            PrinterControl.PrinterPrint("==========================================" & vbNewLine)

            PrinterControl.PrinterPrint( _
                    "기  간 : " & DTdate1.Text & " ~ " & DTdate2.Text & vbNewLine)
            PrinterControl.PrinterPrint("처리자 : " & g_sUsernm & vbNewLine)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + intBash)

            PrinterControl.PrinterPrint("==========================================" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내   역" & vbNewLine)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & vbNewLine)
            PrinterControl.PrinterPrint(
                " 총매출액 :" & DGMain((m_RowCount - 1), 1).ToString.PadLeft(30) & vbNewLine)
            PrinterControl.PrinterPrint(
                " 총매입액 :" & DGMain((m_RowCount - 1), 2).ToString.PadLeft(30) & vbNewLine)
            PrinterControl.PrinterPrint(
                " 총입금액 :" & DGMain((m_RowCount - 1), 3).ToString.PadLeft(30) & vbNewLine)
            PrinterControl.PrinterPrint(
                " 총출금액 :" & DGMain((m_RowCount - 1), 4).ToString.PadLeft(30) & vbNewLine)
            PrinterControl.PrinterPrint("------------------------------------------" & vbNewLine)

            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            nResult = PrinterControl.PrinterWaitComplete()

            If (nResult = 999) Then
                PrinterControl.PrinterClose()
            ElseIf (nResult = 1017) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf (nResult = 1018) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If

        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub PrintDay_Bip1300_old()

    End Sub

    ''' <summary>
    ''' Prints the summary on a BIP printer object with the same open, setup and Finally close
    ''' sequence as PrintMisu_Bip1300. The heading uses intBash + 8 and totals are padded to 20.
    ''' </summary>
    Private Sub PrintDay_Bip1300()
        '출력
        Dim oPrinter As New Bluebird.BIP.Printer.Printer
        Try


            Dim intBash As Long
            Dim loopi As Int32

            If OPT_PrtBold = "True" Then
                intBash = 1
            Else : intBash = 0
            End If
            If oPrinter.Open(0) = False Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            oPrinter.SetDensity(4)
            oPrinter.SetLineSpacing(24)
            oPrinter.RegisterFontType(2)

            oPrinter.PrintText("일 계 표" & vbNewLine, 58)
            oPrinter.PrintText(" " & vbNewLine, intBash)
            oPrinter.PrintText("================================" & vbNewLine, intBash)
            oPrinter.PrintText(
                "기  간 : " & DTdate1.Text & " ~ " & DTdate2.Text & vbNewLine, intBash)
            oPrinter.PrintText("처리자 : " & g_sUsernm & vbNewLine, intBash)
            oPrinter.PrintText("================================" & vbNewLine, intBash)
            oPrinter.PrintText("   내      역   " & vbNewLine, intBash + 8)
            oPrinter.PrintText("================================" & vbNewLine, intBash)
            oPrinter.PrintText(" 총매출액 :" &
                DGMain((m_RowCount - 1), 1).ToString.PadLeft(20) & vbNewLine,
                               intBash)
            oPrinter.PrintText(" 총매입액 :" &
                DGMain((m_RowCount - 1), 2).ToString.PadLeft(20) & vbNewLine,
                               intBash)
            oPrinter.PrintText(" 총입금액 :" &
                DGMain((m_RowCount - 1), 3).ToString.PadLeft(20) & vbNewLine,
                               intBash)
            oPrinter.PrintText(" 총출금액 :" &
                DGMain((m_RowCount - 1), 4).ToString.PadLeft(20) & vbNewLine,
                               intBash)
            oPrinter.PrintText("--------------------------------" & vbNewLine, intBash)


            For loopi = 0 To Val(OPT_PrtBlank)
                oPrinter.PrintText(vbNewLine, 0)
            Next

        Catch ex As Exception
        Finally
            oPrinter.WaitUntilPrintEnd()
            oPrinter.Close()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Selecting any cell highlights its whole row, using the row number of the new current cell.
    ''' </summary>
    Private Sub DGMain_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles DGMain.CurrentCellChanged
        Dim tmp As Int32
        tmp = DGMain.CurrentCell.RowNumber
        DGMain.Select(tmp)
    End Sub


    ''' <summary>
    ''' Opens the customer picker with the current filter mapped to its mode: index 0 to 0, 1 to 3,
    ''' 2 to 2 and 3 to 4. The name box is cleared first, so frm.txtCName always receives an empty
    ''' string. On OK with a non-empty selectedCCode, the chosen name fills the box and a search
    ''' runs; an empty code shows a message and leaves the grid unchanged.
    ''' </summary>
    Private Sub BtnChoSel01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BtnChoSel01.Click
        txtCName.Text = ""
        Me.txtCName.Focus()
        Dim m_sTranBuySale As Int32
        Select Case Me.CmbSB.SelectedIndex
            Case 0
                m_sTranBuySale = 0
            Case 1
                m_sTranBuySale = 3
            Case 2
                m_sTranBuySale = 2
            Case 3
                m_sTranBuySale = 4
        End Select

        ' FrmInitCustomer receives the filter text and mode through its fields before ShowDialog.
        Dim frm As New FrmInitCustomer
        frm.txtCName = txtCName.Text
        frm.m_sTranBuySale = m_sTranBuySale
        If frm.ShowDialog = DialogResult.OK Then
            If Not frm.selectedCCode = "" Then
                txtCName.Text = frm.selectedCName
                ' The search filters by name with LIKE, so customers whose names contain the
                ' chosen name are listed as well.
                Refresh_Sheet()
            Else
                MessageBox.Show("검색된 상품이 없습니다", g_sProjectName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the option panel at the global offsets and hides the option button until the panel
    ''' closes. The checkbox is reloaded from the stored option, which drops any unsaved change.
    ''' </summary>
    Private Sub BtnOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOption.Click
        Try

            pnlOpt.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
            pnlOpt.Visible = True
            BtnOption.Visible = False


            Me.chkZeroView.Checked = GetOptionValue("미수금현황_잔액0포함", True)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnClose4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose4.Click
        '닫기

        Me.BtnOption.Visible = True
        ' The panel closes without saving; a changed checkbox still applies to searches until the
        ' panel opens again and reloads it.
        pnlOpt.Visible = False

    End Sub

    Private Sub BtnSave4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave4.Click

        ' Stores the checkbox under the same key that Load and BtnOption_Click read. No search
        ' runs here, so the grid shows the new setting only after the next search.
        SetOptionValue("미수금현황_잔액0포함", Me.chkZeroView.Checked)

        Me.BtnOption.Visible = True
        pnlOpt.Visible = False

    End Sub
End Class
