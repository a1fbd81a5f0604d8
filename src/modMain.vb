Imports System.IO
Imports System.Data.SqlServerCe

Module modMain

#Region "Variable"
    ''' <summary>
    ''' The folder of the running program; DBS\, FormIni\, Options\ and TestDBS\ sit below it.
    ''' </summary>
    Public APP_Path As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    Public gCfg As XmlConfig

    Public g_sVersion As String = "Ver. " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString(3)
    Public g_sPDAUpVer As String = g_sVersion
    Public g_sProjectName As String = "TORLAREX"

    '====== 로그인 사용자 / 사업장
    Public g_sUserId As String = ""
    Public g_sUsernm As String = ""
    Public g_sUserhp As String = ""
    Public g_sUsercode As String = ""
    Public g_nOcode As Long = 0
    Public g_sOname As String = ""
    Public g_DBver As String = "001"

    '====== 화면
    Public g_iOS As Integer = 0
    Public g_iPicel As Integer = 0
    Public g_iOSX As Integer = 0
    Public g_iOSY As Integer = 0
    Public g_dMulty As Double = 1

    Public g_nTimerTime As Integer = 1000
    Public g_nMaxLine As Integer = 1000
    Public g_iWonDecNum As Integer = 0
    Public g_iPriDecNum As Integer = 0
    Public g_RowCount As Integer = 0

    '====== 숫자판 (FrmNum / FrmNumInput)
    Public g_sNum As String = ""
    Public g_bNumView As Boolean = True
    Public g_sSaveClick As String = "0"
    Public g_sBigo As String = ""

    Public g_bPriceChang As Boolean = True
    Public g_bUseBCode6 As Boolean = True
    Public g_sBuySale As String = "0"
    Public g_sSaveErrorMsg As String = "저장중 오류가 발생했습니다."
    Public g_bInternet As Boolean = False

    '====== 프린터
    Public g_iAT970Speed As Integer = 0
    Public g_iAT970Strobe1 As Integer = 0
    Public g_iAT970Strobe2 As Integer = 0
    Public print As PrinterDLL_Net.Printer
    Public dllPrinter As M3PosDllNet.M3PosPrinterNet
    Public dllMsr As M3PosDllNet.M3PosMsrNet

    Public Traderdt As New DataTable

    ''' <summary>
    ''' Added to the STM printers' bold base value 2000: 2002 is bold, 2000 normal.
    ''' </summary>
    Public Enum PrintFont
        한글강조해제 = 0
        한글강조선택 = 2
    End Enum
#End Region

