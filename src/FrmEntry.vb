' Holds the field side of a Windows form: grid column index constants, per-form editing state, and
' native printer entry points in Porti_IrDA.dll. The constants fix cell positions for several
' grids, so any grid using them must keep its columns in the same order. The native functions are
' Shared and need no form instance. The DLL is loaded only when one of them is first called, and a
' missing DLL or export raises an exception at that call.
Imports System.Runtime.InteropServices.Marshal ' Need this to translate unmanaged memory references.
Imports System.Runtime.InteropServices          ' Need this to get access to unmanaged code.
Imports M3PosDllNet.M3PosDll

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to this menu's events.
    ''' </summary>
    Private mainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses; replacing a
    ''' control object moves those handlers to the new one.
    ''' </summary>
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents chkAlias As System.Windows.Forms.CheckBox
    Friend WithEvents CmbBigo As System.Windows.Forms.ComboBox
    Friend WithEvents BtnNew As System.Windows.Forms.Button
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents BtnMemo As System.Windows.Forms.Button
    Friend WithEvents pnlMemo As System.Windows.Forms.Panel
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents btnMemoCancel As System.Windows.Forms.Button
    Friend WithEvents btnMemoOk As System.Windows.Forms.Button
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Column positions 0 to 6 in one grid; each constant is used as a cell index, so reordering
    ''' grid columns means renumbering these.
    ''' </summary>
    Private Const COL_Mcode As Integer = 0
    Private Const COL_Mname As Integer = 1
    Private Const COL_Mguguc As Integer = 2
    Private Const COL_Mdanga As Integer = 3
    Private Const COL_MBoxqnt As Integer = 4
    Private Const COL_Mqnt As Integer = 5
    Private Const COL_Mjego As Integer = 6

    ''' <summary>
    ''' The unary plus has no effect, so +2 is simply 2; the values run 0 to 4 without gaps.
    ''' </summary>
    Private Const COL_R코드 As Integer = 0
    Private Const COL_R입금일자 As Integer = 1
    Private Const COL_R입금액 As Integer = +2
    Private Const COL_R할인액 As Integer = +3
    Private Const COL_R결제방법 As Integer = +4

    ''' <summary>
    ''' Contiguous positions 0 to 15 for one grid layout.
    ''' </summary>
    Private Const COL_선택 As Integer = 0
    Private Const COL_상품명 As Integer = +1
    Private Const COL_규격 As Integer = +2
    Private Const COL_박스 As Integer = +3
    Private Const COL_낱개 As Integer = +4
    Private Const COL_총수량 As Integer = +5
    Private Const COL_단가 As Integer = +6
    Private Const COL_할인액 As Integer = +7
    Private Const COL_합계 As Integer = +8
    Private Const COL_창고 As Integer = +9
    Private Const COL_일자 As Integer = +10
    Private Const COL_상품코드 As Integer = 11
    Private Const COL_거래코드 As Integer = 12
    Private Const COL_공급가액 As Integer = 13
    Private Const COL_부가세 As Integer = 14
    Private Const COL_순번 As Integer = 15

    ''' <summary>
    ''' Same layout as the set above, shifted by one to fit COL_전표2 at 1; index 17 is skipped and
    ''' COL_할인율2 sits at 18, so that grid needs at least 19 columns.
    ''' </summary>
    Private Const COL_선택2 As Integer = 0
    Private Const COL_전표2 As Integer = 1
    Private Const COL_상품명2 As Integer = +2
    Private Const COL_규격2 As Integer = +3
    Private Const COL_박스2 As Integer = +4
    Private Const COL_낱개2 As Integer = +5
    Private Const COL_총수량2 As Integer = +6
    Private Const COL_단가2 As Integer = +7
    Private Const COL_할인액2 As Integer = +8
    Private Const COL_합계2 As Integer = +9
    Private Const COL_창고2 As Integer = +10
    Private Const COL_일자2 As Integer = +11
    Private Const COL_상품코드2 As Integer = 12
    Private Const COL_거래코드2 As Integer = 13
    Private Const COL_공급가액2 As Integer = 14
    Private Const COL_부가세2 As Integer = 15
    Private Const COL_순번2 As Integer = 16
    Private Const COL_할인율2 As Integer = 18

    ''' <summary>
    ''' Positions 0 to 3 for a fourth grid.
    ''' </summary>
    Private Const COL_I입금코드 As Integer = 0
    Private Const COL_I입금일자 As Integer = +1
    Private Const COL_I입금액 As Integer = +2
    Private Const COL_I할인액 As Integer = +3


    Private m_iCusProGubun As Integer
    Private m_iPricenm As Integer '2015-06-02 현재 단가번호

    Public m_sTranBuySale As Integer    '-거래형태구분 (1:매출, 2:매입-매출취소, 3:매출-매입취소)

    Private m_RowCount2 As Integer

    ''' <summary>
    ''' Instance fields start at 0 until assigned, so a comparison with these before their first
    ''' assignment sees 0.
    ''' </summary>
    Private m_OldQnt As Double
    Private m_OldBoxQnt As Double
    Private m_OldPiceQnt As Double
    Private m_OldCode As Long
    Private m_OldDC As Double

    Private m_dDanga As Double

    Private m_iTaxmode As Integer '2016-05-25 전표출력 부가세설정
    Private m_seq As Integer
    Private m_y As Integer


#Region "라벨마법사"

    '-라벨마법사출력
    '----------------------------------------------------------------------------
    <DllImport("Porti_IrDA.dll", EntryPoint:="InitPrinter")> _
    Public Shared Function InitPrinter(ByVal sPortName As String, ByVal BaudRate As Int32, ByVal Protocol As Boolean) As Integer
    End Function
    ''' <summary>
    ''' Only a pointer to the first byte reaches the native side, so Length carries the count that
    ''' the code passes in.
    ''' </summary>
    <DllImport("Porti_IrDA.dll", EntryPoint:="ControlCommand")> _
    Public Shared Function ControlCommand(ByVal Cmd() As Byte, ByVal Length As Integer) As Integer
    End Function
    ''' <summary>
    ''' With no CharSet given, strData is marshaled as an ANSI string and each Boolean as a 4-byte
    ''' Win32 BOOL.
    ''' </summary>
    <DllImport("Porti_IrDA.dll", EntryPoint:="SaveSpool")> _
    Public Shared Function SaveSpool(ByVal strData As String, ByVal FontValue As Integer, ByVal Emphasis As Boolean) As Integer
    End Function
    <DllImport("Porti_IrDA.dll", EntryPoint:="PrintSpool")> _
    Public Shared Function PrintSpool(ByVal Delete_Spool As Boolean) As Integer
    End Function
    ''' <summary>
    ''' CardRead and CardCancel are Subs, so the native result, if any, is never seen here.
    ''' </summary>
    <DllImport("Porti_IrDA.dll", EntryPoint:="CardRead")> _
    Public Shared Sub CardRead(ByVal Track2 As Boolean)
    End Sub
    <DllImport("Porti_IrDA.dll", EntryPoint:="CardCancel")> _
    Public Shared Sub CardCancel()
    End Sub
    <DllImport("Porti_IrDA.dll", EntryPoint:="ClosePrinter")> _
    Public Shared Function ClosePrinter() As Boolean
    End Function

    ''' <summary>
    ''' A Declare without Alias looks up an export named exactly Close_Printer, which is separate
    ''' from the ClosePrinter entry point above.
    ''' </summary>
    Declare Function Close_Printer Lib "Porti_IrDA.dll" () As Boolean

#End Region

End Class
