' Drives the initial-consonant picker that filters the customer or product grid, works out a
' deposit discount from a percentage, resets saved grid column layouts, runs a memo panel and a
' sample printer test, and adds thousands separators to amount boxes when they lose focus.
' BtnChoSel01 or BtnChoSel02 sets m_iCusProGubun (0 for customers, 1 for products) and shows
' PnlChoSel. Each consonant button then calls ChoSungSelect, which reads that flag to pick the
' loader and the panel to show, so the flag must be set first. SelectProdQuc_Opt is compared as
' the string "True" to choose the quick product loader and layout.
Imports System.Data.SqlTypes
Imports System.Data.SqlServerCe
Imports TORLAREX.M3Config
Imports Bluebird
Imports System.Math
Imports System.IO
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form
    '--------------------------------------------------------------
    '006 변수선언

    Private Sub BtnStrPro14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro14.Click

        ' Loads products filtered by ㅎ straight away, without the picker panel and without
        ' touching m_iCusProGubun; any value other than "True" uses the full loader.
        If SelectProdQuc_Opt = "True" Then
            Call Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "ㅎ") '031
        Else
            Call Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, "ㅎ") '031
        End If
    End Sub

    '신규 추가 프로그램 EDIT  초성선택
    Private Sub BtnChoSel01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChoSel01.Click
        '----------------------------------------------------------------------------------
        '2012-08-28
        '2012-09-14 : 포맷에 따른 위치수정
        '----------------------------------------------------------------------------------
        txtCName.Text = ""
        ' The name box is cleared so the customer load that follows is not narrowed by earlier
        ' typed text.
        txtCName.Focus()
        ' 0 makes ChoSungSelect take the customer branch.
        m_iCusProGubun = 0
        ' The position is scaled by g_dMulty and truncated by Int, e.g. with g_dMulty 1.5 the
        ' panel goes to (34, 67).
        PnlChoSel.Location = New Point(Int(23 * g_dMulty), Int(45 * g_dMulty)) '2012-09-14
        PnlChoSel.Visible = True
    End Sub
    Private Sub BtnChoSel02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChoSel02.Click
        '----------------------------------------------------------------------------------
        '2012-08-28
        '2012-09-14 : 포맷에 따른 위치수정
        '----------------------------------------------------------------------------------
        If txtCcode.Text = "" Then
            ' I-001
            MessageBox.Show("거래처를 먼저 선택해 주세요", g_sProjectName)
            ' Products can only be picked after a customer code is filled in, which
            ' DGCustomer_CurrentCellChanged does.
            Exit Sub
        End If
        txtPName.Text = ""
        txtPName.Focus()

        ' 1 makes ChoSungSelect take the product branch.
        m_iCusProGubun = 1
        PnlChoSel.Location = New Point(Int(23 * g_dMulty), Int(45 * g_dMulty))
        PnlChoSel.Visible = True
    End Sub

    ''' <summary>
    ''' Runs the load for the consonant in sText on whichever list m_iCusProGubun names, shows that
    ''' list's panel at (g_iOSX, g_iOSY) and hides the picker.
    ''' </summary>
    Private Sub ChoSungSelect(ByVal sText As String)
        '----------------------------------------------------------------------------------
        '2012-08-28
        '2012-09-14 : 포맷에 따른 위치수정
        '----------------------------------------------------------------------------------
        Cursor.Current = Cursors.WaitCursor
        ' Any flag value other than 0 or 1 loads nothing, but the cursor is still reset and the
        ' picker still hidden below.
        If m_iCusProGubun = 0 Then 'customer
            ' The layout file named here is the same one MenuItem15 deletes and
            ' CreateStyleCustomer reads widths from.
            Call Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, sText, "FrmEntry_customer.txt")
            pnlCustomer.Location = New Point(g_iOSX, g_iOSY) '2012-09-14

            pnlCustomer.Visible = True
        ElseIf m_iCusProGubun = 1 Then   '제품 선택
            If SelectProdQuc_Opt = "True" Then
                Call Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, sText) '031
            Else
                Call Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm, sText) '031
            End If
            pnlProduct.Location = New Point(g_iOSX, g_iOSY) '2012-09-14
            pnlProduct.Visible = True
        End If

        ' Runs after either branch so the wait cursor never stays on and the picker closes once
        ' the list is shown.
        Cursor.Current = Cursors.Default
        PnlChoSel.Visible = False
    End Sub
    Private Sub BtnChosungClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosungClose.Click
        PnlChoSel.Visible = False
    End Sub
    Private Sub BtnChosung01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung01.Click
        ChoSungSelect("ㄱ")
    End Sub
    Private Sub BtnChosung02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung02.Click
        ChoSungSelect("ㄴ")
    End Sub
    Private Sub BtnChosung03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung03.Click
        ChoSungSelect("ㄷ")
    End Sub
    Private Sub BtnChosung04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung04.Click
        ChoSungSelect("ㄹ")
    End Sub
    Private Sub BtnChosung05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung05.Click
        ChoSungSelect("ㅁ")
    End Sub
    Private Sub BtnChosung06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung06.Click
        ChoSungSelect("ㅂ")
    End Sub
    Private Sub BtnChosung07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung07.Click
        ChoSungSelect("ㅅ")
    End Sub
    Private Sub BtnChosung08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung08.Click
        ChoSungSelect("ㅇ")
    End Sub
    Private Sub BtnChosung09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung09.Click
        ChoSungSelect("ㅈ")
    End Sub
    Private Sub BtnChosung10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung10.Click
        ChoSungSelect("ㅊ")
    End Sub
    Private Sub BtnChosung11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung11.Click
        ChoSungSelect("ㅋ")
    End Sub
    Private Sub BtnChosung12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung12.Click
        ChoSungSelect("ㅌ")
    End Sub
    Private Sub BtnChosung13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung13.Click
        ChoSungSelect("ㅍ")
    End Sub
    Private Sub BtnChosung14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung14.Click
        ChoSungSelect("ㅎ")
    End Sub


    ''' <summary>
    ''' Works out the deposit discount from a percentage of the gross amount, which is the current
    ''' deposit plus the current discount, so pressing again with the same rate gives the same split
    ''' instead of compounding it.
    ''' </summary>
    Private Sub BtnIpDCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIpDCP.Click
        '-----------------------------------------------------------------------------
        '2012-07-31
        ' 입금할인 %로 자동계산
        '-----------------------------------------------------------------------------
        If TxtIpDCP.Text = "" Then
            MessageBox.Show("적용할 할인률(%)를 입력하세요.")
            Exit Sub
        End If
        ' Example: deposit 9,000, discount 1,000, rate 10 gives a gross of 10,000, a discount of
        ' 1,000 and a deposit of 9,000 again.
        Dim m_dTotPrc, m_dTotRate As Double

        ' Commas are stripped because Val stops reading at the first character that is not part of
        ' a number.
        m_dTotPrc = Val(txtInprice.Text.Replace(",", "")) + Val(TxtIPDC.Text.Replace(",", ""))
        m_dTotRate = Val(TxtIpDCP.Text.Replace(",", ""))

        TxtIPDC.Text = RoundArith(m_dTotPrc * m_dTotRate / 100, 0)
        ' The deposit is taken from the discount text just stored, so deposit plus discount still
        ' equals the gross; the result is not comma-formatted until the box loses focus.
        txtInprice.Text = m_dTotPrc - Val(TxtIPDC.Text.Replace(",", ""))

    End Sub
    Private Sub TxtIpDCP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpDCP.TextChanged
        ' The button is only enabled for a positive rate; Val gives 0 for text that does not start
        ' with a number, which disables it.
        If TxtIpDCP.Text.Length > 0 Then
            If Val(TxtIpDCP.Text) > 0 Then
                BtnIpDCP.Enabled = True
            Else
                BtnIpDCP.Enabled = False
            End If
        Else
            BtnIpDCP.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the column layout of the visible grid by deleting its saved width file and rebuilding
    ''' its style; the product panel is checked first, then the multi-product panel, then customers,
    ''' otherwise the trade grid.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        If pnlProduct.Visible = True Then
            '2015-09-22 Edit 제품 선택창의 레이아웃 보기/숨기기 기능 추가
            If SelectProdQuc_Opt = "False" Then
                Call FileDelete("FrmEntry_pnlProduct.txt")
                CreateStyleProduct(DGProduct)
            Else  '''퀵모드
                Call FileDelete("Insert_ProducSelect.txt")
                CreateStyleProduct_Quick(DGProduct)
            End If
        ElseIf PnlMultyPro.Visible = True Then
            Call FileDelete("FrmEntry_PnlMultyPro.txt")
            CreateStyleMultyProduct(DGMultyPro)
        ElseIf pnlCustomer.Visible = True Then
            Call FileDelete("FrmEntry_customer.txt")
            CreateStyleCustomer(DGCustomer)
        Else
            Call FileDelete("FrmEntry_PnlTrade.txt")
            CreateStyleTrader(DGTrade)
        End If
    End Sub
    ''' <summary>
    ''' The untyped parameter is joined into a path under APP_Path\FormIni; nothing happens when the
    ''' file is not there.
    ''' </summary>
    Private Sub FileDelete(ByVal _fileName)
        Dim strIniPath As String
        strIniPath = APP_Path & "\FormIni\" & _fileName

        If File.Exists(strIniPath) = True Then
            File.Delete(strIniPath)
        End If
    End Sub


    Private Sub DGCustomer_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGCustomer.CurrentCellChanged
        Dim iRow As Integer
        ' RowNumber -1 means the grid has no current row, so nothing is copied.
        iRow = DGCustomer.CurrentCell.RowNumber
        If iRow = -1 Then Exit Sub
        ' Column 0 holds the code and column 1 the name, matching the column order set in
        ' CreateStyleCustomer.
        txtCcode.Text = DGCustomer.Item(iRow, 0).ToString
        txtCName.Text = DGCustomer.Item(iRow, 1).ToString
        pnlCustomer.Visible = False
        txtPName.Focus()
        ' The trade grid is refreshed for the newly chosen customer code after focus moves to the
        ' product box.
        Call Refresh_Trader(txtCcode.Text)
    End Sub
    '-----------------------------------------------------------------
    '003 스타일 함수 Load_Customer
    Private Sub CreateStyleCustomer(ByRef DG1 As DataGrid)
        Dim ts1 As New DataGridTableStyle
        Dim TextCol1, TextCol2, TextCol3 As DataGridTextBoxColumn
        ts1.MappingName = "Customer"

        '2012-09-14 : Resolution에 따른 Width 설정
        'CODE
        TextCol1 = New DataGridTextBoxColumn
        TextCol1.HeaderText = "코드"
        TextCol1.MappingName = "코드"
        TextCol1.Width = Int(ColWithIni("FrmEntry_customer.txt", "01", 40) * g_dMulty)
        TextCol1.NullText = ""
        '거래처명
        TextCol2 = New DataGridTextBoxColumn
        TextCol2.HeaderText = "거래처명"
        TextCol2.MappingName = "거래처명"
        TextCol2.Width = Int(ColWithIni("FrmEntry_customer.txt", "02", 100) * g_dMulty)
        TextCol2.NullText = ""

        TextCol3 = New DataGridTextBoxColumn
        TextCol3.HeaderText = "사업자명"
        TextCol3.MappingName = "사업자명"
        TextCol3.Width = Int(ColWithIni("FrmEntry_customer.txt", "03", 60) * g_dMulty)
        TextCol3.NullText = ""

        '현재 폼의 서식에 추가한다.
        ts1.GridColumnStyles.Add(TextCol1)
        ts1.GridColumnStyles.Add(TextCol2)
        ts1.GridColumnStyles.Add(TextCol3)

        ' Clearing first leaves exactly one table style on the grid after each rebuild.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts1)
    End Sub

    Private Sub BtnMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMemo.Click
        If pnlMemo.Visible = False Then
            pnlMemo.Visible = True
            ' The memo panel uses a fixed position that is not scaled by g_dMulty, unlike the
            ' picker panels.
            pnlMemo.Location = New System.Drawing.Point(19, 72)
        End If
    End Sub

    Private Sub btnMemoOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemoOk.Click
        pnlMemo.Visible = False
    End Sub

    Private Sub btnMemoCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemoCancel.Click
        ' Cancel empties the memo completely rather than restoring what it held before the panel
        ' opened.
        txtMemo.Text = ""
        pnlMemo.Visible = False
    End Sub

    Private Sub Label74_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label74.ParentChanged

    End Sub

    ''' <summary>
    ''' Sends a fixed sample to the Bluebird printer: an optional title line, then three lines with
    ''' the same name, count and price at different pad widths, apparently for comparing column
    ''' alignment.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '---------------------------------------------------------------------------
        Dim objPrinter As New Bluebird.BIP.Printer.Printer
        ' The bold setting from OPT_PrtBold is passed as the attribute of every sample line.
        Dim lngBold As Int64
        If OPT_PrtBold = "True" Then
            lngBold = 1
        Else
            lngBold = 0
        End If

        'Open printer
        If objPrinter.Open(0) = False Then
            MessageBox.Show("Open Error")
            ' When the printer cannot be opened the method stops before any setup or printing.
            Exit Sub
        End If

        'Set density
        objPrinter.SetDensity(4)

        'Set line spacing
        objPrinter.SetLineSpacing(24)

        'Register font type 2
        objPrinter.RegisterFontType(2)


        If ChkAT970Prt_Title_Opt = "True" Then
            objPrinter.PrintText(m_sPrintTitle + vbCrLf, &H3A)
        End If

        Dim txt As String '실 출력할 문자
        txt = "애니데이뉴통"

        Dim p_cost As Double
        Dim box_cnt As Double
        p_cost = 2300
        box_cnt = 10
        'Print text
        objPrinter.PrintText(txt + Format(box_cnt, "").PadLeft(4) + Format(p_cost, "#,##0.###").PadLeft(11) + vbCrLf, lngBold)
        objPrinter.PrintText(txt + Format(box_cnt, "").PadLeft(3) + Format(p_cost, "#,##0.###").PadLeft(10) + vbCrLf, lngBold)
        objPrinter.PrintText(txt + Format(box_cnt, "").PadLeft(4) + Format(p_cost, "#,##0.###").PadLeft(10) + vbCrLf, lngBold)


        'Ensure all queued job done.
        objPrinter.WaitUntilPrintEnd()

        ' Closing only after WaitUntilPrintEnd keeps queued lines from being cut off.
        objPrinter.Close()
    End Sub

    ''' <summary>
    ''' Adds thousands separators only when the text is longer than three characters and numeric
    ''' once commas are removed, e.g. "12345" becomes "12,345" while "123" is left alone; up to
    ''' three decimals are kept, so 1234.56789 becomes "1,234.568".
    ''' </summary>
    Private Sub txtInprice_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInprice.LostFocus
        If txtInprice.Text.Length > 3 AndAlso IsNumeric(txtInprice.Text.Replace(",", "")) Then
            Dim var As String = txtInprice.Text.ToString().Replace(",", "")
            txtInprice.Text = String.Format("{0:#,##0.###}", CDbl(var))
        End If
    End Sub
    ''' <summary>
    ''' Same comma formatting as the deposit box, for the payment amount.
    ''' </summary>
    Private Sub TxtPayPrice_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPayPrice.LostFocus
        If TxtPayPrice.Text.Length > 3 AndAlso IsNumeric(TxtPayPrice.Text.Replace(",", "")) Then
            Dim var As String = TxtPayPrice.Text.ToString().Replace(",", "")
            TxtPayPrice.Text = String.Format("{0:#,##0.###}", CDbl(var))
        End If
    End Sub
    ''' <summary>
    ''' Same comma formatting for the deposit discount, which BtnIpDCP writes without separators.
    ''' </summary>
    Private Sub TxtIPDC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIPDC.LostFocus
        If TxtIPDC.Text.Length > 3 AndAlso IsNumeric(TxtIPDC.Text.Replace(",", "")) Then
            Dim var As String = TxtIPDC.Text.ToString().Replace(",", "")
            TxtIPDC.Text = String.Format("{0:#,##0.###}", CDbl(var))
        End If
    End Sub
    ''' <summary>
    ''' Same comma formatting for the payment discount.
    ''' </summary>
    Private Sub TxtPayDC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPayDC.LostFocus
        If TxtPayDC.Text.Length > 3 AndAlso IsNumeric(TxtPayDC.Text.Replace(",", "")) Then
            Dim var As String = TxtPayDC.Text.ToString().Replace(",", "")
            TxtPayDC.Text = String.Format("{0:#,##0.###}", CDbl(var))
        End If
    End Sub
    ''' <summary>
    ''' Same comma formatting for the discount box.
    ''' </summary>
    Private Sub TxtDC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDC.LostFocus
        If TxtDC.Text.Length > 3 AndAlso IsNumeric(TxtDC.Text.Replace(",", "")) Then
            Dim var As String = TxtDC.Text.ToString().Replace(",", "")
            TxtDC.Text = String.Format("{0:#,##0.###}", CDbl(var))
        End If
    End Sub
End Class
