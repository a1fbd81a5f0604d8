''' <summary>
''' A numeric keypad dialog that builds a number as text in TxtNum by appending key presses, then
''' hands the result back through shared globals. On load it scales its position and size by
''' g_dMulty and shows or hides the save button according to m_bSaveBtn, which callers must set
''' before showing the form. It also fills a remark combo from option settings and selects the
''' current g_sBigo. Apply and Save both write g_sNum and g_sBigo, clear g_bNumView and close, and
''' differ only in the value left in g_sSaveClick. Close clears only g_bNumView.
''' </summary>
Public Class FrmNumInput

#Region "필드"
    '전역변수
    Public m_bSaveBtn As Boolean = False
    '내부변수
    Private bTextChange = False


#End Region

#Region "이벤트"

#Region "버튼"

#Region "숫자버튼"

    Private Sub BtnNum1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum1.Click
        '숫자 '1'입력
        TxtNum.Text = TxtNum.Text.ToString & "1"
    End Sub

    Private Sub BtnNum2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum2.Click
        '숫자 '2'입력
        TxtNum.Text = TxtNum.Text.ToString & "2"
    End Sub

    Private Sub BtnNum3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum3.Click
        '숫자 '3'입력
        TxtNum.Text = TxtNum.Text.ToString & "3"
    End Sub

    Private Sub FrmNum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Long

        ' Base pixel values are multiplied by g_dMulty and truncated by Int, e.g. with 1.5 the
        ' height 263 becomes 394.5 and then 394.
        Me.Location = New Point(Int(23 * g_dMulty), Int(25 * g_dMulty))
        Me.Height = Int(263 * g_dMulty)
        Me.Width = Int(193 * g_dMulty)
        '****************************
        TxtNum.Text = ""
        '****************************
        TxtNum.TextAlign = HorizontalAlignment.Right
        ' Save and Apply share one 75-pixel slot, so Apply shrinks to 37 when Save is shown.
        If m_bSaveBtn Then
            BtnSave.Visible = True
            BtnApply.Size = New Size(37, 39)
        Else
            BtnSave.Visible = False
            BtnApply.Size = New Size(75, 39)
        End If


        ''비고
        CmbBigo.Items.Clear()
        ' The empty entry at index 0 stands for no remark.
        CmbBigo.Items.Add("")
        If GetOptionValue("chkSysBigo1", "True") Then CmbBigo.Items.Add("(폐기)")
        If GetOptionValue("chkSysBigo2", "True") Then CmbBigo.Items.Add("(교환)")
        ' A user remark is listed only when its check option is on, and its text comes from the
        ' paired text option.
        If GetOptionValue("chkUsrBigo1", "False") Then CmbBigo.Items.Add(GetOptionValue("txtUsrBigo1", ""))
        If GetOptionValue("chkUsrBigo2", "False") Then CmbBigo.Items.Add(GetOptionValue("txtUsrBigo2", ""))
        If GetOptionValue("chkUsrBigo3", "False") Then CmbBigo.Items.Add(GetOptionValue("txtUsrBigo3", ""))

        CmbBigo.SelectedIndex = 0
        ' Each item is selected in turn so that CmbBigo.Text can be compared with g_sBigo, and a
        ' match returns with that item still selected. Index 0 is never compared.
        For i = 1 To CmbBigo.Items.Count - 1
            CmbBigo.SelectedIndex = i
            If CmbBigo.Text = g_sBigo Then Return
        Next
        ' After an unmatched loop, i equals the old item count, which is the index of the item
        ' added next. With 3 items, the loop runs i=1,2 and ends at 3, and the added remark lands
        ' at index 3.
        If g_sBigo <> "" Then
            CmbBigo.Items.Add(g_sBigo)
            CmbBigo.SelectedIndex = i
        Else
            CmbBigo.SelectedIndex = 0
        End If
        ''비고
    End Sub

    Private Sub BtnNum4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum4.Click
        '숫자 '4'입력
        TxtNum.Text = TxtNum.Text.ToString & "4"
    End Sub

    Private Sub BtnNum5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum5.Click
        '숫자 '5'입력
        TxtNum.Text = TxtNum.Text.ToString & "5"
    End Sub

    Private Sub BtnNum6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum6.Click
        '숫자 '6'입력
        TxtNum.Text = TxtNum.Text.ToString & "6"
    End Sub

    Private Sub BtnNum7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum7.Click
        '숫자 '7'입력
        TxtNum.Text = TxtNum.Text.ToString & "7"
    End Sub

    Private Sub BtnNum8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum8.Click
        '숫자 '8'입력
        TxtNum.Text = TxtNum.Text.ToString & "8"
    End Sub

    Private Sub BtnNum9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum9.Click
        '숫자 '9'입력
        TxtNum.Text = TxtNum.Text.ToString & "9"
    End Sub

    Private Sub BtnNum0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum0.Click
        '숫자 '0'입력
        TxtNum.Text = TxtNum.Text.ToString & "0"
    End Sub

    Private Sub BtnNum00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum00.Click
        '숫자 '00'입력
        TxtNum.Text = TxtNum.Text.ToString & "00"
    End Sub

    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        ''한자리 지우기
        If TxtNum.Text <> "" Then
            ' The empty check keeps the Mid length from going negative.
            TxtNum.Text = Mid(TxtNum.Text, 1, Len(TxtNum.Text) - 1)
        End If
    End Sub

