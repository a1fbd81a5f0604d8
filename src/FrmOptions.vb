''' <summary>
''' 환경설정: the local options (DBS\AppConfig.xml) with their current values. 저장 writes them with
''' SetOptionValue and reloads the *_Opt globals (Option_Check), so open screens follow.
''' </summary>
Public Class FrmOptions
    ''' <summary>
    ''' The options the program reads through GetOptionValue and Option_Check, with the defaults
    ''' they are read with. The login, screen and licence keys are set on their own screens.
    ''' </summary>
    Private ReadOnly m_sOptions(,) As String = { _
        {"Printer", "0"}, {"CmbPda", "0"}, {"SetPort", "1"}, {"BaudRate", "0"}, {"SetProtcol", "0"}, _
        {"CardKind", "0"}, {"EquitMent", "0"}, {"DanNO", ""}, {"AccountNum", ""}, _
        {"ActiveSKComIP", "192.168.55.100"}, {"ActiveSKComIP_WM", "169.254.2.2"}, _
        {"PrtBold", "False"}, {"PrtBlank", "3"}, {"PrintTitle", "거래명세표"}, {"PrintMemo", ""}, _
        {"PrintPageNum", "1"}, {"PrintBarcodeNot", "False"}, {"PrintDivLine", "False"}, _
        {"PrintDangaNot", "False"}, {"PrintQutNot", "False"}, {"PrintNormNot", "False"}, _
        {"PrintPreviewUse", "False"}, {"PrintSpaceLine", "False"}, _
        {"ChkAT970Prt_Title", "True"}, {"ChkAT970Prt_Time", "True"}, {"ChkAT970Prt_Give", "True"}, _
        {"ChkAT970Prt_Recive", "True"}, {"ChkAT970Prt_Sale1", "True"}, {"ChkAT970Prt_Sale2", "True"}, _
        {"ChkAT970Prt_Sale3", "True"}, {"ChkAT970Prt_Sale4", "True"}, {"ChkAT970Prt_BuyT1", "True"}, _
        {"ChkAT970Prt_BuyT2", "True"}, {"ChkAT970Prt_Total", "True"}, {"ChkAT970Prt_Remo", "True"}, _
        {"ChkAT970Prt_Omisu", "True"}, {"ChkAT970Prt_Nmisu", "True"}, {"ChkAT970Prt_Bank", "True"}, _
        {"ChkAT970Prt_Memo", "True"}, {"ChkAT970Prt_Sign", "True"}, _
        {"chkSysBigo1", "True"}, {"chkSysBigo2", "True"}, {"chkUsrBigo1", "False"}, {"txtUsrBigo1", ""}, _
        {"chkUsrBigo2", "False"}, {"txtUsrBigo2", ""}, {"chkUsrBigo3", "False"}, {"txtUsrBigo3", ""}, _
        {"KeyBoardView", "False"}, {"KeyNumView", "False"}, {"KeyNumEnterSave", "False"}, _
        {"ChkStartNum", "False"}, {"ChkBoxFirst", "False"}, {"ChkHideAmt", "False"}, _
        {"ChkMibulUse", "False"}, {"ChkSeqInputPrice", "True"}, {"ChkStarOpt", "True"}, _
        {"chkHidebtnNew", "False"}, _
        {"SelectBarcode", "True"}, {"SelectProd", "True"}, {"SelectNorm", "False"}, _
        {"SelectPcode", "True"}, {"SelectPcode2", "False"}, {"SelectCname", "True"}, _
        {"SelectCcode", "False"}, {"SelectProdQuc", "False"}, {"SelectInJego", "False"}, _
        {"SelectBoxUse", "True"}, {"SelectBoxSave", "False"}, {"SelectPiceSave", "False"}, _
        {"SelectBoxAutoCalc", "False"}, {"SelectQntUse", "False"}, {"SelectCusPro", "False"}, _
        {"SelectCusDC", "False"}, {"SelectPclDC", "False"}, {"SelectSpePriceNow", "False"}, _
        {"SelectStartSave", "False"}, {"SelectMeltypNO", "False"}, {"SelectMultyPro", "False"}, _
        {"SelectStockMsg", "False"}, {"SelectGongOfficeCode", "0"}, {"SelectMyStore", "0"}, _
        {"SelectMyStoreCode", "1"}, {"SelectDCGubun", "0"}, {"SelectDCKind", "0"}, _
        {"iCmbArrInput", "0"}, {"iProdLine", "0"}, {"iCustLine", "0"}, _
        {"BasicNum", "0"}, {"SilsaBasicNum", "0"}}

    Private m_table As DataTable

    Private Sub FrmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)

        '폼 로드
        FormInit(Me)

        m_table = New DataTable("options")
        m_table.Columns.Add(New DataColumn("code", GetType(String)))
        m_table.Columns.Add(New DataColumn("detail", GetType(String)))
        For i As Integer = 0 To m_sOptions.GetLength(0) - 1
            m_table.Rows.Add(m_sOptions(i, 0), GetOptionValue(m_sOptions(i, 0), m_sOptions(i, 1)))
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
