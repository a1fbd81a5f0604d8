Imports System.IO
Imports System.Reflection

Public Class OptionsTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    <Fact>
    Public Sub ASavedOptionIsKeptAndLoaded()
        Dim frm As New FrmOptions
        frm.Show()
        ' The PrtBlank row of the options grid must show the value already loaded into
        ' OPT_PrtBlank.
        Dim row As DataRow = CType(frm.DGOptions.DataSource, DataTable).Select("code = 'PrtBlank'")(0)
        Assert.Equal(OPT_PrtBlank, row("detail"))
        row("detail") = "5"
        frm.BtnSave.PerformClick()
        frm.Close()
        Assert.Equal("5", OPT_PrtBlank)
        ' The saved "5" must reach both the global and the store. It is then put back to "3" and
        ' reloaded.
        Assert.Equal("5", GetOptionValue("PrtBlank", "3"))
        SetOptionValue("PrtBlank", "3")
        Option_Check()
    End Sub

    ''' <summary>
    ''' On an options file that holds no key yet, 저장 in 환경설정 without a change writes each option
    ''' as the program reads it (Option_Check), so every *_Opt and OPT_* global stays as it was.
    ''' </summary>
    <Fact>
    Public Sub SavingWithoutAChangeLeavesEveryOptionAsRead()
        ' The real configuration is kept aside. Finally restores it and reloads, so other tests
        ' read the real options again.
        Dim cfg As XmlConfig = gCfg
        Try
            NoOptionsYet()
            Option_Check()
            ' This snapshot holds every global as Option_Check sets it from a file with no keys.
            Dim sRead As String = OptionsRead()
            ' The file is emptied again, so 저장 also starts from no keys.
            NoOptionsYet()
            Dim frm As New FrmOptions
            frm.Show()
            frm.BtnSave.PerformClick()
            frm.Close()
            Assert.Equal("False", ChkAT970Prt_Sale4_Opt)
            Assert.Equal(sRead, OptionsRead())
        Finally
            gCfg = cfg
            Option_Check()
        End Try
    End Sub

    Private Sub NoOptionsYet()
        Dim sFile As String = APP_Path & "\DBS\OptionsTests.xml"
        File.Delete(sFile)
        ' gCfg now points to a new OptionsTests.xml in DBS, deleted first so no key survives from
        ' a run before.
        gCfg = New XmlConfig(sFile)
        gCfg.WriteXml(Nothing)
    End Sub

    Private Function OptionsRead() As String
        Dim sb As New System.Text.StringBuilder
        ' Every modMain field whose name ends in _Opt or starts with OPT_ is written as
        ' name=value, one per line. Both snapshots walk the same fields, so equal text means equal
        ' values.
        For Each f As FieldInfo In GetType(FrmOptions).Assembly.GetType("TORLAREX.modMain").GetFields()
            If f.Name.EndsWith("_Opt") OrElse f.Name.StartsWith("OPT_") Then sb.Append(f.Name & "=" & CStr(f.GetValue(Nothing)) & vbLf)
        Next
        Return sb.ToString
    End Function
End Class
