''' <summary>
''' Registers a new customer on the device. Save checks that the code and name are filled in and
''' that the code is not already used. It then inserts the row with the chosen part and the office
''' code, clears the fields, and shows a saved panel that Timer1 hides after g_nTimerTime
''' milliseconds.
''' </summary>
Public Class FrmComp
    '거래처등록

    Private Sub FrmComp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)

        ' 순서가 customer.part 값: 0 매입처, 1 매출처, 2 매입매출처
        CmbPart.Items.Add("매입처")
        CmbPart.Items.Add("매출처")
        CmbPart.Items.Add("매입매출처")
        ' Index 1 makes new entries default to 매출처, which is stored as part 1.
        CmbPart.SelectedIndex = 1
        Cursor.Current = Cursors.Default
    End Sub

    '이미 있는 거래처코드인가
    Friend Function Comp_Check(ByVal sCode As String) As Boolean
        ' The count comes back as text, so any value other than "0" means the code is taken.
        Return GetSqlValue("SELECT COUNT(*) FROM customer WHERE code = @p0", sCode) <> "0"
    End Function

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Dim sCode As String = Trim(TxtCode.Text)

        If sCode = "" Or Trim(TxtName.Text) = "" Then
            MessageBox.Show("거래처코드와 거래처명을 입력하세요.", g_sProjectName)
            Exit Sub
        End If
        If Comp_Check(sCode) Then
            MessageBox.Show("이미 등록된 거래처코드입니다.", g_sProjectName)
            TxtCode.Focus()
            Exit Sub
        End If

        ' Fields with no input box get fixed values: addr2 empty, both balances 0, hidden 0,
        ' taxmode 1, sale_dc 0 and multypriceno 0. If the insert fails, the sub exits and the
        ' typed fields stay as they are.
        If SqlExecute("INSERT INTO customer (code, compname, ceoname, addr1, addr2, telno1, compsn, curn_baln_buy, curn_baln_sale, part, hidden, ocode, taxmode, sale_dc, multypriceno) " & _
                      "VALUES (@p0, @p1, @p2, @p3, '', @p4, @p5, 0, 0, @p6, 0, @p7, 1, 0, 0)", _
                      sCode, Trim(TxtName.Text), TxtCeo.Text, TxtAddr.Text, TxtTel.Text, TxtCompsn.Text, CmbPart.SelectedIndex, g_nOcode) = False Then Exit Sub

        TxtCode.Text = "" : TxtName.Text = "" : TxtCeo.Text = ""
        TxtAddr.Text = "" : TxtTel.Text = "" : TxtCompsn.Text = ""
        TxtCode.Focus()

        PnlSave.Visible = True ' "저장"
        ' The interval is in milliseconds. The tick hides the panel and stops the timer, so it
        ' fires only once per save.
        Timer1.Interval = g_nTimerTime
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        PnlSave.Visible = False
        Timer1.Enabled = False
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
