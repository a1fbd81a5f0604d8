''' <summary>
''' Lists customers or products that match a search text in one grid. The combo filled at load
''' decides which loader fills DGMain, and the count that loader returns decides whether a not-found
''' message shows.
''' </summary>
Public Class FrmBasic
    '기초관리: PC에서 받은 거래처 / 상품 조회

    Private Sub FrmBasic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)

        ' Item order matters: BtnSelect_Click treats index 0 as customers and any other index as
        ' products.
        CmbGubun.Items.Add("거래처")
        CmbGubun.Items.Add("상품")
        CmbGubun.SelectedIndex = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        Dim iCount As Integer
        Cursor.Current = Cursors.WaitCursor
        ' 거래처는 전체(매입/매출), 상품은 매출단가로 보인다.
        If CmbGubun.SelectedIndex = 0 Then
            iCount = Load_Customer(DGMain, TxtFind.Text)
        Else
            iCount = Load_Product(DGMain, TxtFind.Text, 1)
        End If
        Cursor.Current = Cursors.Default

        ' A zero count picks the not-found message by the same index test as the search.
        If iCount = 0 Then
            If CmbGubun.SelectedIndex = 0 Then
                MessageBox.Show(g_sResultCustNon, g_sProjectName)
            Else
                MessageBox.Show(g_sResultProNon, g_sProjectName)
            End If
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
