' Wraps one SQL Server Compact connection and one shared command, both kept in module fields,
' which DBConnect creates on first use against DBS\dbMain.sdf under APP_Path. Most helpers set the
' command text, bind positional values, execute, and then clear the parameters. Errors are shown
' in a message box and become a neutral result: False, an empty string, 0 or Nothing. GetSqlScalar
' and GetSQLCount build their SQL from table, field and filter strings, and GetDataTable runs on
' its own command.
Imports System.Data.SqlServerCe

Module modDBFunc
    Dim m_Conn As SqlCeConnection = Nothing
    Dim m_cmd As SqlCeCommand = Nothing

    Private Function DBConnect() As Boolean

        ' Once both fields are set, later calls return at once without opening or checking the
        ' connection.
        If (m_Conn IsNot Nothing) And (Not m_cmd Is Nothing) Then Return True

        Dim sConnString As String = "Data Source=" & APP_Path & "\DBS\dbMain.sdf"

        Try
            If (m_Conn Is Nothing) Then
                m_Conn = New SqlCeConnection(sConnString)
            End If

            If (m_Conn.State = ConnectionState.Closed) Then
                m_Conn.Open()
            End If

            ' The command is created only after Open succeeds. If Open throws, m_cmd stays
            ' Nothing, so the next call gets past the early return and retries with the existing
            ' connection object.
            m_cmd = m_Conn.CreateCommand()
            m_cmd.CommandType = CommandType.Text

            DBConnect = True
        Catch e As Exception
            MessageBox.Show(e.Message, "DBConnect Error")
            DBConnect = False
        End Try

    End Function

    Public Function SqlExecute(ByVal sSQL As String, ByVal ParamArray values() As Object) As Boolean
        If Not DBConnect() Then Return False

        m_cmd.CommandText = sSQL
        SetParameters(values)

        Try
            m_cmd.ExecuteNonQuery()
            SqlExecute = True
        Catch e As Exception
            MessageBox.Show(e.Message & vbCrLf & sSQL, "SqlExecute Error")
            SqlExecute = False
        Finally
            ' Clearing in Finally stops these values from reaching the next query on the shared
            ' command.
            m_cmd.Parameters.Clear()
        End Try

    End Function

    Public Function GetSqlReader(ByVal sSQL As String, ByRef sdr As SqlCeDataReader, ByVal ParamArray values() As Object) As Boolean

        If Not DBConnect() Then Return False

        m_cmd.CommandText = sSQL
        SetParameters(values)

        Try
            ' The reader stays open on the shared connection and belongs to the caller, who closes
            ' it; on failure sdr keeps whatever value it had.
            sdr = m_cmd.ExecuteReader()
            GetSqlReader = True
        Catch e As Exception
            MessageBox.Show(e.Message & vbCrLf & sSQL, "GetSqlReader Error!")
            GetSqlReader = False
        Finally
            m_cmd.Parameters.Clear()
        End Try

    End Function

    'Select 쿼리문에서 첫번째 레코드의 필드 하나를 읽어서 리턴
    Public Function GetSqlScalar(ByVal tblnm As String, ByVal fieldnm As String, Optional ByVal sWHERE As String = "") As String
        Dim rtnobj As Object
        Dim sSQL As String

        If Not DBConnect() Then Return ""

        ' Table, field and filter are joined as given: ("customer", "code", "code = 'A'") gives
        ' SELECT code FROM customer WHERE code = 'A', and no parameters are bound.
        sSQL = "SELECT " & fieldnm & " FROM " & tblnm
        If sWHERE <> "" Then
            sSQL = sSQL & " WHERE " & sWHERE
        End If

        m_cmd.CommandText = sSQL

        Try
            rtnobj = m_cmd.ExecuteScalar()
            ' ExecuteScalar returns Nothing when the query yields no row, which maps to an empty
            ' string.
            If rtnobj Is Nothing Then
                Return ""
            End If
            GetSqlScalar = rtnobj.ToString
        Catch e As Exception
            MessageBox.Show(e.Message & vbCrLf & sSQL, "GetSqlScalar Error")
            GetSqlScalar = ""
        End Try
    End Function

    Public Function GetSQLCount(ByVal sTBL As String, Optional ByVal sWHERE As String = "") As Long
        Dim rtnobj As Object
        Dim sSQL As String

        If Not DBConnect() Then Return 0

        sSQL = "SELECT COUNT(*) FROM " & sTBL
        If sWHERE <> "" Then
            sSQL = sSQL & " WHERE " & sWHERE
        End If

        m_cmd.CommandText = sSQL

        Try
            rtnobj = m_cmd.ExecuteScalar()
            If rtnobj Is Nothing Then
                Return 0
            End If
            ' COUNT(*) without grouping returns one row, so its value is converted straight to
            ' Long.
            GetSQLCount = CLng(rtnobj)
        Catch e As Exception
            MessageBox.Show(e.Message & vbCrLf & sSQL, "GetSQLCount Error!")
            GetSQLCount = 0
        End Try
    End Function

    Public Function GetDataTable(ByVal sSQL As String) As DataTable
        ' DBConnect opens m_Conn if no earlier helper call has. A separate command leaves the
        ' shared m_cmd untouched and is disposed afterwards.
        If Not DBConnect() Then Return Nothing

        Dim cmd As SqlCeCommand = m_Conn.CreateCommand()
        cmd.CommandText = sSQL

        Dim da As SqlCeDataAdapter = New SqlCeDataAdapter
        da.SelectCommand = cmd

        Dim dtRtn As DataTable = New DataTable()

        Try
            da.Fill(dtRtn)
            GetDataTable = dtRtn
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & sSQL, "GetDataTable Error")
            GetDataTable = Nothing
        Finally
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The values go into the SQL as the parameters @p0, @p1, ... in order.
    ''' </summary>
    Private Sub SetParameters(ByVal values() As Object)
        ' An empty ParamArray arrives as a zero-length array, so nothing is added; values ("A", 3)
        ' become @p0 = "A" and @p1 = 3.
        For i As Integer = 0 To values.Length - 1
            m_cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
    End Sub

    ''' <summary>
    ''' The first field of the first row of sSQL run with its parameters, or "" (also on an error).
    ''' </summary>
    Public Function GetSqlValue(ByVal sSQL As String, ByVal ParamArray values() As Object) As String
        If Not DBConnect() Then Return ""

        m_cmd.CommandText = sSQL
        SetParameters(values)

        Try
            Dim rtnobj As Object = m_cmd.ExecuteScalar()
            If rtnobj Is Nothing Then Return ""
            GetSqlValue = rtnobj.ToString
        Catch e As Exception
            MessageBox.Show(e.Message & vbCrLf & sSQL, "GetSqlValue Error")
            GetSqlValue = ""
        Finally
            ' Cleared for the same reason as in SqlExecute.
            m_cmd.Parameters.Clear()
        End Try
    End Function

    Public Function CnvSQL(ByVal sData As String) As String
        ' Each single quote is doubled so the value can sit inside a quoted SQL literal: it's
        ' becomes it''s.
        CnvSQL = sData.Replace("'", "''")
    End Function

End Module
