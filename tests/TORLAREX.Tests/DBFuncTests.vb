Imports System.Data.SqlServerCe

Public Class DBFuncTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    <Fact>
    Public Sub LoginQueriesFindTheTestUserWhateverTheCase()
        Assert.Equal(1L, GetSQLCount("local_user", "userid = 'admin'"))
        Assert.Equal(0L, GetSQLCount("local_user", "userid = 'ADMIN' AND passwd = 'wrong'"))

        Dim rd As SqlCeDataReader = Nothing
        Assert.True(GetSqlReader("SELECT l.code, l.ocode, l.name, c.compname FROM local_user AS l, customer AS c WHERE l.userid = 'ADMIN' AND l.ocode = c.code AND c.part = 9", rd))
        Assert.True(rd.Read())
        Assert.NotEqual("", rd.Item("compname").ToString)
        rd.Close()
    End Sub

    <Fact>
    Public Sub AQueryRunsWhileAReaderOfTheSharedCommandIsOpen()
        Dim rd As SqlCeDataReader = Nothing
        Dim nRows As Integer = 0
        Assert.True(GetSqlReader("SELECT code FROM storehouse ORDER BY code", rd))
        While rd.Read()
            Dim sCode As String = rd(0).ToString
            Assert.NotEqual("", GetSqlScalar("storehouse", "name", "code = " & sCode))
            nRows += 1
        End While
        rd.Close()
        Assert.True(nRows >= 2)
    End Sub
End Class
