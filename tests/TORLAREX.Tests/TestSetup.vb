Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the program's start does before the tests run: the test database copied to DBS\ as
''' FrmLogin.TestDBCreate does, a fresh options file (gCfg) and the options loaded (Option_Check).
''' All tests share that database, as the program shares its one connection.
''' </summary>
Public Module TestSetup
    Private m_bReady As Boolean

    Public Sub Ready()
        If m_bReady Then Return
        m_bReady = True
        Directory.CreateDirectory(APP_Path & "\DBS")
        File.Copy(APP_Path & "\TestDBS\dbMain.sdf", APP_Path & "\DBS\dbMain.sdf", True)
        File.Delete(APP_Path & "\DBS\AppConfig.xml")
        gCfg = New XmlConfig(APP_Path & "\DBS\AppConfig.xml")
        gCfg.WriteXml(Nothing)
        Option_Check()
    End Sub

    ''' <summary>
    ''' Runs the action; a message box it shows is closed by a timer that runs in the box's own
    ''' message loop. Tells whether one was shown.
    ''' </summary>
    Public Function ClosingMessageBoxes(ByVal action As Action) As Boolean
        Dim bBox As Boolean = False
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                     If f.GetType.Name = "MessageBoxForm" Then
                                         bBox = True
                                         f.Close()
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            action()
        Finally
            tmr.Dispose()
        End Try
        Return bBox
    End Function

    ''' <summary>
    ''' What the printer stand-ins append to PrinterOut.txt while the action runs.
    ''' </summary>
    Public Function Printed(ByVal action As Action) As String
        Dim sFile As String = Path.Combine(APP_Path, "PrinterOut.txt")
        Dim nStart As Long = If(File.Exists(sFile), New FileInfo(sFile).Length, 0)
        action()
        Using fs As New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            fs.Seek(nStart, SeekOrigin.Begin)
            Return New StreamReader(fs, System.Text.Encoding.UTF8).ReadToEnd()
        End Using
    End Function
End Module
