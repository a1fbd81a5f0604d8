' Main menu form of a handheld app that opens the other screens, drives one of two printer models,
' takes card swipes and saves settings on exit. On load it picks the device from CmbPda_Opt: 2
' opens an AT970 through PrinterDLL_Net with this form as the callback, and 3 opens an MC-8800p
' through the M3Pos objects. While FrmCreditCard is showing, swipes from the printer library
' arrive in GetMSRData and are copied into that dialog. Closing the form releases the printer,
' writes the options table to Options.txt through Refresh_Options and Load_Options, and ends the
' application. Picture-box tiles track open forms in m_FormList so each screen opens once, while
' menu items open a new instance each time.
Imports TORLAREX.modMain
Imports TORLAREX.modDBFunc
Imports M3PosDllNet

Public Class FrmMain2
    Implements PrinterDLL_Net.IATPrint

    '프런트하고 통신하는 구간'
    Public Sub GetMSRData(ByVal MSR1 As String, ByVal MSR2 As String, ByVal MSR3 As String, ByVal MSRJIS4 As String) Implements PrinterDLL_Net.IATPrint.GetMSRData
        Dim SzStr As String
        Dim SzSeparate() As String

        '신용카드 리딩용
        If FrmCreditCard.Visible = False Then     '결제화면이 나타나 있지 않으면
        Else
            ' Only track 2 is used; the other track parameters are ignored.
            SzStr = MSR2

            ' The beep comes before validation, so the user hears every swipe made while the
            ' dialog is open, good or bad.
            Beep()

            ' A blank read, one shorter than 16 characters after trimming, or one with no "=" is
            ' rejected, and the user is asked to swipe again.
            If Trim(SzStr) = "" Or Len(Trim(SzStr)) < 16 Or InStr(SzStr, "=") = 0 Then
                MessageBox.Show("신용카드가 정상적으로 읽히지 않았습니다. 다시한번 읽혀주세요")
            Else
                ' The check above ensures at least one "=", so SzSeparate(1) always exists. Any
                ' later pieces are ignored. For example, "1234567890123456=2512101" gives the card
                ' number "1234567890123456", g_sTermAll "2512101" and g_sTerm "2512".
                SzSeparate = Split(SzStr, "=")
                FrmCreditCard.g_sCardNum2 = SzSeparate(0).ToString
                FrmCreditCard.g_sCardNum = SzSeparate(0).ToString
                FrmCreditCard.g_sTermAll = SzSeparate(1).ToString
                FrmCreditCard.g_sTerm = Strings.Left(FrmCreditCard.g_sTermAll, 4)
                ' Both card-number fields get the same value before the dialog shows it.
                FrmCreditCard.SetText(FrmCreditCard.g_sCardNum)
            End If
        End If
    End Sub

    Private Sub FrmMain2_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The printer is released first, then options are saved, then the app exits. The catch
        ' also calls Application.Exit, so the program ends even if shutdown fails partway.
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Any CmbPda_Opt value other than 2 or 3 releases no device.
            Select Case CmbPda_Opt
                Case 2 'AT970
                    If print.Printer_Close = False Then
                        MessageBox.Show("AT970 Print Close Error!!!")
                    End If
                Case 3 'MC-8800p
                    dllPrinter.Close_Printer()
                    dllMsr.Close_Msr()
            End Select


            ' Options_back handles its own errors and does not rethrow, so a failed backup still
            ' reaches Application.Exit.
            Options_back()
            Cursor.Current = Cursors.Default
            Application.Exit()

        Catch ex As Exception
            Application.Exit()
        End Try
    End Sub

    '메인화면'
    Private Sub FrmMain2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Steps run in order, and the first exception skips the rest. The form then stays open
        ' with only the earlier steps done.
        Try
            PnlMain.Location = New Point(g_iOSX, g_iOSY)
            FormInit(Me)

            MenuItem8.Enabled = True ''신용카드
            ' The scanner menu is enabled only when the PC option holds exactly "8907". The
            ' default "0" leaves it disabled.
            If GetOptionValue_PC("PDA핸드스캐너", "0") = "8907" Then
                MenuItem9.Enabled = True
            Else
                MenuItem9.Enabled = False
            End If

            labVer3.Text = g_sVersion
            labVer4.Text = g_sVersion
            TxtUser.Text = g_sUsernm
            TxtConTime.Text = g_sOname
            TxtTime.Text = Now
            Option_Check()

            '전역변수로 프린터 class 등록하기
            Select Case CmbPda_Opt
                Case 2 'AT970
                    ' Passing Me registers this form as the IATPrint callback, which is how
                    ' GetMSRData receives card reads.
                    print = New PrinterDLL_Net.Printer(Me)
                    ' The printer is powered on, if it is off, before it is opened.
                    If print.PrnDef_PowerGet() = False Then
                        print.PrnDef_PowerSet(True)
                    End If
                    ' A failed open only shows a message, and print stays assigned. MenuItem15's
                    ' Nothing check therefore does not catch this case.
                    If print.PrnDef_OpenEx() = True Then
                    Else
                        MessageBox.Show("Open Fail")
                    End If
                    print.ActivatedForm = Me

                Case 3 'MC-8800p
                    ' MsgWin must exist before SetMC8800pPrtOpen runs, because that method reads
                    ' MsgWin.Hwnd.
                    dllPrinter = New M3PosPrinterNet
                    dllMsr = New M3PosMsrNet

                    MsgWin = New MsgWindow
                    SetMC8800pPrtOpen()
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Set only in Load when CmbPda_Opt is 3; otherwise it stays Nothing.
    ''' </summary>
    Dim MsgWin As MsgWindow
    Private Sub SetMC8800pPrtOpen()
        Dim hwnd As IntPtr
        Dim msg As IntPtr

        ' Init_Printer below receives this form's handle.
        hwnd = Me.Handle ''messge 를 전달할 윈도우 핸들
        msg = MsgWin.Hwnd   ''등록할 메시지의 핸들

        Try
            Dim com As String
            com = "COM7:"
            Dim btemp As String
            ' Option values "0" to "9" map to COM1: to COM10:, and "10" maps to BSP2:. For
            ' example, "4" gives "COM5:". The default "1" gives COM2:, and any unmatched value
            ' keeps COM7:.
            btemp = GetOptionValue("SetPort", "1").ToString

            Select Case btemp
                Case "0"
                    com = "COM1:"
                Case "1"
                    com = "COM2:"
                Case "2"
                    com = "COM3:"
                Case "3"
                    com = "COM4:"
                Case "4"
                    com = "COM5:"
                Case "5"
                    com = "COM6:"
                Case "6"
                    com = "COM7:"
                Case "7"
                    com = "COM8:"
                Case "8"
                    com = "COM9:"
                Case "9"
                    com = "COM10:"
                Case "10"
                    com = "BSP2:"
            End Select

            Dim btemp2 As String
            ' Option values "0" to "4" pick 9600 to 115200, so the default "0" gives 9600. An
            ' unmatched value keeps 57600.
            Dim baud As UInt32 = 57600
            btemp2 = GetOptionValue("BaudRate", "0").ToString
            Select Case btemp2
                Case "0"
                    baud = 9600
                Case "1"
                    baud = 19200
                Case "2"
                    baud = 38400
                Case "3"
                    baud = 57600
                Case "4"
                    baud = 115200
            End Select

            ' A failed init shows the library's error text and throws nothing, so loading
            ' continues without a working printer.
            If dllPrinter.Init_Printer(hwnd, com, baud) = False Then
                MsgBox(dllPrinter.Get_POSError_Printer)
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Called from MsgWindow.WndProc with the M3POS event code and parameter. It returns 1 whatever
    ''' the input, and the caller discards the result.
    ''' </summary>
    Public Function OnPrinterMessage(ByVal wParam As Integer, ByVal lParam As Integer) As Long
        Select Case wParam
            Case 1024
                If lParam <> 1 Then
                End If
            Case Else
        End Select

        OnPrinterMessage = 1
    End Function

    Private Sub MenuItem_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Close.Click
        Dim ans As MsgBoxResult
        ' The second button (No) is the default, so a stray Enter does not quit. Me.Close leads to
        ' FrmMain2_Closed, which does the real shutdown.
        ans = MessageBox.Show("프로그램을 종료 하시겠습니까?", "프로그램종료", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If ans = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    '종료시에 환경설정 값을 텍스트로 저장
    Private Sub Options_back()
        Dim asRow As DataTable
        Dim wStream As System.IO.StreamWriter = Nothing
        Dim backfile As String
        Dim i As Integer, j As Integer
        Dim strData As String

        Try
            'filename Options.txt 파일을 삭제한다'
            System.IO.File.Delete(APP_Path & "\Options\Options.txt")
            ' The table is reloaded from the database just before writing, so the file matches the
            ' current rows. If the reload fails, the catch below runs.
            Refresh_Options()
            backfile = APP_Path & "\Options\Options.txt"
            strData = ""
            ' False means overwrite. The old file was already deleted above in any case.
            wStream = New System.IO.StreamWriter(backfile, False)

            ' This relies on DGOptions' DataSource being the "options" DataTable filled during
            ' Refresh_Options.
            asRow = CType(DGOptions.DataSource, DataTable)
            With asRow
                For i = 0 To .Rows.Count - 1
                    For j = 0 To .Columns.Count - 1
                        ' Each row becomes its fields joined by "|" with a trailing "|". For
                        ' example, code "A1" and detail "5" give "A1|5|".
                        strData = strData & .Rows(i)(j).ToString & "|"
                    Next
                    wStream.WriteLine(strData)
                    strData = ""
                Next
            End With
            wStream.Close()

        Catch ex As Exception
            If wStream IsNot Nothing Then wStream.Close()
            ' On any failure the partial file is deleted, so no Options.txt is left instead of a
            ' truncated one.
            System.IO.File.Delete(APP_Path & "\Options\Options.txt")
            MessageBox.Show("환경설정 백업 오류")
        End Try
    End Sub

    Private Sub Refresh_Options()
        Try
            ' Resetting first means g_RowCount stays 0 if Load_Options throws.
            g_RowCount = 0
            g_RowCount = Load_Options(DGOptions)
        Catch ex As Exception
            ' The message is shown here and the error is rethrown, so Options_back then adds its
            ' own backup-error message.
            MessageBox.Show(ex.Message)
            Throw
        End Try
    End Sub

    Private Function Load_Options(ByRef DG1 As DataGrid) As Integer
        Dim dr As SqlServerCe.SqlCeDataReader = Nothing
        Dim dt As DataTable
        Dim iRowCount As Integer
        Dim sql As String

        ' The table name must match the "options" MappingName in CreateStyleOptions, or the column
        ' styles are not applied.
        dt = New DataTable("options")

        Try
            sql = ""
            sql = sql & "SELECT code, detail "
            sql = sql & " FROM options "

            Call GetSqlReader(sql, dr)

            ' A null reader returns 0 rows. An error inside the inner block is passed on to the
            ' caller.
            If Not dr Is Nothing Then
                Try
                    dt.Columns.Add(New DataColumn("code", GetType(String)))
                    dt.Columns.Add(New DataColumn("detail", GetType(String)))

                    ' The row count is read after MakeDbGrid, so it reflects whatever that call
                    ' loaded into dt.
                    Call MakeDbGrid(DG1, dt, dr, "")

                    CreateStyleOptions(DG1)
                    iRowCount = dt.Rows.Count

                Catch ex As Exception
                    Throw
                End Try
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                iRowCount = 0
            End If

        Catch ex As Exception
            iRowCount = 0
            Throw
        Finally
            ' The reader is closed on every path, including the rethrows above.
            If dr IsNot Nothing Then dr.Close()
        End Try
        Load_Options = iRowCount
    End Function

    Private Sub CreateStyleOptions(ByRef DG1 As DataGrid)
        ' A DataGrid applies a table style only to the table whose name equals MappingName, here
        ' "options".
        Dim MyTableStyle As New DataGridTableStyle
        MyTableStyle.MappingName = "options"

        '''''Code Column 
        Dim TextCol As New DataGridTextBoxColumn
        TextCol.HeaderText = "code"
        TextCol.MappingName = "code"
        TextCol.Width = 100
        TextCol.NullText = ""

        '''''''Detail Column 
        Dim DetailCol As New DataGridTextBoxColumn
        DetailCol.HeaderText = "detail"
        DetailCol.MappingName = "detail"
        DetailCol.Width = 100
        DetailCol.NullText = ""

        MyTableStyle.GridColumnStyles.Add(TextCol)
        MyTableStyle.GridColumnStyles.Add(DetailCol)

        ' Clearing first keeps repeated reloads from stacking a second style for the same table.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(MyTableStyle)
    End Sub

    '메뉴버튼'
    Private Sub MenuItem_Basic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Basic.Click
        ' Menu items open untracked instances, so repeated clicks open duplicate screens, unlike
        ' the picture-box tiles.
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmBasic
        fComp.Show()
    End Sub

    Private Sub MenuItem_Entry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Entry.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmEntry
        fComp.Show()
    End Sub

    Private Sub MenuItem_Detail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Detail.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmDetail
        fComp.Show()
    End Sub

    Private Sub MenuItem_Silsa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Silsa.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmSilsa
        fComp.Show()
    End Sub

    Private Sub MenuItem_Move_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Move.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmMove
        fComp.Show()
    End Sub

    Private Sub MenuItem_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Print.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmDetailPrint
        fComp.Show()
    End Sub

    Private Sub MenuItem_Backup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Backup.Click
        Try
            ' Any exception from SaveDate shows only the generic failure message, and its details
            ' are dropped.
            SaveDate()
            MessageBox.Show("백업 완료 하였습니다.")
        Catch ex As Exception
            MessageBox.Show("백업하는데 오류가 발생하였습니다.")
        End Try
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmSendData
        fComp.Show()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fOptions As New FrmOptions
        fOptions.Show()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Toggles the on-screen keyboard.
        If InputPanel1.Enabled Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmComp
        fComp.Show()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmProduct
        fComp.Show()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click

        ' Three settings are checked in order, and the first missing one stops with its own
        ' message. Val turns a non-numeric value into 0, which counts as not set.
        If Val(GetOptionValue("CardKind", "0")) = 0 Then
            MessageBox.Show("환경설정에서 결제구분을 먼저 선택하세요")
            Exit Sub
        End If

        If Val(GetOptionValue("EquitMent", "0")) = 0 Then
            MessageBox.Show("환경설정에서 장치를 먼저 선택하세요.")
            Exit Sub
        End If

        If GetOptionValue("DanNO", "") = "" Then
            MessageBox.Show("환경설정에서 단말기 번호를 먼저 등록하세요.")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' If InternetConn returns False, the handler stops here and shows no message of its own.
        If Not InternetConn(True, False) Then Exit Sub

        ' The dialog is modal and uses the default instance. While it is visible, GetMSRData
        ' writes card reads into it.
        FrmCreditCard.ShowDialog()
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmInvnReal
        fComp.Show()
    End Sub

    ''''''''안내판''''''''
    Private m_FormList As New List(Of Form)

    ''' <summary>
    ''' The new form is built before the duplicate check and is dropped unshown if one is already
    ''' open. FindOpenedForm matches by Name, so this relies on each screen class having a distinct
    ''' Name.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm = New FrmBasic
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Return
        End If
        m_FormList.Add(newForm)
        ' The Closing handler takes the form out of m_FormList, so the tile can open a fresh one
        ' afterwards.
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub


    Private Sub PictureBox2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        ' ImageList1 holds a normal and a pressed image for each tile: PictureBox2 uses 0/1,
        ' PictureBox1 2/3, PictureBox3 4/5, PictureBox4 6/7, PictureBox5 8/9 and PictureBox6
        ' 10/11.
        PictureBox2.Image = ImageList1.Images(1)
    End Sub

    Private Sub PictureBox2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseUp
        PictureBox2.Image = ImageList1.Images(0)
    End Sub


    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm = New FrmEntry
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Return
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub


    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        PictureBox1.Image = ImageList1.Images(3)
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        PictureBox1.Image = ImageList1.Images(2)
    End Sub


    Private Sub PictureBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm = New FrmDetail
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Return
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub PictureBox3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseDown
        PictureBox3.Image = ImageList1.Images(5)
    End Sub


    Private Sub PictureBox3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseUp
        PictureBox3.Image = ImageList1.Images(4)
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm = New FrmMove
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Return
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub PictureBox4_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseDown
        PictureBox4.Image = ImageList1.Images(7)
    End Sub

    Private Sub PictureBox4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseUp
        PictureBox4.Image = ImageList1.Images(6)
    End Sub


    Private Sub PictureBox5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm = New FrmSilsa
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Return
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub PictureBox5_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox5.MouseDown
        PictureBox5.Image = ImageList1.Images(9)
    End Sub

    Private Sub PictureBox5_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox5.MouseUp
        PictureBox5.Image = ImageList1.Images(8)
    End Sub


    Private Sub PictureBox6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        Cursor.Current = Cursors.WaitCursor
        ' FrmOptions can also be opened through MenuItem2, which bypasses this tracking, so two
        ' options screens can be open at once.
        Dim newForm = New FrmOptions
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Return
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub PictureBox6_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseDown
        PictureBox6.Image = ImageList1.Images(11)
    End Sub

    Private Sub PictureBox6_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseUp
        PictureBox6.Image = ImageList1.Images(10)
    End Sub
    ''''''''''''''''''''''바코드 스캐너
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Cursor.Current = Cursors.WaitCursor
        ' Reachable only when Load enabled MenuItem9 from the scanner option.
        Dim fComp As New FrmBcode
        fComp.Show()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmMisu
        fComp.Show()
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmCardReadingTest
        fComp.Show()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click

        Dim text_gothic_double As PrinterDLL_Net.Printer.TextOptions
        text_gothic_double.bFont_A_B = 0
        text_gothic_double.bEmphasized = 0
        text_gothic_double.bDouble_Height = 0
        text_gothic_double.bDouble_Width = 0
        text_gothic_double.bUnderline = 0
        text_gothic_double.nJustification = 0
        text_gothic_double.nLineFeed_mm = 0

        Dim text_gothic_double2 As PrinterDLL_Net.Printer.TextOptions
        text_gothic_double2.bFont_A_B = 0
        text_gothic_double2.bEmphasized = 0
        text_gothic_double2.bDouble_Height = 1
        text_gothic_double2.bDouble_Width = 1
        text_gothic_double2.bUnderline = 0
        text_gothic_double2.nJustification = 0
        text_gothic_double2.nLineFeed_mm = 0

        Dim text_gothic_double_bold As PrinterDLL_Net.Printer.TextOptions
        text_gothic_double_bold.bFont_A_B = 0
        text_gothic_double_bold.bEmphasized = 1
        text_gothic_double_bold.bDouble_Height = 0
        text_gothic_double_bold.bDouble_Width = 1
        text_gothic_double_bold.bUnderline = 0
        text_gothic_double_bold.nJustification = 0
        text_gothic_double_bold.nLineFeed_mm = 0

        ' Exits when no AT970 object was created, that is, when CmbPda_Opt was not 2 at load.
        If print Is Nothing Then Exit Sub
        ' The speed and strobe globals are applied before the text is sent.
        print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

        ' The plain style (every flag 0) is applied to the whole packet.
        print.PrnDef_TextPacketSetOptions(text_gothic_double)

        print.PrnDef_TextPacketAddString("meldebex AT970 TEST Prt" & vbNewLine)
        print.PrnDef_TextPacketAddString("meldebex AT970 TEST Prt" & vbNewLine)
        print.PrnDef_TextPacketAddString("meldebex AT970 TEST Prt" & vbNewLine)
        print.PrnDef_TextPacketAddString(vbNewLine)
        print.PrnDef_TextPacketAddString(vbNewLine)
        print.PrnDef_TextPacketAddString(vbNewLine)
        print.PrnDef_TextPacketAddString(vbNewLine)
        print.PrnDef_TextPacketAddString(vbNewLine)
        print.PrnDef_TextPacketAddString(vbNewLine)

        'Text 출력한다'
        print.PrnDef_TextPacketSend()

        '프린터가 Text 출력을 완료할 때까지 대기하고, 만약 종이가 부족하거나 ACK Timer 가 만료되거나
        'Respone Timer 가 만료될 경우 바로 종료한다.

        Dim var As Integer
        ' Results 1, 2 and 3 each show a message; for example, 2 shows "Ack Timerout". Any other
        ' result, including success, shows nothing.
        var = print.PrnDef_PrintAndWaitComplete(50)
        If var = 1 Then
            MessageBox.Show("No Paper")
        ElseIf var = 2 Then
            MessageBox.Show("Ack Timerout")
        ElseIf var = 3 Then
            MessageBox.Show("Response TimeOut")
        End If
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Try
            Dim j As Integer
            ' Lines are queued in the spool and printed together by Print_Spool_Printer at the
            ' end. The trailing blank lines feed paper past the tear-off point.
            CheckStatus()
            'no space
            dllPrinter.SetRightSpace_Printer(0)

            dllPrinter.Save_Spool_Printer(String.Format("12345678912345678912345678912345" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("가나다라마바사아자차가나다라마바사아자차" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("meldebex 테스트" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("meldebex 테스트" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("" & vbNewLine, j), 0, False)
            dllPrinter.Save_Spool_Printer(String.Format("" & vbNewLine, j), 0, False)
            dllPrinter.Print_Spool_Printer(True)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fComp As New FrmMisu2
        fComp.Show()
    End Sub

    Private Function FindOpenedForm(ByVal targetForm As System.Windows.Forms.Form) As Boolean
        ' Scans the list in order and activates the first form with the same Name.
        For Each frm In m_FormList
            If targetForm.Name = frm.Name Then
                Dim openedForm As Form = DirectCast(frm, Form)
                openedForm.Activate()
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub OccurEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' The handler is detached before the form leaves the list, so the list keeps no closed
        ' form and the form keeps no link back to this one.
        Dim frm As Form = DirectCast(sender, Form)
        RemoveHandler frm.Closing, AddressOf OccurEvent
        m_FormList.Remove(frm)
    End Sub

    ''' <summary>
    ''' A hidden message window that passes message 1114 to msgform's OnPrinterMessage.
    ''' </summary>
    Public Class MsgWindow
        Inherits Microsoft.WindowsCE.Forms.MessageWindow

        Private msgform As FrmMain2

        ''' <summary>
        ''' Must be called before message 1114 arrives, because WndProc calls through msgform.
        ''' </summary>
        Public Sub ad(ByVal msgform As FrmMain2)
            Me.msgform = msgform
        End Sub

        Protected Overrides Sub WndProc(ByRef msg As Microsoft.WindowsCE.Forms.Message)
            '메시지에 따라서 적절한 함수를 호출한다.
            Select Case msg.Msg
                Case 1114  'M3POS Message Number : 1114( 0x45A )
                    '인수 1 : M3POS Event Code
                    '인수 2 : M3POS Event Parameter Value
                    msgform.OnPrinterMessage(msg.WParam, msg.LParam)

            End Select
            ' Every message, including 1114, still reaches the base WndProc.
            MyBase.WndProc(msg)
        End Sub
    End Class

End Class
