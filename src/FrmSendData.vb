''' <summary>
''' 데이터전송삭제: sends the rows taken on the PDA to the PC program (modTransServer.GetTransDate)
''' and, after its answer and the user's yes, deletes the rows it sent.
''' The message is text: per table a line [table], a line of its column names, then one line per
''' row, fields split by tabs; a last line [END] ends it. The PC answers with the date it took it.
''' </summary>
Public Class FrmSendData
    Private ReadOnly m_sTables() As String = {"order_m", "buy", "sale", "receive", "payment", "invn_move", "invn_chk"}
    Private ReadOnly m_sNames() As String = {"주문", "매입", "매출", "입금", "출금", "창고이동", "재고실사"}

    ''' <summary>
    ''' The highest code the PC took from each table (0: none); DeleteSent removes the rows up to it.
    ''' </summary>
    Private m_nSent(6) As Long

    Private Sub FrmSendData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)

        '폼 로드
        FormInit(Me)

        modDBGrid.DG_Design(dgList)
        Dim dgTabStyle As New DataGridTableStyle
        dgTabStyle.MappingName = "send"
        Call AddGridColumnStyle(dgTabStyle, "구분", "name", 90)
        Call AddGridColumnStyle(dgTabStyle, "건수", "cnt", 80)
        dgList.TableStyles.Add(dgTabStyle)

        Refresh_Sheet()
    End Sub

    Private Sub Refresh_Sheet()
        Dim table As New DataTable("send")
        table.Columns.Add(New DataColumn("name", GetType(String)))
        table.Columns.Add(New DataColumn("cnt", GetType(String)))
        For i As Integer = 0 To m_sTables.Length - 1
            table.Rows.Add(m_sNames(i), GetSQLCount(m_sTables(i)))
        Next
        dgList.DataSource = table
    End Sub

    ''' <summary>
    ''' Sends every row of the tables and shows the PC's answer; True when the PC took them.
    ''' </summary>
    Friend Function SendData() As Boolean
        Dim sb As New System.Text.StringBuilder
        Dim nSent(m_sTables.Length - 1) As Long
        For i As Integer = 0 To m_sTables.Length - 1
            Dim table As DataTable = GetDataTable("SELECT * FROM " & m_sTables(i) & " ORDER BY code")
            If table.Rows.Count > 0 Then
                sb.Append("[" & m_sTables(i) & "]" & vbCrLf)
                Dim sCols(table.Columns.Count - 1) As String
                For j As Integer = 0 To sCols.Length - 1
                    sCols(j) = table.Columns(j).ColumnName
                Next
                sb.Append(String.Join(vbTab, sCols) & vbCrLf)
                For Each row As DataRow In table.Rows
                    sb.Append(String.Join(vbTab, row.ItemArray) & vbCrLf)
                    nSent(i) = row("code")
                Next
            End If
        Next
        sb.Append("[END]" & vbCrLf)

        Dim sAnswer As String = GetTransDate(sb.ToString)
        If IsDate(sAnswer) Then
            LblResult.Text = "PC 수신 : " & sAnswer
            m_nSent = nSent
            Return True
        End If
        LblResult.Text = "PC 프로그램에 연결할 수 없습니다."
        Return False
    End Function

    ''' <summary>
    ''' Deletes the rows the last SendData sent.
    ''' </summary>
    Friend Sub DeleteSent()
        For i As Integer = 0 To m_sTables.Length - 1
            If m_nSent(i) > 0 Then SqlExecute("DELETE FROM " & m_sTables(i) & " WHERE code <= @p0", m_nSent(i))
            m_nSent(i) = 0
        Next
        Refresh_Sheet()

        PnlDel.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
        PnlDel.Visible = True
        Timer1.Interval = g_nTimerTime
        Timer1.Enabled = True
    End Sub

    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click
        Cursor.Current = Cursors.WaitCursor
        Dim bSent As Boolean = SendData()
        Cursor.Current = Cursors.Default
        If Not bSent Then
            MessageBox.Show("PC 프로그램에 연결할 수 없습니다. PC 프로그램이 실행 중인지 확인하세요.", g_sProjectName)
        ElseIf MessageBox.Show("전송한 데이터를 삭제하시겠습니까?", g_sProjectName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            DeleteSent()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        PnlDel.Visible = False
        Timer1.Enabled = False
    End Sub

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Close()
    End Sub
End Class
