' Stand-in for Microsoft SQL Server Compact (System.Data.SqlServerCe): only the members the
' program calls. The work is done by SQLite through Mono.Data.Sqlite; the .sdf file is a SQLite
' database (made from src/Schema/dbMain.sql).
Imports Mono.Data.Sqlite

Public Class SqlCeConnection
    Friend ReadOnly Conn As SqliteConnection

    ' "Data Source=<APP_Path>\DBS\dbMain.sdf": the Windows separators become "/". Like SQL CE,
    ' Open fails on a missing file instead of creating an empty one.
    Public Sub New(ByVal connectionString As String)
        Conn = New SqliteConnection(connectionString.Replace("\"c, "/"c) & ";FailIfMissing=True")
    End Sub

    Public Sub Open()
        Conn.Open()
    End Sub

    Public ReadOnly Property State As ConnectionState
        Get
            Return Conn.State
        End Get
    End Property

    Public Function CreateCommand() As SqlCeCommand
        Return New SqlCeCommand(Me)
    End Function

    Public Sub Close()
        Conn.Close()
    End Sub
End Class

Public Class SqlCeCommand
    Private ReadOnly m_Conn As SqlCeConnection

    Public Property CommandText As String
    Public Property CommandType As CommandType = CommandType.Text
    Public ReadOnly Property Parameters As New SqlCeParameterCollection

    Friend Sub New(ByVal conn As SqlCeConnection)
        m_Conn = conn
    End Sub

    ' Each call runs on its own SQLite command: the program shares one SqlCeCommand for everything
    ' and runs it again while a reader from it is still being read.
    Friend Function NewSqliteCommand() As SqliteCommand
        Dim cmd As SqliteCommand = m_Conn.Conn.CreateCommand()
        cmd.CommandText = CommandText
        For Each p As SqlCeParameter In Parameters.Items
            cmd.Parameters.AddWithValue(p.ParameterName, p.Value)
        Next
        Return cmd
    End Function

    Public Function ExecuteNonQuery() As Integer
        Using cmd As SqliteCommand = NewSqliteCommand()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function ExecuteScalar() As Object
        Using cmd As SqliteCommand = NewSqliteCommand()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function ExecuteReader() As SqlCeDataReader
        Using cmd As SqliteCommand = NewSqliteCommand()
            Return New SqlCeDataReader(cmd)
        End Using
    End Function

    ' The SQLite commands are released by the calls that made them; nothing is left to free.
    Public Sub Dispose()
    End Sub
End Class

Public Class SqlCeParameterCollection
    Friend ReadOnly Items As New List(Of SqlCeParameter)

    Public Sub Clear()
        Items.Clear()
    End Sub

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
        Dim p As New SqlCeParameter With {.ParameterName = parameterName, .Value = value}
        Items.Add(p)
        Return p
    End Function
End Class

Public Class SqlCeParameter
    Public Property ParameterName As String
    Public Property Value As Object
End Class

' Values come back as Long (INTEGER columns, COUNT), Double (FLOAT columns, SUM), String or DBNull.
' All rows are read when the reader is made and the SQLite statement is finished, so a reader
' that is left open (or never closed) holds no lock and other commands can run while it is read.
Public Class SqlCeDataReader
    Private ReadOnly m_Names As String()
    Private m_Rows As New List(Of Object())
    Private m_Pos As Integer = -1

    Friend Sub New(ByVal cmd As SqliteCommand)
        Using reader As SqliteDataReader = cmd.ExecuteReader()
            ReDim m_Names(reader.FieldCount - 1)
            For i As Integer = 0 To reader.FieldCount - 1
                m_Names(i) = reader.GetName(i)
            Next
            While reader.Read()
                Dim row(reader.FieldCount - 1) As Object
                reader.GetValues(row)
                m_Rows.Add(row)
            End While
        End Using
    End Sub

    Public Function Read() As Boolean
        m_Pos += 1
        Return m_Pos < m_Rows.Count
    End Function

    Default Public ReadOnly Property Item(ByVal index As Integer) As Object
        Get
            Return m_Rows(m_Pos)(index)
        End Get
    End Property

    ' Column names match without regard to case, as in SQL CE.
    Default Public ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return Item(Array.FindIndex(m_Names, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase)))
        End Get
    End Property

    Public ReadOnly Property FieldCount As Integer
        Get
            Return m_Names.Length
        End Get
    End Property

    Public Function IsDBNull(ByVal index As Integer) As Boolean
        Return Item(index) Is DBNull.Value
    End Function

    ' Reading a closed reader fails, as in SQL CE.
    Public Sub Close()
        m_Rows = Nothing
    End Sub

    Public ReadOnly Property IsClosed As Boolean
        Get
            Return m_Rows Is Nothing
        End Get
    End Property
End Class

Public Class SqlCeDataAdapter
    Public Property SelectCommand As SqlCeCommand

    Public Function Fill(ByVal dataTable As DataTable) As Integer
        Using cmd As SqliteCommand = SelectCommand.NewSqliteCommand(), da As New SqliteDataAdapter(cmd)
            Return da.Fill(dataTable)
        End Using
    End Function
End Class

' Named by FrmEntry.28.vb (Imports System.Data.SqlServerCe.SqlCeException).
Public Class SqlCeException
    Inherits Exception
End Class