#End Region

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        '숫자입력판 닫기
        g_bNumView = False
        ' g_sNum, g_sBigo and g_sSaveClick are left as they were.
        Me.Close()
    End Sub

    Private Sub BtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnApply.Click
        ' If the text evaluates to 0 (empty, "0", "-"), g_sNum keeps its previous value unless the
        ' remark is unchanged, in which case 0 is stored. So changing only the remark keeps the
        ' old number. Commas are stripped before the value is stored, so "1,234" is stored as
        ' 1234.
        If Val(TxtNum.Text) <> 0 Then
            g_sNum = Val(TxtNum.Text.Replace(",", "").ToString)
        ElseIf g_sBigo = CmbBigo.Text Then
            g_sNum = "0"
        End If
        If CmbBigo.Text <> "" Then
            g_sBigo = CmbBigo.Text
        Else
            g_sBigo = ""
        End If
        g_bNumView = False
        g_sSaveClick = "0"
        Me.Close()
    End Sub

    Private Sub BtnNumZum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNumZum.Click
        '숫자 '.'입력
        TxtNum.Text = TxtNum.Text.ToString & "."
    End Sub

    ''' <summary>
    ''' Any existing signs are removed before one is prefixed, so "12" and "-12" both become "-12"
    ''' and repeated presses never toggle back.
    ''' </summary>
    Private Sub BtnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMinus.Click
        '숫자 '-'입력  기존 '-' 는 제거 후 앞에 붙임
        TxtNum.Text = "-" & RTrim(Replace(TxtNum.Text.ToString, "-", ""))
    End Sub

    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        TxtNum.Text = ""
    End Sub

    ''' <summary>
    ''' Same steps as BtnApply_Click, except that g_sSaveClick is set to "1" so the caller can tell
    ''' a save from an apply.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        If Val(TxtNum.Text) <> 0 Then
            g_sNum = Val(TxtNum.Text.Replace(",", "").ToString)
        ElseIf g_sBigo = CmbBigo.Text Then
            g_sNum = "0"
        End If
        If CmbBigo.Text <> "" Then
            g_sBigo = CmbBigo.Text
        Else
            g_sBigo = ""
        End If
        g_bNumView = False
        g_sSaveClick = "1"
        Me.Close()
    End Sub

#End Region

#End Region


    Private Sub TxtNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNum.TextChanged

    End Sub
End Class
