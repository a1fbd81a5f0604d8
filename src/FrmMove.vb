' A designer-generated partial Windows Forms class that declares the form's buttons, panels, check
' box and menu items as fields. It also holds column index constants, three Double quantity fields
' and a row counter. The constructor builds the form through InitializeComponent, and Dispose
' releases the designer's component container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disposed in Dispose only when it is not Nothing, so a form without container-owned
    ''' components skips that step.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Private mainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls with Handles clauses; each field is
    ''' Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents BtnPrt As System.Windows.Forms.Button
    Friend WithEvents BtnChk As System.Windows.Forms.Button
    Friend WithEvents ChkAcc As System.Windows.Forms.CheckBox
    Friend WithEvents BtnChoSel01 As System.Windows.Forms.Button
    Friend WithEvents PnlChoSel As System.Windows.Forms.Panel
    Friend WithEvents BtnChosung12 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung08 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung04 As System.Windows.Forms.Button
    Friend WithEvents BtnChosungClose As System.Windows.Forms.Button
    Friend WithEvents BtnChosung14 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung13 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung11 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung10 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung09 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung07 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung06 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung05 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung03 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung02 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung01 As System.Windows.Forms.Button
    Friend WithEvents PnlChoSungPro As System.Windows.Forms.Panel
    Friend WithEvents BtnStrPro14 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro13 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro12 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro11 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro10 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro09 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro08 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro07 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro06 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro05 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro04 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro03 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro02 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro01 As System.Windows.Forms.Button
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem


    ''' <summary>
    ''' The indexes run 0 through 13 with no gaps, so code that addresses columns by these names
    ''' depends on this exact order; inserting a column means renumbering everything after it.
    ''' </summary>
    Const COL_선택 As Integer = 0
    Const COL_상품명 As Integer = 1
    Const COL_박스 As Integer = 2
    Const COL_낱개 As Integer = 3
    Const COL_수량 As Integer = 4
    Const COL_출고창고 As Integer = 5
    Const COL_입고창고 As Integer = 6
    Const COL_일자 As Integer = 7
    Const COL_상품코드 As Integer = 8
    Const COL_출고창고코드 As Integer = 9
    Const COL_입고창고코드 As Integer = 10
    Const COL_코드 As Integer = 11
    Const COL_단가 As Integer = 12
    Const COL_금액 As Integer = 13

    ''' <summary>
    ''' These form-level Doubles start at 0 and keep their values for the form's lifetime.
    ''' </summary>
    Dim g_pMoveQut As Double
    Dim g_pMoveBoxQut As Double
    Dim g_pMovePiceQut As Double

    Dim m_RowCount As Integer

    ''' <summary>
    ''' The constructor calls InitializeComponent before anything else, as the designer pattern
    ''' expects.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call (disposing True), never
        ' during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is cleaned up last, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
