''' <summary>
''' An on-screen numeric keypad form that builds a number as text in TxtNum and hands the result
''' back through shared globals. The digit, decimal point, minus, backspace and clear buttons only
''' edit that text. Apply and Save both convert it with Val into g_sNum, clear g_bNumView and close
''' the form; they differ only in setting g_sSaveClick to "0" or "1". The caller sets m_bSaveBtn
''' before the form loads to choose whether Save is shown, and pressing Enter routes to Apply or
''' Save.
''' </summary>
Public Class FrmNum
    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown. When True, Apply shrinks to
    ''' half width to make room for Save.
    ''' </summary>
    Public m_bSaveBtn As Boolean = False

    Private bTextChange = False
    Private Sub BtnNum1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum1.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "1"

    End Sub

    Private Sub BtnNum2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum2.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "2"
    End Sub

    Private Sub BtnNum3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum3.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "3"

    End Sub


    Private Sub FrmNum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Position and size scale by g_dMulty, with Int rounding down. For example, at 1.5 the
        ' form sits at (34, 67) and is 289 wide by 349 high.
        Me.Location = New System.Drawing.Point(Int(23 * g_dMulty), Int(45 * g_dMulty))
        Me.Height = Int(233 * g_dMulty)
        Me.Width = Int(193 * g_dMulty)
        Me.TxtNum.Text = ""
        Me.TxtNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right

        If m_bSaveBtn = True Then
            Me.BtnSave.Visible = True
            Me.BtnApply.Size = New System.Drawing.Size(37, 39)
        Else
            Me.BtnSave.Visible = False
            Me.BtnApply.Size = New System.Drawing.Size(75, 39)
        End If
        Me.TxtNum.Focus()
    End Sub

    Private Sub BtnNum4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum4.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "4"

    End Sub

    Private Sub BtnNum5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum5.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "5"
    End Sub

    Private Sub BtnNum6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum6.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "6"
    End Sub

    Private Sub BtnNum7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum7.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "7"

    End Sub

    Private Sub BtnNum8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum8.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "8"

    End Sub

    Private Sub BtnNum9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum9.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "9"

    End Sub

    Private Sub BtnNum0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum0.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "0"

    End Sub

    Private Sub BtnNum00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum00.Click
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "00"

    End Sub

    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        If Me.TxtNum.Text <> "" Then
            ' Drops the last character. The empty check keeps Mid from getting a negative length.
            Me.TxtNum.Text = Mid(Me.TxtNum.Text, 1, Len(Me.TxtNum.Text) - 1)
        End If

    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click

        ' Closing here leaves g_sNum and g_sSaveClick unchanged from any earlier use.
        g_bNumView = False
        Me.Close()
    End Sub

    Private Sub BtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnApply.Click

        ' Val stops at the first character it cannot read, so the zero test runs on the raw text
        ' while the stored value has its commas removed. For example, "1,234" tests as 1 and
        ' stores 1234, but ",5" tests as 0 and stores "0".
        If Val(TxtNum.Text) <> 0 Then
            g_sNum = Val(TxtNum.Text.Replace(",", "").ToString)
        Else
            g_sNum = "0"
        End If

        g_bNumView = False
        ' "0" tells the caller the form closed through Apply. Save stores "1" instead.
        g_sSaveClick = "0"

        Me.Close()

    End Sub

    Private Sub BtnNumZum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNumZum.Click
        ' A point is appended even if one exists. Val then reads "1.2.3" as 1.2.
        Me.TxtNum.Text = Me.TxtNum.Text.ToString & "."

    End Sub


    Private Sub BtnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMinus.Click

        ' Strips any existing minus signs and prefixes exactly one, so repeated presses keep the
        ' value negative. For example, "12" becomes "-12" and stays "-12".
        Me.TxtNum.Text = "-" & RTrim(Replace(Me.TxtNum.Text.ToString, "-", ""))


    End Sub

    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click

        Me.TxtNum.Text = ""

    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click

        ' Same conversion as Apply, including the comma handling.
        If Val(TxtNum.Text) <> 0 Then
            g_sNum = Val(TxtNum.Text.Replace(",", "").ToString)
        Else
            g_sNum = "0"
        End If

        g_bNumView = False
        g_sSaveClick = "1"

        Me.Close()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub TxtNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNum.KeyDown
        ' Enter with empty text does nothing.
        If e.KeyCode = Windows.Forms.Keys.Enter And Me.TxtNum.Text <> "" Then
            ' The count includes any minus sign and decimal point once commas are removed.
            ' Anything over 12 characters shows a warning and keeps the form open.
            If (Me.TxtNum.Text.ToString.Replace(",", "").Length > 12) Then
                MessageBox.Show("너무 큰 수를 입력 했습니다." & vbCrLf & "해당 건이 바코드를 잘못 입력하였는지 확인해주세요.")
                Exit Sub
            End If

            ' Only the exact string "False" sends Enter to Apply. Any other value goes to Save.
            If KeyNumEnterSave_Opt = "False" Then
                BtnApply_Click(sender, e)
            Else
                BtnSave_Click(sender, e)
            End If
            
        End If
    End Sub

    Private Sub TxtNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNum.TextChanged

    End Sub
End Class
