Imports System.Data.SqlServerCe

Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

#Region "Load_Storage_Move()"
    'Comment(Title): 창고정보 로드 프로시져
    'Comment: Main 창고정보 쿼리 프로시져
    Private Sub Load_Storage_Move()
        'Define Variables
        Dim dr As SqlCeDataReader = Nothing

        Try
            'Clear
            Me.CmbOutStore.Items.Clear()
            ' Both lists are cleared so that loading again does not duplicate the entries.
            Me.CmbInStore.Items.Clear()

            'Set Query
            Dim strSql As String = ""
            strSql = strSql & "SELECT code, name FROM storehouse "

            'Get DataReader
            Call modDBFunc.GetSqlReader(strSql, dr)

            'Paste
            If dr IsNot Nothing Then
                Do While dr.Read()
                    ' Each entry is the code, a space, then the name. Both lists are filled in the
                    ' same order, so an index means the same warehouse in either list.
                    Me.CmbOutStore.Items.Add(dr.Item(0).ToString() & " " & dr.Item(1).ToString())
                    Me.CmbInStore.Items.Add(dr.Item(0).ToString() & " " & dr.Item(1).ToString())
                Loop
            End If

            'Set Default
            Me.CmbOutStore.SelectedIndex = 0
            Me.CmbInStore.SelectedIndex = 0

        Catch ex As Exception
            ' Any failure, including an empty storehouse table making SelectedIndex = 0 throw,
            ' ends the load with a message; the lists may be left empty or unselected, and Finally still
            ' closes the reader.
            MessageBox.Show(ex.Message)
            Exit Sub
        Finally
            ' This runs even after Exit Sub in the Catch, so the reader is closed on every path.
            If dr IsNot Nothing Then dr.Close()
        End Try
    End Sub
#End Region

#Region "Form Event"
    'Load
    Private Sub FrmMove_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The main panel is placed at the shared offsets from modMain before FormInit runs.
        PnlMain.Location = New Point(modMain.g_iOSX, modMain.g_iOSY)

        'Form Mode
        Call modMain.FormInit(Me)

        'Call Form Load Storage Function
        Call Load_Storage_Move()

        'Focus
        txtMovePro.Focus()

        'Refresh Move
        Call Refresh_Move()

        ' Show and the cursor reset come last, after the warehouses and move list are loaded.
        Me.Show()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    'Close
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    'InputPanel Open/Close
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' This flips the on-screen keyboard, so each click opens it if closed and closes it if
        ' open.
        If Me.InputPanel1.Enabled = True Then
            Me.InputPanel1.Enabled = False
        Else
            Me.InputPanel1.Enabled = True
        End If
    End Sub
#End Region

#Region "Clear Button"
    '제품명 지우기
    Private Sub BtnTxtClear6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear6.Click
        txtMovePro.Text = ""
        ' Focus returns to the product field so the next product can be entered straight away.
        txtMovePro.Focus()
    End Sub
#End Region

End Class
