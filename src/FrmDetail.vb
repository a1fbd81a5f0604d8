Imports System.Data.SqlServerCe

''' <summary>
''' 처리내역: the rows saved on the PDA of one kind (주문, 매입, 매출, 입금, 출금) in a date range,
''' read-only, with the total of their amounts.
''' </summary>
Public Class FrmDetail
    ''' <summary>
    ''' Indexed by CmbKind.SelectedIndex, so its order must match the items added at load: 0 is
    ''' order_m and 4 is payment.
    ''' </summary>
    Private ReadOnly m_sTables() As String = {"order_m", "buy", "sale", "receive", "payment"}

    Private Sub FrmDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)

        '폼 로드
        FormInit(Me)

        CmbKind.Items.Add("주문")
        CmbKind.Items.Add("매입")
        CmbKind.Items.Add("매출")
        CmbKind.Items.Add("입금")
        CmbKind.Items.Add("출금")
        CmbKind.SelectedIndex = 2

        DTdate1.Value = Today
        DTdate2.Value = Today
        modDBGrid.DG_Design(dgList)
        ' Today's rows at once.
        Call Refresh_Sheet()
    End Sub

    Private Sub Refresh_Sheet()
        Dim rd As SqlCeDataReader = Nothing
        Dim table As New DataTable("detail")
        Dim dgTabStyle As New DataGridTableStyle
        Dim sSQL, sHead(), sAmount As String
        Dim nWidth() As Integer

        ' The table name comes only from the combo choice, never from typed text.
        If CmbKind.SelectedIndex < 3 Then
            ' Orders are dated by odate, purchases and sales by dealdate. Both branches produce
            ' five columns with the amount last.
            Dim sDate As String = If(CmbKind.SelectedIndex = 0, "odate", "dealdate")
            sSQL = "SELECT " & sDate & ", cname, pname, qnt, total FROM " & m_sTables(CmbKind.SelectedIndex)
            sSQL += " WHERE " & sDate & " BETWEEN @p0 AND @p1 ORDER BY code"
            sHead = New String() {"일자", "거래처", "상품", "수량", "금액"}
            nWidth = New Integer() {72, 62, 62, 35, 55}
            ' Column positions handed to MakeDbGrid with the reader. This branch gives only column
            ' 4, the other gives columns 2 to 4.
            sAmount = "4"
        Else
            ' Received or paid with the discount: together they settle the balance.
            sSQL = "SELECT t.dealdate, c.compname, t.price, t.dc, t.price + t.dc FROM " & m_sTables(CmbKind.SelectedIndex) & " AS t"
            ' The LEFT JOIN keeps a receipt or payment even when its ccode has no customer row.
            ' The sum column adds price and dc: price 90,000 with dc 10,000 shows 100,000.
            sSQL += " LEFT JOIN customer AS c ON c.code = t.ccode"
            sSQL += " WHERE t.dealdate BETWEEN @p0 AND @p1 ORDER BY t.code"
            sHead = New String() {"일자", "거래처", "금액", "할인", "합계"}
            nWidth = New Integer() {72, 62, 55, 45, 55}
            sAmount = "2,3,4"
        End If

        ' MappingName equals the DataTable's name, so the style binds to it. Old styles are
        ' cleared because each refresh may switch between the two column sets.
        dgTabStyle.MappingName = "detail"
        For i As Integer = 0 To sHead.Length - 1
            table.Columns.Add(New DataColumn(sHead(i), GetType(String)))
            Call AddGridColumnStyle(dgTabStyle, sHead(i), sHead(i), nWidth(i))
        Next
        dgList.TableStyles.Clear()
        dgList.TableStyles.Add(dgTabStyle)

        ' Both dates go to @p0 and @p1 as yyyy-MM-dd text. BETWEEN includes both ends, so equal
        ' pickers give one day.
        GetSqlReader(sSQL, rd, Format(DTdate1.Value, "yyyy-MM-dd"), Format(DTdate2.Value, "yyyy-MM-dd"))
        MakeDbGrid(dgList, table, rd, sAmount)

        Dim dTotal As Double = 0
        For Each row As DataRow In table.Rows
            ' Column 4 is the amount in both layouts. Commas are removed because Val stops at the
            ' first one: "12,500" would read as 12.
            dTotal += Val(row(4).ToString.Replace(",", ""))
        Next
        LblTotal.Text = "합계 : " & Format(dTotal, "#,##0.###")
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call Refresh_Sheet()
    End Sub

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Close()
    End Sub
End Class
