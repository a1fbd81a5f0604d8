Imports System.Data
Imports System.IO
Imports System.Collections
Imports System.Data.SqlServerCe
Imports System.Runtime.InteropServices
Imports System.Net
Imports Microsoft.WindowsCE.Forms
Public Class FrmLogin

    ''' <summary>
    ''' Reports the error code left by the most recent CoreDll call; FrmLogin_Load reads it right
    ''' after CreateMutex to tell whether the named mutex already existed.
    ''' </summary>
    <DllImport("CoreDll.Dll", EntryPoint:="GetLastError")> Private Shared Function GetLastError() As Int32 : End Function
    ''' <summary>
    ''' Returns a nonzero handle on success. When a mutex with the same name already exists, it
    ''' still returns a handle, but GetLastError then reports ERROR_ALREADY_EXISTS.
    ''' </summary>
    <DllImport("CoreDll.Dll", EntryPoint:="CreateMutexW")> Private Shared Function CreateMutex(ByVal lpMutexAttributes As IntPtr, ByVal InitialOwner As Boolean, ByVal MutexName As String) As Int32 : End Function
    Private Const ERROR_ALREADY_EXISTS As Int32 = 183

    ''' <summary>
    ''' Applies the two combo selections to the shared layout globals and saves both indexes as
    ''' options. Every panel placement and grid column width reads these globals afterwards.
    ''' FrmLogin_Load calls it, and so do both SelectedIndexChanged handlers.
    ''' </summary>
    Private Sub Edit_OS_Desin()

        g_iOS = Me.cmbOSType.SelectedIndex
        SetOptionValue("CmbOS", cmbOSType.SelectedIndex)

        g_iPicel = Me.CmbPicel.SelectedIndex
        SetOptionValue("CmbPicel", CmbPicel.SelectedIndex)

        ' Each resolution index gives a vertical offset and a size multiplier. For example, index
        ' 2 (480*640) moves panels to y = -54 and doubles widths, so a 100-wide grid column
        ' becomes 200. An index outside 0 to 3 leaves the previous values unchanged.
        Select Case g_iPicel

            Case 0
                g_iOSX = 0
                g_iOSY = 0
                g_dMulty = 1

            Case 1
                g_iOSX = 0
                g_iOSY = -27
                g_dMulty = 1

            Case 2
                g_iOSX = 0
                g_iOSY = -54
                g_dMulty = 2

            Case 3
                g_iOSX = 0
                g_iOSY = -67
                g_dMulty = 2.5

        End Select
        ' The same offset is used when the info and agreement panels are shown, so all panels line
        ' up.
        Me.pnlLogin.Location = New System.Drawing.Point(g_iOSX, g_iOSY)

        '====== 통신 주소 공통설정
        g_iPDAOSType = Me.cmbOSType.SelectedIndex

        ' Index 2 is the "WM" entry added in FrmLogin_Load. It reads its address from a separate
        ' option key, and CE and PPC share the other key.
        Select Case g_iPDAOSType

            Case 2
                g_sActiveSKComIP = GetOptionValue("ActiveSKComIP_WM")
            Case Else
                g_sActiveSKComIP = GetOptionValue("ActiveSKComIP")

        End Select

    End Sub

    ''' <summary>
    ''' Setup runs in a fixed order: single-instance check, config file, server version check,
    ''' licence check, layout combos, and then saved credentials. Any exception skips the remaining
    ''' setup steps, shows the message and focuses the ID box.
    ''' </summary>
    Private Sub FrmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim APP_Name As String
            Dim newAppInstance As Boolean = False
            APP_Name = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name

            ' The app's assembly name is the mutex name. A second copy finds the mutex already
            ' present and exits at once.
            If CreateMutex(System.IntPtr.Zero, True, APP_Name) <> 0 AndAlso GetLastError() = ERROR_ALREADY_EXISTS Then
                newAppInstance = True
            End If
            If newAppInstance = True Then
                MessageBox.Show("이미 프로그램 실행중입니다.")
                Application.Exit()
                Return
            End If

            ' The DBS folder holds both the XML config and the local database, so it has to exist
            ' before the config object is created.
            If (Directory.Exists(APP_Path & "\DBS") <> True) Then
                Directory.CreateDirectory(APP_Path & "\DBS")
            End If

            Dim cfgF As String = APP_Path & "\DBS\AppConfig.xml"
            gCfg = New XmlConfig(cfgF)

            ' On first run, an old Options.txt is migrated into the new XML file. Without one, an
            ' empty config is written.
            If File.Exists(cfgF) = False Then
                If File.Exists(APP_Path & "\Options\Options.txt") Then
                    ConvertOptions(cfgF) '====== 신버전으로 설정파일 변환
                Else
                    gCfg.WriteXml(Nothing)
                End If
            End If

            ' The version check only runs when a connection is available. A "1" reply from the
            ' server ends the app.
            If (InternetConn(True, True)) Then
                If (BugVerCheck()) Then
                    Application.Exit()
                    Return
                End If
            End If
            If (priv_check() = False) Then Application.Exit()

            Dim CmbPid As Integer
            Dim COSt As Integer

            ' Saved indexes default to 0. Load clears both combo lists and then assigns
            ' SelectedIndex, which can raise the change handlers before cmbOSType has items, so
            ' the explicit Edit_OS_Desin call after both assignments applies the final pair.
            CmbPid = Val(GetOptionValue("CmbPicel", "0"))
            COSt = Val(GetOptionValue("CmbOS", "0"))

            Me.CmbPicel.Items.Clear()
            Me.CmbPicel.Items.Add("240*320 CE")
            Me.CmbPicel.Items.Add("240*320")
            Me.CmbPicel.Items.Add("480*640")
            Me.CmbPicel.Items.Add("480*800")

            Me.CmbPicel.SelectedIndex = CmbPid
            Me.cmbOSType.Items.Clear()
            Me.cmbOSType.Items.Add("CE")
            Me.cmbOSType.Items.Add("PPC")
            Me.cmbOSType.Items.Add("WM")

            Me.cmbOSType.SelectedIndex = COSt
            Call Edit_OS_Desin()


            '====== 폼및 컨트롤 사이즈/폰트 설정
            FormInit(Me)

            '====== 콘트롤 초기화
            Call Control_Setting()

            Me.LabSendVer.Text = g_sPDAUpVer
            Me.labVer.Text = g_sVersion
            Me.labVer2.Text = g_sVersion


            ChkPW.Checked = CBool(GetOptionValue("SavePW", "False"))

            ' DB있을때만 비밀번호 불러옴
            ' 및 로그인 정보

            If File.Exists(APP_Path & "\DBS\dbMain.sdf") Then
                Me.txtID.Text = GetOptionValue("LoginID", "")
                Me.txtPass.Text = GetOptionValue("LoginPass", "")
            End If

            ' The udate row with code 1 holds the last PC-to-PDA transfer date. DBverInformation
            ' reads the row with code 2.
            LabSendDate.Text = "★최종전송일(PC->PDA):" & GetSqlScalar("udate", "sdate", "code = 1")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Me.txtID.Focus()
        End Try
        ' These combos stay hidden whether or not setup failed, until MenuItem3 toggles them.
        Me.CmbPicel.Visible = False
        Me.cmbOSType.Visible = False

    End Sub

    ''' <summary>
    ''' Posts the app code and the running assembly version as a form-encoded body. It returns True,
    ''' after warning the user, only when the response body is exactly "1". Any other reply returns
    ''' False. Network or HTTP errors are not caught here and reach FrmLogin_Load's handler.
    ''' </summary>
    Private Function BugVerCheck() As Boolean

        Dim sUrl As String = "http://was.vendor.example/api/get_bug_ver_check.php"
        Dim sCurVer As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        Dim sParams As String = String.Format("appcode={0}&appver={1}", "082", sCurVer)

        Dim myRequest As WebRequest = WebRequest.Create(sUrl)
        myRequest.Method = "POST"
        myRequest.ContentType = "application/x-www-form-urlencoded"

        Dim arr As Byte() = System.Text.Encoding.UTF8.GetBytes(sParams)
        myRequest.ContentLength = arr.Length

        Dim output As Stream = myRequest.GetRequestStream()
        output.Write(arr, 0, arr.Length)
        output.Close()

        Dim answer As HttpWebResponse = CType(myRequest.GetResponse, HttpWebResponse)
        Dim st As StreamReader = New StreamReader(answer.GetResponseStream)
        Dim recv As String = st.ReadToEnd

        If recv <> "" And recv = "1" Then
            MsgBox("현재 버전 : " & sCurVer & vbCrLf & "서버안정화 작업으로" & vbCrLf & "해당 버전 사용자는" & vbCrLf & "최신버전으로 업데이트 후" & vbCrLf & "사용 가능합니다.")
            BugVerCheck = True
        Else
            BugVerCheck = False
        End If
    End Function

    ''' <summary>
    ''' Returns True when the app may run. A stored serial matching GetSerialNumber passes silently.
    ''' With no stored serial, the demo period applies. A mismatched stored serial asks whether to
    ''' re-enter it. Choosing Yes in either prompt falls through to JOB_PROC.
    ''' </summary>
    Private Function priv_check() As Boolean

        Const FKEY = "6786700"

        Dim sSerialNum As String = GetSerialNumber(FKEY)

        Dim sUserInput As String = GetOptionValue("serialno", "")
        Dim sDemoEndDate As String

        If sUserInput = "" Then
            sDemoEndDate = ""
            ' The demo end date is written to the registry only once, the first time it is found
            ' empty, so later runs keep the same deadline.
            sDemoEndDate = GetRegeditValue("DemoEndDate", "")
            If sDemoEndDate = "" Then
                sDemoEndDate = Now.AddDays(14).ToString("yyyy-MM-dd")
                SetRegeditValue("DemoEndDate", sDemoEndDate)
            End If

            If MessageBox.Show("15일간 데모버전 사용이 가능합니다." & vbNewLine & vbNewLine _
                            & "만료일: " & sDemoEndDate & vbNewLine & vbNewLine _
                            & "지금 정품등록 인증번호를 입력하시겠습니까?", _
                            "정품등록", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                ' Both dates are yyyy-MM-dd strings, so comparing them as text follows calendar
                ' order: "2024-01-09" < "2024-01-10" is True.
                If sDemoEndDate < Now.ToString("yyyy-MM-dd") Then
                    MessageBox.Show("데모버전 사용기간이 만료되었습니다.")
                    Return False
                End If

                Return True

            End If

        ElseIf sUserInput = sSerialNum Then
            Return True

        Else

            If MessageBox.Show("제품버전과 인증번호가 일치하지 않습니다!" & vbNewLine _
                            & "제품버전에 맞는 인증번호를 입력하시겠습니까?", _
                            "제품등록 관리자", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If

' Keeps prompting until the input matches, and saves it then. An empty entry or Cancel returns
' False.
JOB_PROC:
        sUserInput = InputBox(vbCrLf & vbCrLf & "정품인증번호를 입력하세요." & vbCrLf & g_sVersion, "정품등록", sUserInput)
        If sUserInput = "" Then Return False

        '===== 입력 인증번호가 맞을경우 
        If sSerialNum = sUserInput Then
            MessageBox.Show("정품등록이 완료되었습니다!" & vbNewLine & "감사합니다", "등록완료")
            SetOptionValue("serialno", sUserInput)
            Return True
        Else
            MessageBox.Show("제품버전과 인증번호가 일치하지 않습니다." & vbNewLine & _
                            "버전에 맞는 인증번호를 입력하세요.", "등록실패", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            GoTo JOB_PROC
        End If

    End Function

    ''' <summary>
    ''' Builds the expected serial from the assembly version. The minor number becomes a fraction
    ''' after "0.", so Major 1 with Minor 25 gives round(FKey * 0.25 + FKey * 1). Any failure
    ''' returns the text "ERROR" after showing the message.
    ''' </summary>
    Private Function GetSerialNumber(ByVal FKey As Double) As String

        Dim dTmp As Double
        Dim dSerialNum As Double
        Dim sSerialNum As String

        Try
            dTmp = "0." & CType(Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor, String)
            dSerialNum = FKey * dTmp

            dSerialNum += FKey * Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major
            sSerialNum = CType(Math.Round(dSerialNum, 0), String)

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine _
                            & "GetSN()")
            sSerialNum = "ERROR"
        End Try

        Return sSerialNum
    End Function

    ''' <summary>
    ''' Reads key|value lines from the old Options.txt into a table, where a repeated key keeps its
    ''' last value. Reading stops at the first empty line or at end of file. The Finally writes
    ''' whatever was collected, even after an error.
    ''' </summary>
    Private Sub ConvertOptions(ByVal NewFilePath As String)
        Dim svalue As String
        Dim sList As New Hashtable

        Try
            Dim read1 As StreamReader = New StreamReader(APP_Path & "\Options\Options.txt")
            Do
                svalue = read1.ReadLine()
                If svalue = "" Then Exit Do
                Dim sRet() As String = Split(svalue, "|")
                If sRet.Length >= 1 Then
                    sList.Item(sRet(0).ToString) = sRet(1).ToString
                End If
                read1.Peek()
            Loop
            read1.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            gCfg.WriteXml(sList)
        End Try

    End Sub
    Private Sub Control_Setting()

        '======== 체크박스
        Me.ChkPW.BackColor = System.Drawing.Color.Transparent

    End Sub

    Private Sub ReOptions()

    End Sub
    Private Sub btnFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFormat.Click

    End Sub

    Private Sub Option_Back()

    End Sub

    ''' <summary>
    ''' The count is reset first, so g_RowCount stays 0 if Load_Options throws.
    ''' </summary>
    Private Sub Refresh_Options()
        Try
            g_RowCount = 0
            g_RowCount = Load_Options(Me.DGOptions)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills DG1 from the options table and returns the number of rows loaded. It returns 0 when no
    ''' reader is obtained or the query fails. The reader is always closed in Finally.
    ''' </summary>
    Private Function Load_Options(ByRef DG1 As DataGrid) As Integer

        Dim MyDataSet As SqlCeDataReader = Nothing
        Dim dTable As New DataTable("options")

        Try

            Dim strSQL As String = ""

            strSQL = strSQL & "SELECT code, detail "
            strSQL = strSQL & " FROM options "

            GetSqlReader(strSQL, MyDataSet)
            If Not MyDataSet Is Nothing Then

                Try

                    ' The column names and the table name "options" must match the MappingNames
                    ' set in CreateStyleOptions, or the grid ignores the style.
                    dTable.Columns.Add(New DataColumn("code", GetType(System.String)))
                    dTable.Columns.Add(New DataColumn("detail", GetType(System.String)))
                    MakeDbGrid(DG1, dTable, MyDataSet, "")

                    CreateStyleOptions(DG1)

                    Load_Options = dTable.Rows.Count

                Catch ex As Exception

                End Try

            Else

                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                Load_Options = 0

            End If

        Catch ex As Exception
            Load_Options = 0
        Finally
            If MyDataSet IsNot Nothing Then MyDataSet.Close()
        End Try

    End Function

    ''' <summary>
    ''' Column widths follow g_dMulty. At 480*800, the multiplier 2.5 makes each column 250 wide.
    ''' </summary>
    Private Sub CreateStyleOptions(ByRef DG1 As DataGrid)

        Dim myGridTableStyle As New DataGridTableStyle
        myGridTableStyle.MappingName = "options"

        Dim colStyle1 As New DataGridTextBoxColumn
        colStyle1.HeaderText = "code"
        colStyle1.MappingName = "code"
        colStyle1.Width = Int(100 * g_dMulty)
        colStyle1.NullText = ""

        Dim colStyle2 As New DataGridTextBoxColumn
        colStyle2.HeaderText = "detail"
        colStyle2.MappingName = "detail"
        colStyle2.Width = Int(100 * g_dMulty)
        colStyle2.NullText = ""

        myGridTableStyle.GridColumnStyles.Add(colStyle1)
        myGridTableStyle.GridColumnStyles.Add(colStyle2)

        ' Old styles are cleared so repeated refreshes do not stack duplicate table styles.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(myGridTableStyle)

    End Sub

    Private Sub cmbOSType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOSType.SelectedIndexChanged

        Call Edit_OS_Desin()

    End Sub

    Private Sub MenuImpo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuImpo.Click

        Me.PnlImpo.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
        Me.PnlImpo.Visible = True

    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click

        Me.PnlImpo.Visible = False

    End Sub

    Private Sub MenuKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuKey.Click

        ' Toggles the on-screen keyboard.
        If Me.InputPanel1.Enabled = True Then

            Me.InputPanel1.Enabled = False
        Else
            Me.InputPanel1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Saves the checkbox state as soon as it changes. Any error while saving is ignored.
    ''' </summary>
    Private Sub ChkPW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPW.Click

        Try
            SetOptionValue("SavePW", CBool(ChkPW.Checked))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub MenuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEnd.Click

        Me.Close()

    End Sub
    
    ''' <summary>
    ''' Checks the ID and the password as two separate counts, so the user learns which one is
    ''' wrong. Single quotes are doubled before being placed in SQL text. When there is no local
    ''' database, the test-data dialog is shown instead.
    ''' </summary>
    Private Sub Btnlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlogin.Click

        Try

            If File.Exists(APP_Path & "\DBS\dbMain.sdf") Then

                If GetSQLCount("local_user", "userid = '" & Replace(Me.txtID.Text, "'", "''") & "'") < 1 Then
                    MessageBox.Show("아이디를 정확히 입력하세요.")
                    Return
                End If

                If GetSQLCount("local_user", "userid = '" & Replace(Me.txtID.Text, "'", "''") & "' AND passwd ='" & Replace(Me.txtPass.Text, "'", "''") & "'") > 0 Then

                    Cursor.Current = Cursors.WaitCursor
                    ' The ID is always saved. The password is saved only when the checkbox is on,
                    ' and is blanked otherwise.
                    SetOptionValue("LoginID", Me.txtID.Text)
                    If ChkPW.Checked = True Then
                        SetOptionValue("LoginPass", Me.txtPass.Text)
                    Else
                        SetOptionValue("LoginPass", "")
                    End If
                    SetOptionValue("SavePW", CBool(Me.ChkPW.Checked))

                    ' User and DB-version globals must be loaded before FrmMain2 opens, since they
                    ' are only set here.
                    UserInformation()
                    DBverInformation() '디비버전

                    Dim frm2 As New FrmMain2
                    frm2.Show()

                Else

                    MessageBox.Show("비밀번호를 정확히 입력하세요.")

                End If
                Return
            Else
                FrmMsgTestDB.ShowDialog()

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the user's name, phone, code, ocode and company name into globals. It joins
    ''' local_user to customer on ocode and only accepts customers with part 9. With several rows,
    ''' the last row read wins. With no row, only g_sUserId changes.
    ''' </summary>
    Private Sub UserInformation()

        Dim TmpJumS As SqlCeDataReader = Nothing
        Try
            g_sUserId = Me.txtID.Text
            Dim strSQL As String = ""
            strSQL = strSQL & "SELECT l.code, l.ocode, l.userid, l.passwd, l.name, l.hpno, c.compname "
            strSQL = strSQL & " FROM local_user AS l, customer AS c "
            strSQL = strSQL & " WHERE l.userid = '" & Replace(g_sUserId, "'", "''") & "' "
            strSQL = strSQL & " AND l.ocode = c.code "
            strSQL = strSQL & " AND c.part = 9 "

            GetSqlReader(strSQL, TmpJumS)

            If Not TmpJumS Is Nothing Then

                Do Until TmpJumS.Read = False
                    g_sUsernm = TmpJumS.Item("name").ToString
                    g_sUserhp = TmpJumS.Item("hpno").ToString
                    g_sUsercode = TmpJumS.Item("code").ToString
                    g_nOcode = Val(TmpJumS.Item("ocode").ToString)
                    g_sOname = TmpJumS.Item("compname").ToString
                Loop

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If TmpJumS IsNot Nothing Then TmpJumS.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Stores the sdate of the udate row with code 2 as g_DBver. When no row exists, the previous
    ''' value stays.
    ''' </summary>
    Private Sub DBverInformation()

        Dim TmpJumS As SqlCeDataReader = Nothing

        Try
            Dim strSQL As String = ""
            strSQL = strSQL & "SELECT sdate "
            strSQL = strSQL & " FROM udate "
            strSQL = strSQL & " WHERE code = '2'"

            GetSqlReader(strSQL, TmpJumS)
            If Not TmpJumS Is Nothing Then
                Do Until TmpJumS.Read = False
                    g_DBver = TmpJumS.Item("sdate").ToString
                Loop
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If TmpJumS IsNot Nothing Then TmpJumS.Close()
        End Try

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        Me.Pnlagree.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
        Me.Pnlagree.Visible = True

    End Sub

    Private Sub BtnOK2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK2.Click

        Me.Pnlagree.Visible = False

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Replaces the working database with the bundled test copy, overwriting it after a
    ''' confirmation that defaults to No, and pre-fills the ADMIN ID.
    ''' </summary>
    Public Sub TestDBCreate()

        If MessageBox.Show("테스트용 데이터를 생성하시겠습니까?" & vbNewLine & _
                                    "주의!!! 기존 데이터가 삭제 됩니다." & vbNewLine _
                                    & "그래도 생성하시겠습니까?", _
                                    "TEST 데이터 생성", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor
            File.Copy(APP_Path & "\TestDBS\dbMain.sdf", APP_Path & "\DBS\dbMain.sdf", True)
            Cursor.Current = Cursors.Default
            Me.txtID.Text = "ADMIN"
            MessageBox.Show("테스트 데이터 생성완료!" & vbNewLine & "아이디는 ADMIN 으로 로그인 가능합니다.")
        End If

    End Sub

    Private Sub CmbPicel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPicel.SelectedIndexChanged
        Call Edit_OS_Desin()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        ' Resetting the index raises CmbPicel_SelectedIndexChanged, which re-applies the 240*320
        ' CE layout and saves it.
        Me.CmbPicel.SelectedIndex = 0

    End Sub


    Private Sub MenuItem3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

        ' Shows or hides both layout combos together.
        If Me.CmbPicel.Visible = False Then
            Me.CmbPicel.Visible = True
            Me.cmbOSType.Visible = True
        Else
            Me.CmbPicel.Visible = False
            Me.cmbOSType.Visible = False
        End If

    End Sub
End Class