#Region "Options"
    Public CmbPda_Opt As Integer
    Public KeyBoardView_Opt, KeyNumView_Opt, KeyNumEnterSave_Opt, ChkStartNum_Opt As String
    Public ChkAT970Prt_Title_Opt, ChkAT970Prt_Time_Opt, ChkAT970Prt_Give_Opt, ChkAT970Prt_Recive_Opt As String
    Public ChkAT970Prt_Sale1_Opt, ChkAT970Prt_Sale2_Opt, ChkAT970Prt_Sale3_Opt, ChkAT970Prt_Sale4_Opt As String
    Public ChkAT970Prt_BuyT1_Opt, ChkAT970Prt_BuyT2_Opt, ChkAT970Prt_Total_Opt, ChkAT970Prt_Remo_Opt As String
    Public ChkAT970Prt_Omisu_Opt, ChkAT970Prt_Nmisu_Opt, ChkAT970Prt_Bank_Opt, ChkAT970Prt_Memo_Opt, ChkAT970Prt_Sign_Opt As String
    Public OPT_PrtBold, OPT_PrtBlank As String
    Public PrintBarcodeNot_Opt, PrintDivLine_Opt, PrintDangaNot_Opt, PrintQutNot_Opt, PrintPreviewUse_Opt As String
    Public PrintPageNum_Opt, PrintMemo_Opt, PrintTitle_Opt As String
    Public PrintNormNot_Opt, SelectBoxAutoCalc_Opt, SelectCusPro_Opt As Boolean
    Public SelectBarcode_Opt, SelectProd_Opt, SelectNorm_Opt, SelectPcode_Opt, SelectPcode2_Opt As String
    Public SelectCname_Opt, SelectCcode_Opt, SelectProdQuc_Opt, SelectInJego_Opt As String
    Public SelectBoxUse_Opt, SelectBoxSave_Opt, SelectPiceSave_Opt, SelectQntUse_Opt As String
    Public SelectCusDC_Opt, SelectPclDC_Opt, SelectSpePriceNow_Opt, SelectStartSave_Opt As String
    Public SelectMeltypNO_Opt, SelectMultyPro_Opt, SelectStockMsg_Opt As String
    Public SelectGongOfficeCode_Opt, SelectMyStore_Opt, SelectMyStoreCode_Opt As Integer
    Public SelectDCGubun_Opt, SelectDCKind_Opt, iCmbArrInput_Opt, iProdLine_Opt, iCustLine_Opt As Integer
    Public BasicNum_Opt, SilsaBasicNum_Opt As Double
    Public OPT_PC_iDCType As Integer

    ''' <summary>
    ''' The local options 환경설정 (FrmOptions) shows, with the defaults the program reads them
    ''' with: GetOptionValue without a default takes it from here. The login, screen and licence
    ''' keys are set on their own screens.
    ''' </summary>
    Public ReadOnly g_sOptions(,) As String = { _
        {"Printer", "0"}, {"CmbPda", "0"}, {"SetPort", "1"}, {"BaudRate", "0"}, {"SetProtcol", "0"}, _
        {"CardKind", "0"}, {"EquitMent", "0"}, {"DanNO", ""}, {"AccountNum", ""}, _
        {"ActiveSKComIP", "192.168.55.100"}, {"ActiveSKComIP_WM", "169.254.2.2"}, _
        {"PrtBold", "False"}, {"PrtBlank", "3"}, {"PrintTitle", "거래명세표"}, {"PrintMemo", ""}, _
        {"PrintPageNum", "1"}, {"PrintBarcodeNot", "False"}, {"PrintDivLine", "False"}, _
        {"PrintDangaNot", "False"}, {"PrintQutNot", "False"}, {"PrintNormNot", "False"}, _
        {"PrintPreviewUse", "False"}, {"PrintSpaceLine", "False"}, _
        {"ChkAT970Prt_Title", "True"}, {"ChkAT970Prt_Time", "True"}, {"ChkAT970Prt_Give", "True"}, _
        {"ChkAT970Prt_Recive", "True"}, {"ChkAT970Prt_Sale1", "True"}, {"ChkAT970Prt_Sale2", "True"}, _
        {"ChkAT970Prt_Sale3", "True"}, {"ChkAT970Prt_Sale4", "False"}, {"ChkAT970Prt_BuyT1", "True"}, _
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

    ''' <summary>
    ''' Loads every *_Opt and OPT_* global from the local options, each under its own name
    ''' without the _Opt / OPT_ part.
    ''' </summary>
    Public Sub Option_Check()
        CmbPda_Opt = Val(GetOptionValue("CmbPda"))
        KeyBoardView_Opt = GetOptionValue("KeyBoardView")
        KeyNumView_Opt = GetOptionValue("KeyNumView")
        KeyNumEnterSave_Opt = GetOptionValue("KeyNumEnterSave")
        ChkStartNum_Opt = GetOptionValue("ChkStartNum")

        ChkAT970Prt_Title_Opt = GetOptionValue("ChkAT970Prt_Title")
        ChkAT970Prt_Time_Opt = GetOptionValue("ChkAT970Prt_Time")
        ChkAT970Prt_Give_Opt = GetOptionValue("ChkAT970Prt_Give")
        ChkAT970Prt_Recive_Opt = GetOptionValue("ChkAT970Prt_Recive")
        ChkAT970Prt_Sale1_Opt = GetOptionValue("ChkAT970Prt_Sale1")
        ChkAT970Prt_Sale2_Opt = GetOptionValue("ChkAT970Prt_Sale2")
        ChkAT970Prt_Sale3_Opt = GetOptionValue("ChkAT970Prt_Sale3")
        ChkAT970Prt_Sale4_Opt = GetOptionValue("ChkAT970Prt_Sale4")
        ChkAT970Prt_BuyT1_Opt = GetOptionValue("ChkAT970Prt_BuyT1")
        ChkAT970Prt_BuyT2_Opt = GetOptionValue("ChkAT970Prt_BuyT2")
        ChkAT970Prt_Total_Opt = GetOptionValue("ChkAT970Prt_Total")
        ChkAT970Prt_Remo_Opt = GetOptionValue("ChkAT970Prt_Remo")
        ChkAT970Prt_Omisu_Opt = GetOptionValue("ChkAT970Prt_Omisu")
        ChkAT970Prt_Nmisu_Opt = GetOptionValue("ChkAT970Prt_Nmisu")
        ChkAT970Prt_Bank_Opt = GetOptionValue("ChkAT970Prt_Bank")
        ChkAT970Prt_Memo_Opt = GetOptionValue("ChkAT970Prt_Memo")
        ChkAT970Prt_Sign_Opt = GetOptionValue("ChkAT970Prt_Sign")

        OPT_PrtBold = GetOptionValue("PrtBold")
        OPT_PrtBlank = GetOptionValue("PrtBlank")
        PrintBarcodeNot_Opt = GetOptionValue("PrintBarcodeNot")
        PrintDivLine_Opt = GetOptionValue("PrintDivLine")
        PrintDangaNot_Opt = GetOptionValue("PrintDangaNot")
        PrintQutNot_Opt = GetOptionValue("PrintQutNot")
        PrintPreviewUse_Opt = GetOptionValue("PrintPreviewUse")
        PrintPageNum_Opt = GetOptionValue("PrintPageNum")
        PrintMemo_Opt = GetOptionValue("PrintMemo")
        PrintTitle_Opt = GetOptionValue("PrintTitle")
        PrintNormNot_Opt = CBool(GetOptionValue("PrintNormNot"))
        SelectBoxAutoCalc_Opt = CBool(GetOptionValue("SelectBoxAutoCalc"))
        SelectCusPro_Opt = CBool(GetOptionValue("SelectCusPro"))

        SelectBarcode_Opt = GetOptionValue("SelectBarcode")
        SelectProd_Opt = GetOptionValue("SelectProd")
        SelectNorm_Opt = GetOptionValue("SelectNorm")
        SelectPcode_Opt = GetOptionValue("SelectPcode")
        SelectPcode2_Opt = GetOptionValue("SelectPcode2")
        SelectCname_Opt = GetOptionValue("SelectCname")
        SelectCcode_Opt = GetOptionValue("SelectCcode")
        SelectProdQuc_Opt = GetOptionValue("SelectProdQuc")
        SelectInJego_Opt = GetOptionValue("SelectInJego")
        SelectBoxUse_Opt = GetOptionValue("SelectBoxUse")
        SelectBoxSave_Opt = GetOptionValue("SelectBoxSave")
        SelectPiceSave_Opt = GetOptionValue("SelectPiceSave")
        SelectQntUse_Opt = GetOptionValue("SelectQntUse")
        SelectCusDC_Opt = GetOptionValue("SelectCusDC")
        SelectPclDC_Opt = GetOptionValue("SelectPclDC")
        SelectSpePriceNow_Opt = GetOptionValue("SelectSpePriceNow")
        SelectStartSave_Opt = GetOptionValue("SelectStartSave")
        SelectMeltypNO_Opt = GetOptionValue("SelectMeltypNO")
        SelectMultyPro_Opt = GetOptionValue("SelectMultyPro")
        SelectStockMsg_Opt = GetOptionValue("SelectStockMsg")

        SelectGongOfficeCode_Opt = Val(GetOptionValue("SelectGongOfficeCode"))
        SelectMyStore_Opt = Val(GetOptionValue("SelectMyStore"))
        SelectMyStoreCode_Opt = Val(GetOptionValue("SelectMyStoreCode"))
        SelectDCGubun_Opt = Val(GetOptionValue("SelectDCGubun"))
        SelectDCKind_Opt = Val(GetOptionValue("SelectDCKind"))
        iCmbArrInput_Opt = Val(GetOptionValue("iCmbArrInput"))
        iProdLine_Opt = Val(GetOptionValue("iProdLine"))
        iCustLine_Opt = Val(GetOptionValue("iCustLine"))
        BasicNum_Opt = Val(GetOptionValue("BasicNum"))
        SilsaBasicNum_Opt = Val(GetOptionValue("SilsaBasicNum"))
        OPT_PC_iDCType = Val(GetOptionValue_PC("iDCType", "0"))
    End Sub

    Public Function GetOptionValue(ByVal sKey As String, Optional ByVal sDefault As Object = Nothing) As String
        For i As Integer = 0 To g_sOptions.GetLength(0) - 1
            If sDefault Is Nothing AndAlso g_sOptions(i, 0) = sKey Then sDefault = g_sOptions(i, 1)
        Next
        Return gCfg.GetData(sKey, CStr(sDefault))
    End Function

    Public Sub SetOptionValue(ByVal sKey As String, ByVal sValue As Object)
        gCfg.SetData(sKey, CStr(sValue))
    End Sub

    ''' <summary>
    ''' An option the PC program sends in the options table (code, detail).
    ''' </summary>
    Public Function GetOptionValue_PC(ByVal sKey As String, ByVal sDefault As Object) As String
        Dim sValue As String = GetSqlValue("SELECT detail FROM options WHERE code = @p0", sKey)
        If sValue = "" Then Return CStr(sDefault)
        Return sValue
    End Function
