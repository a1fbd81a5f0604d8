''' <summary>
''' 환경설정: the local options (DBS\AppConfig.xml) with their current values. 저장 writes them with
''' SetOptionValue and reloads the *_Opt globals (Option_Check), so open screens follow.
''' </summary>
Public Class FrmOptions
    Private m_table As DataTable

    Private Sub FrmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)

        '폼 로드
        FormInit(Me)

        m_table = New DataTable("options")
        m_table.Columns.Add(New DataColumn("code", GetType(String)))
        m_table.Columns.Add(New DataColumn("detail", GetType(String)))
        For i As Integer = 0 To g_sOptions.GetLength(0) - 1
            m_table.Rows.Add(g_sOptions(i, 0), GetOptionValue(g_sOptions(i, 0)))
        Next

        modDBGrid.DG_Design(DGOptions)
        ' The values are changed in the grid; its rows are the options.
        DGOptions.ReadOnly = False
        m_table.DefaultView.AllowNew = False
        Dim dgTabStyle As New DataGridTableStyle
        dgTabStyle.MappingName = "options"
        Call AddGridColumnStyle(dgTabStyle, "항목", "code", 100)
        Call AddGridColumnStyle(dgTabStyle, "값", "detail", 90)
        dgTabStyle.GridColumnStyles(0).ReadOnly = True
        DGOptions.TableStyles.Add(dgTabStyle)
        DGOptions.DataSource = m_table
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        ' A value still being typed goes into the table first.
        BindingContext(m_table).EndCurrentEdit()
        For Each row As DataRow In m_table.Rows
            SetOptionValue(row("code"), row("detail").ToString)
        Next
        Option_Check()

        PnlSave.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
        PnlSave.Visible = True
        Timer1.Interval = g_nTimerTime
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        PnlSave.Visible = False
        Timer1.Enabled = False
    End Sub

    '정품인증
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fRegist As New FrmCardRegist
        fRegist.Show()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Close()
    End Sub

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Close()
    End Sub
End Class
