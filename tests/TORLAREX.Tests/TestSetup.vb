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
    ''' message loop, or answered with its button sAnswer ("Yes", "No") where it has one. Tells
    ''' whether one was shown.
    ''' </summary>
    Public Function ClosingMessageBoxes(ByVal action As Action, Optional ByVal sAnswer As String = "") As Boolean
        Dim bBox As Boolean = False
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                     If f.GetType.Name = "MessageBoxForm" Then
                                         bBox = True
                                         Dim btn As System.Windows.Forms.Button = f.Controls.OfType(Of System.Windows.Forms.Button).FirstOrDefault(Function(b) b.Text = sAnswer)
                                         If btn Is Nothing Then f.Close() Else btn.PerformClick()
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
    ''' The main menu (FrmMain2) as the login opens it, with the option CmbPda: 2 opens the AT970,
    ''' 3 the MC-8800p.
    ''' </summary>
    Public Function MainMenu(ByVal nPda As Integer) As FrmMain2
        SetOptionValue("CmbPda", nPda)
        Dim frm As New FrmMain2
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' 종료, answered Yes: the main menu closes its printer, keeps the options and ends the program
    ''' (Application.Exit closes every form). The quit that leaves is taken, as the program's loop
    ''' takes it, so the next dialog shows.
    ''' </summary>
    Public Sub CloseMainMenu(ByVal frm As FrmMain2)
        ClosingMessageBoxes(Sub() frm.MenuItem_Close.PerformClick(), "Yes")
        System.Windows.Forms.Application.DoEvents()
        SetOptionValue("CmbPda", 0)
    End Sub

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
