Imports System.Data.SqlServerCe

''' <summary>
''' Looks up a scanned barcode in product_m and shows the product's name, spec, buy and sale prices,
''' and its stock per storage. The Enter handler passes the trimmed text to Bcode_Search.
''' Bcode_Search matches it against every barcode column the database version has, then loads the
''' stock by the product code it found.
''' </summary>
Public Class FrmBcode
    '스캐너: 스캐너가 바코드를 입력하고 Enter를 누른다

    Private Sub FrmBcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)
        TxtBcode.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub TxtBcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBcode.KeyPress
        ' Every other key reaches the box as typed. Enter is marked handled so it is not typed,
        ' and SelectAll lets the next scan replace the old code.
        If e.KeyChar <> Chr(13) Then Exit Sub
        e.Handled = True
        Bcode_Search(Trim(TxtBcode.Text))
        TxtBcode.SelectAll()
    End Sub

    Private Sub Bcode_Search(ByVal sBcode As String)
        Dim rs As SqlCeDataReader = Nothing
        Dim sSql As String = "SELECT code, name, norm, buyprice, saleprice FROM product_m WHERE bcode = @p0 OR bcode2 = @p0 OR bcode3 = @p0"
        ' bcode4-6 은 DB 버전 004 부터
        If g_DBver > "003" Then sSql &= " OR bcode4 = @p0 OR bcode5 = @p0 OR bcode6 = @p0"

        Try
            ' AndAlso stops at an empty code, a failed query or no matching row, and all three go
            ' to the clearing branch.
            If sBcode <> "" AndAlso GetSqlReader(sSql, rs, sBcode) AndAlso rs.Read() Then
                LabName.Text = rs("name").ToString
                LabNorm.Text = rs("norm").ToString
                LabBuyPrice.Text = Format(Val(rs("buyprice").ToString), "#,##0")
                LabSalePrice.Text = Format(Val(rs("saleprice").ToString), "#,##0")
                Dim sPcode As String = rs("code").ToString
                ' The reader is closed before Load_StorageQty runs. The Finally close covers the
                ' paths that never get here.
                rs.Close()
                Load_StorageQty(DGStore, sPcode)
            Else
                LabName.Text = "" : LabNorm.Text = "" : LabBuyPrice.Text = "" : LabSalePrice.Text = ""
                DGStore.DataSource = Nothing
                MessageBox.Show(g_sResultProNon, g_sProjectName)
            End If
        Finally
            If rs IsNot Nothing Then rs.Close()
        End Try
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