#End Region

    ''' <summary>
    ''' When the login ends the program in its Load (Application.Exit disposes it), Mono's
    ''' Application.Run still sets the disposed form's menu and throws; the program has ended.
    ''' </summary>
    Public Sub Main()
        Dim frm As Form = FrmLogin
        Try
            Application.Run(frm)
        Catch ex As NullReferenceException When frm.IsDisposed
        End Try
    End Sub

    Public Function GetRegeditValue(ByVal sName As String, ByVal sDefault As String) As String
        Return Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & g_sProjectName).GetValue(sName, sDefault).ToString
    End Function

    Public Sub SetRegeditValue(ByVal sName As String, ByVal sValue As String)
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & g_sProjectName).SetValue(sName, sValue)
    End Sub

    ''' <summary>
    ''' Sizes the form to the PDA screen of the chosen resolution (g_iPicel): 240 by 296 scaled by
    ''' g_dMulty, less the bars g_iOSY takes off. The PDA's Tahoma, at 8 points: here a text
    ''' shows in a control of the PDA's 21-pixel height only up to that size. A click on a screen's
    ''' text box goes through PadClickFilter.
    ''' </summary>
    Public Sub FormInit(ByVal frm As Form)
        frm.ClientSize = New Size(CInt(240 * g_dMulty), CInt(296 * g_dMulty) + g_iOSY)
        frm.Font = New Font("Tahoma", 8.0!, FontStyle.Regular)
        FitFonts(frm)
        Application.RemoveMessageFilter(m_PadClick)
        Application.AddMessageFilter(m_PadClick)
    End Sub

    Private Sub FitFonts(ByVal parent As Control)
        For Each c As Control In parent.Controls
            If c.Height <= 21 AndAlso c.Font.Size > 8 Then c.Font = New Font(c.Font.FontFamily, 8.0!, c.Font.Style)
            If TypeOf c Is DataGrid Then AddHandler c.Enter, AddressOf Grid_EnterLeave : AddHandler c.Leave, AddressOf Grid_EnterLeave
            FitFonts(c)
        Next
    End Sub

    ''' <summary>
    ''' After a DataGrid raises Enter or Leave, Mono's grid edits its current cell or ends the edit of
    ''' its list, and throws when no list is bound (also after a screen unbinds its list): the click
    ''' that moved the focus was lost. A grid with no list gets an empty table view first: Mono keeps
    ''' the screen's column styles for a table, not for other lists.
    ''' </summary>
    Private Sub Grid_EnterLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim DG As DataGrid = CType(sender, DataGrid)
        If DG.DataSource Is Nothing Then DG.DataSource = New DataView(New DataTable) With {.AllowNew = False}
    End Sub

    Private ReadOnly m_PadClick As New PadClickFilter

    ''' <summary>
    ''' Mono focuses a clicked text box twice in one mouse-down, then captures the mouse for it: a
    ''' box whose GotFocus opens the number pad (FrmNum) and moves the focus on opened it again and
    ''' took the next clicks. With the pad on, the click focuses the box first, and is done when the
    ''' focus moved on.
    ''' </summary>
    Private Class PadClickFilter
        Implements IMessageFilter

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If m.Msg <> &H201 OrElse KeyNumView_Opt <> "True" Then Return False '&H201 WM_LBUTTONDOWN
            Dim box As TextBox = TryCast(Control.FromHandle(m.HWnd), TextBox)
            If box Is Nothing OrElse box.Focused OrElse Not box.CanFocus Then Return False
            box.Focus()
            Return Not box.Focused
        End Function
    End Class

    ''' <summary>
    ''' Checks the maker's hosts; without bCheck it returns the last result.
    ''' </summary>
    Public Function InternetConn(ByVal bCheck As Boolean, ByVal bBugVerCheck As Boolean) As Boolean
        If Not bCheck Then Return g_bInternet
        Return ModDownLoad.PdaConnection("http://was.vendor.example/", "http://vendor-site.example/", bBugVerCheck)
    End Function

    ''' <summary>
    ''' 데이터백업: a copy of the database beside it. A failure is raised to the caller.
    ''' </summary>
    Public Sub SaveDate()
        File.Copy(APP_Path & "\DBS\dbMain.sdf", APP_Path & "\DBS\dbMain_" & Format(Now, "yyyyMMdd") & ".sdf", True)
    End Sub

    ''' <summary>
    ''' MC-8800p: raises the printer's state when it is not ready, so the test print stops.
    ''' </summary>
    Public Sub CheckStatus()
        If dllPrinter.Get_Status_Printer() <> M3PosDllNet.M3PosPrinterNet.STATUS_READY Then
            Throw New Exception("MC-8800p 프린터 상태를 확인하세요." & vbCrLf & dllPrinter.Get_POSError_Printer())
        End If
    End Sub

    Public Function DataFormatChange(ByVal sDate As String) As String
        Return Format(CDate(sDate), "yyyy-MM-dd")
    End Function

    Public Function RPad(ByVal sText As String, ByVal nLen As Integer) As String
        Return HLeft(sText, nLen, False)
    End Function

    Public Function RPadi(ByVal sText As String, ByVal nLen As Integer) As String
        Return Left(sText, nLen).PadRight(nLen)
    End Function

#Region "Grid column widths (APP_Path\FormIni)"
    ''' <summary>
    ''' Reads the width saved by SetColWD: lines "A01=40", where the key is a letter and the
    ''' column number.
    ''' </summary>
    Public Function ColWithIni(ByVal sFile As String, ByVal sKey As String, ByVal nDefault As Integer) As Integer
        Dim sPath As String = APP_Path & "\FormIni\" & sFile
        If Not File.Exists(sPath) Then Return nDefault
        For Each sLine As String In File.ReadAllLines(sPath)
            Dim sPart() As String = Split(sLine, "=")
            If sPart.Length = 2 AndAlso Mid(sPart(0), 2) = sKey Then Return CInt(Val(sPart(1)))
        Next
        Return nDefault
    End Function

    Public Function GetRecentColWD1(ByVal sFile As String, ByVal sKey As String, ByVal nDefault As Integer) As Integer
        Return ColWithIni(sFile, sKey, nDefault)
    End Function

    Public Sub SetColWD(ByVal sFile As String, ByVal sLines() As String)
        File.WriteAllLines(APP_Path & "\FormIni\" & sFile, sLines)
    End Sub

    Public Sub FileDelete(ByVal sFile As String)
        If File.Exists(APP_Path & "\FormIni\" & sFile) Then File.Delete(APP_Path & "\FormIni\" & sFile)
    End Sub
#End Region

    Public Function PcodeToBcode(ByVal sPcode As String) As String
        Return GetSqlValue("SELECT bcode FROM product_m WHERE code = @p0", sPcode)
    End Function

#Region "재고"
    ''' <summary>
    ''' Adds dQnt (negative takes out) to the stock of the product in warehouse scode.
    ''' </summary>
    Public Sub UpdateCurnInvnQnt(ByVal sPcode As String, ByVal dQnt As Double, ByVal scode As Object)
        If GetSqlValue("SELECT COUNT(*) FROM invn_real WHERE pcode = @p0 AND scode = @p1", sPcode, Val(scode)) = "0" Then
            SqlExecute("INSERT INTO invn_real (pcode, scode, qnt) VALUES (@p0, @p1, 0)", sPcode, Val(scode))
        End If
        SqlExecute("UPDATE invn_real SET qnt = qnt + @p0 WHERE pcode = @p1 AND scode = @p2", dQnt, sPcode, Val(scode))
    End Sub

    ''' <summary>
    ''' Moves dQnt from warehouse nOut to nIn; a negative dQnt reverses the move.
    ''' </summary>
    Public Sub UpdateMoveInvnQnt(ByVal nOut As Object, ByVal nIn As Object, ByVal dQnt As Double, ByVal sPcode As String)
        UpdateCurnInvnQnt(sPcode, -dQnt, nOut)
        UpdateCurnInvnQnt(sPcode, dQnt, nIn)
    End Sub
#End Region

#Region "입금 / 출금"
    ''' <summary>
    ''' Sums price + dc of the customer's rows in receive or payment under sWhere; dPrice and dDC
    ''' get the two parts.
    ''' </summary>
    Private Function MoneySum(ByVal sTable As String, ByVal sWhere As String, ByRef dPrice As Double, ByRef dDC As Double, ByVal ParamArray values() As Object) As Double
        Dim rd As SqlCeDataReader = Nothing
        dPrice = 0 : dDC = 0
        Try
            If GetSqlReader("SELECT SUM(price), SUM(dc) FROM " & sTable & " WHERE ccode = @p0 AND " & sWhere, rd, values) AndAlso rd.Read() Then
                dPrice = Val(rd(0).ToString)
                dDC = Val(rd(1).ToString)
            End If
        Finally
            If rd IsNot Nothing Then rd.Close()
        End Try
        Return dPrice + dDC
    End Function

    ''' <summary>
    ''' 당일 입금액
    ''' </summary>
    Public Function NowInputPrice(ByVal sCcode As String) As Double
        Return MoneySum("receive", "dealdate = @p1", 0, 0, sCcode, Format(Now, "yyyy-MM-dd"))
    End Function

    ''' <summary>
    ''' 당일 출금액
    ''' </summary>
    Public Function NowPayPrice(ByVal sCcode As String) As Double
        Return MoneySum("payment", "dealdate = @p1", 0, 0, sCcode, Format(Now, "yyyy-MM-dd"))
    End Function

    Public Function NowInputPrice2(ByVal sCcode As String, ByRef dPrice As Double, ByRef dDC As Double) As Double
        Return MoneySum("receive", "dealdate = @p1", dPrice, dDC, sCcode, Format(Now, "yyyy-MM-dd"))
    End Function

    ''' <summary>
    ''' Received on the slips before nSeq.
    ''' </summary>
    Public Function NowInputPriceSeq(ByVal sCcode As String, ByVal nSeq As Integer, ByRef dPrice As Double, ByRef dDC As Double) As Double
        Return MoneySum("receive", "seq < @p1", dPrice, dDC, sCcode, nSeq)
    End Function

    Public Function NowInputPriceSeqNow(ByVal sCcode As String, ByVal nSeq As Integer, ByRef dPrice As Double, ByRef dDC As Double) As Double
        Return MoneySum("receive", "seq = @p1", dPrice, dDC, sCcode, nSeq)
    End Function

    Public Function NowInputPriceSeqMulti(ByVal sCcode As String, ByVal nSeqMin As Integer, ByVal nSeqMax As Integer, ByRef dPrice As Double, ByRef dDC As Double) As Double
        Return MoneySum("receive", "seq BETWEEN @p1 AND @p2", dPrice, dDC, sCcode, nSeqMin, nSeqMax)
    End Function
#End Region

End Module

''' <summary>
''' The id the registration calls send as the device's "mac": the first network card's address.
''' </summary>
Public Class DeviceManager
    Public Shared Function GetDeviceID() As String
        For Each nic As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If nic.NetworkInterfaceType <> System.Net.NetworkInformation.NetworkInterfaceType.Loopback Then Return nic.GetPhysicalAddress().ToString()
        Next
        Return Environment.MachineName
    End Function
End Class
