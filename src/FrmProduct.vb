''' <summary>
''' Product registration screen. Save requires a code and a name, and turns away a code that
''' product_m already holds. It then inserts the product with its buy price also used as its base
''' price, and adds a zero-quantity stock row for it in every warehouse. After that it clears the
''' inputs for the next entry and shows the saved panel until Timer1 hides it.
''' </summary>
Public Class FrmProduct
    '상품등록

    Private Sub FrmProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)
        Cursor.Current = Cursors.Default
    End Sub

    '이미 있는 상품코드인가
    Friend Function Prod_Check(ByVal sCode As String) As Boolean
        ' Any count other than "0" means the code is already taken, so a duplicate is refused
        ' before the insert.
        Return GetSqlValue("SELECT COUNT(*) FROM product_m WHERE code = @p0", sCode) <> "0"
    End Function

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Dim sCode As String = Trim(TxtCode.Text)

        ' Both inputs are trimmed first, so a field of only spaces counts as empty.
        If sCode = "" Or Trim(TxtName.Text) = "" Then
            MessageBox.Show("상품코드와 상품명을 입력하세요.", g_sProjectName)
            Exit Sub
        End If
        If Prod_Check(sCode) Then
            MessageBox.Show("이미 등록된 상품코드입니다.", g_sProjectName)
            TxtCode.Focus()
            Exit Sub
        End If

        ' 원가(baseprice)는 매입단가, 과세(taxmode 1)
        If SqlExecute("INSERT INTO product_m (code, code2, name, norm, bcode, bcode2, bcode3, bcode4, bcode5, bcode6, buyprice, saleprice, baseprice, packqnt, taxmode, classcode, hidden, loadplace) " & _
                      "VALUES (@p0, '', @p1, @p2, @p3, '', '', '', '', '', @p4, @p5, @p4, @p6, 1, '', 0, '')", _
                      sCode, Trim(TxtName.Text), TxtNorm.Text, Trim(TxtBcode.Text), Val(TxtBuyPrice.Text), Val(TxtSalePrice.Text), Val(TxtPackQnt.Text)) = False Then Exit Sub
        ' 상품목록은 창고의 재고행이 있는 상품만 보인다: 창고마다 재고 0
        SqlExecute("INSERT INTO invn_real (pcode, scode, qnt) SELECT @p0, code, 0 FROM storehouse", sCode)

        ' The inputs are cleared only after the product insert succeeds; a failed insert leaves
        ' them for another try.
        TxtCode.Text = "" : TxtName.Text = "" : TxtNorm.Text = "" : TxtBcode.Text = ""
        TxtBuyPrice.Text = "" : TxtSalePrice.Text = "" : TxtPackQnt.Text = ""
        TxtCode.Focus()

        PnlSave.Visible = True ' "저장"
        ' With the default g_nTimerTime of 1000, the saved panel stays visible for about one
        ' second.
        Timer1.Interval = g_nTimerTime
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' The timer disables itself on its first tick, so each save hides the panel exactly once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        PnlSave.Visible = False
        Timer1.Enabled = False
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
