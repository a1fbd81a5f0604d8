''' <summary>
''' Lets the user pick one customer from a grid that is filtered by a Korean initial consonant, then
''' hands the choice back to the caller. Every consonant button funnels into Load_Customer with the
''' grid, the two public inputs, one consonant and a file name. Load_Customer refills DGCustomer.
''' Tapping a row copies its code and name into the public selected fields, sets DialogResult to OK
''' and closes the form. On load, a consonant panel is positioned for the screen scale and shown
''' first. Once a letter is chosen from it, the panel hides and the filtered grid remains.
''' </summary>
Public Class FrmInitCustomer
    ''' <summary>
    ''' txtCName and m_sTranBuySale are never assigned in this form. They go unchanged into every
    ''' Load_Customer call, so whatever they hold when a button is pressed shapes the list.
    ''' </summary>
    Public txtCName As String
    Public m_sTranBuySale As Integer

    ''' <summary>
    ''' These are filled from columns 1 and 0 of the tapped row and are meant to be read after the
    ''' dialog returns OK. If the form is closed with btnCclose, they keep whatever they last held.
    ''' </summary>
    Public selectedCName As String
    Public selectedCCode As String
#Region "초성 클릭 이벤트"
    ''' <summary>
    ''' There are fourteen handlers of this kind, one per basic consonant from ㄱ to ㅎ. They differ
    ''' only in the letter they pass, and they leave the consonant panel's visibility unchanged.
    ''' </summary>
    Private Sub BtnStrCus01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus01.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㄱ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus02.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㄴ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus03.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㄷ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus04.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㄹ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus05.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅁ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus06.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅂ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus07.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅅ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus08.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅇ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus09.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅈ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus10.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅊ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus11.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅋ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus12.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅌ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus13.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅍ", "FrmEntry_customer.txt")
    End Sub

    Private Sub BtnStrCus14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrCus14.Click
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, "ㅎ", "FrmEntry_customer.txt")
    End Sub
#End Region

#Region "초성 검색"
    ''' <summary>
    ''' These handlers pass the same fourteen letters as the BtnStrCus ones, but go through
    ''' ChoSungSelect, which also shows a wait cursor and hides the panel.
    ''' </summary>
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
    ''' The wait cursor is restored and the panel hidden only after Load_Customer returns, so the
    ''' grid is already refilled when it comes into view.
    ''' </summary>
    Private Sub ChoSungSelect(ByVal sText As String)
        Cursor.Current = Cursors.WaitCursor
        Load_Customer(DGCustomer, txtCName, m_sTranBuySale, sText, "FrmEntry_customer.txt")
        Cursor.Current = Cursors.Default
        PnlChoSel.Visible = False
    End Sub

    ''' <summary>
    ''' Dismissing the panel this way loads nothing, so the grid keeps whatever rows it already had.
    ''' </summary>
    Private Sub BtnChosungClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosungClose.Click
        PnlChoSel.Visible = False
    End Sub
#End Region

    Private Sub DGCustomer_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGCustomer.CurrentCellChanged
        Dim iRowIndex As Integer

        ' The form closes only on a tap: a refill does not pick a row. A row number of -1 means no
        ' current row, so nothing is read.
        iRowIndex = DGCustomer.CurrentCell.RowNumber
        If iRowIndex = -1 Then Exit Sub

        ' The grid's Item(row, column) indexer is used, with column 0 holding the code and column
        ' 1 the name. A DBNull cell gives "" from ToString. Both fields are overwritten even when
        ' the row is then rejected below.
        selectedCCode = DGCustomer.Item(iRowIndex, 0).ToString()
        selectedCName = DGCustomer.Item(iRowIndex, 1).ToString()

        ' For example, a row with code "" leaves the dialog open with selectedCName still updated.
        ' A row with any non-empty code returns OK to the caller.
        If Not selectedCCode = "" Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closing without setting DialogResult makes a modal ShowDialog call return Cancel, which
    ''' tells the caller to ignore the selected fields.
    ''' </summary>
    Private Sub btnCclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCclose.Click
        Me.Close()
    End Sub

    Private Sub FrmInitCustomer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FormInit(Me)
        'Resolution 사이즈에 따른 컨트롤 크기처리
        PnlChoSel.Location = New Point(CInt(Int(23 * g_dMulty)), CInt(Int(45 * g_dMulty)))
        ' The panel is shown at every load, so the user chooses an initial before any customers
        ' are listed.
        PnlChoSel.Visible = True
    End Sub
End Class
