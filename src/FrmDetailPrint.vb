Imports System.Data.SqlServerCe
Imports Bluebird.BIP.Printer

''' <summary>
''' 현황출력: each customer's totals of orders, purchases, sales, receipts and payments (with their
''' discounts) in a date range, printed as FrmMisu2 prints its daily summary.
''' </summary>
Public Class FrmDetailPrint
    ''' <summary>
    ''' The order matches the five total columns of the query and the dTotal indexes in
    ''' BtnPrt_Click, so index j always names the same kind.
    ''' </summary>
    Private ReadOnly m_sKinds() As String = {"주문", "매입", "매출", "입금", "출금"}

    Private Sub FrmDetailPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)

        '폼 로드
        FormInit(Me)

        DTdate1.Value = Today
        DTdate2.Value = Today

        ' The style is built once at load, and its MappingName "print" matches the DataTable name
        ' used in Refresh_Sheet, so each new table picks it up.
        modDBGrid.DG_Design(dgList)
        Dim dgTabStyle As New DataGridTableStyle
        dgTabStyle.MappingName = "print"
        Call AddGridColumnStyle(dgTabStyle, "거래처", "거래처", 70)
        For Each sKind As String In m_sKinds
            Call AddGridColumnStyle(dgTabStyle, sKind, sKind, 55)
        Next
        dgList.TableStyles.Add(dgTabStyle)
        ' Today's totals at once.
        Call Refresh_Sheet()
    End Sub

    Private Sub Refresh_Sheet()
        Dim rd As SqlCeDataReader = Nothing
        Dim table As New DataTable("print")
        Dim sSQL As String

        table.Columns.Add(New DataColumn("거래처", GetType(String)))
        For Each sKind As String In m_sKinds
            table.Columns.Add(New DataColumn(sKind, GetType(String)))
        Next

        ' Each derived table sums one kind per customer within the range, so the joins give at
        ' most one row per customer. COALESCE turns a kind with no rows into 0. Receipts and
        ' payments count price plus dc, as in FrmDetail.
        sSQL = "SELECT c.compname, COALESCE(o.tot, 0), COALESCE(b.tot, 0), COALESCE(s.tot, 0), COALESCE(r.tot, 0), COALESCE(p.tot, 0)"
        sSQL += " FROM customer AS c"
        sSQL += " LEFT JOIN (SELECT ccode, SUM(total) AS tot FROM order_m WHERE odate BETWEEN @p0 AND @p1 GROUP BY ccode) AS o ON c.code = o.ccode"
        sSQL += " LEFT JOIN (SELECT ccode, SUM(total) AS tot FROM buy WHERE dealdate BETWEEN @p0 AND @p1 GROUP BY ccode) AS b ON c.code = b.ccode"
        sSQL += " LEFT JOIN (SELECT ccode, SUM(total) AS tot FROM sale WHERE dealdate BETWEEN @p0 AND @p1 GROUP BY ccode) AS s ON c.code = s.ccode"
        sSQL += " LEFT JOIN (SELECT ccode, SUM(price + dc) AS tot FROM receive WHERE dealdate BETWEEN @p0 AND @p1 GROUP BY ccode) AS r ON c.code = r.ccode"
        sSQL += " LEFT JOIN (SELECT ccode, SUM(price + dc) AS tot FROM payment WHERE dealdate BETWEEN @p0 AND @p1 GROUP BY ccode) AS p ON c.code = p.ccode"
        ' Keeps only customers with at least one entry of any kind in the range. A customer whose
        ' entries sum to 0 still appears.
        sSQL += " WHERE o.tot IS NOT NULL OR b.tot IS NOT NULL OR s.tot IS NOT NULL OR r.tot IS NOT NULL OR p.tot IS NOT NULL"
        sSQL += " ORDER BY c.compname"

        ' The same two date parameters serve all five subqueries.
        GetSqlReader(sSQL, rd, Format(DTdate1.Value, "yyyy-MM-dd"), Format(DTdate2.Value, "yyyy-MM-dd"))
        ' Columns 1 to 5 are the kind totals, and column 0 is the name.
        MakeDbGrid(dgList, table, rd, "1,2,3,4,5")
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call Refresh_Sheet()
    End Sub

    Private Sub BtnPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrt.Click
        ' Prints the table that Refresh_Sheet last bound. TryCast yields Nothing when the grid
        ' holds no DataTable, which the check below treats as no data.
        Dim table As DataTable = TryCast(dgList.DataSource, DataTable)
        Dim sLines As New List(Of String)
        ' Five elements, indexes 0 to 4, one per kind.
        Dim dTotal(4) As Double

        '인쇄할 데이터 체크
        If table Is Nothing OrElse table.Rows.Count < 1 Then
            MessageBox.Show("출력할 데이터가 없습니다.")
            Return
        End If

        sLines.Add("기  간 : " & DTdate1.Text & " ~ " & DTdate2.Text)
        sLines.Add("처리자 : " & g_sUsernm)
        sLines.Add("================================")
        For Each row As DataRow In table.Rows
            sLines.Add(row(0).ToString)
            For j As Integer = 0 To 4
                ' Commas are stripped first because Val stops at a comma: "12,000" would read as
                ' 12.
                Dim dVal As Double = Val(row(j + 1).ToString.Replace(",", ""))
                dTotal(j) += dVal
                ' Zero kinds are left out of a customer's block, but the totals below always list
                ' all five kinds.
                If dVal <> 0 Then sLines.Add("  " & m_sKinds(j) & " :" & Format(dVal, "#,##0").PadLeft(24))
            Next
        Next
        sLines.Add("--------------------------------")
        For j As Integer = 0 To 4
            ' Counting each Hangul character as two columns, both this line and the kind lines
            ' above come to 32, the width of the rule lines. A longer number is not cut by
            ' PadLeft, so it simply widens the line.
            sLines.Add(m_sKinds(j) & "합계 :" & Format(dTotal(j), "#,##0").PadLeft(22))
        Next

        PrintLines("현황출력", sLines)
    End Sub

    ''' <summary>
    ''' The title and lines on the printer of option "Printer", set up as FrmMisu2's PrintDay_Bip1300
    ''' (Bluebird) and PrintDay_STM_7700 (STM-7700) set it up.
    ''' </summary>
    Private Sub PrintLines(ByVal sTitle As String, ByVal sLines As List(Of String))
        ' The option is read as text and converted with Val. The first list of codes uses the
        ' Bluebird Printer class, the second uses PrinterControl, and any other code prints
        ' nothing.
        Select Case Val(GetOptionValue("Printer", 0))
            Case 0, 1, 3, 6, 7, 9, 14, 15
                ' The body lines take this flag as PrintText's second argument, while the title
                ' line uses its own fixed value.
                Dim lBold As Long = If(OPT_PrtBold = "True", &H1, &H0)
                Dim prt As New Printer()
                ' On an open failure the sub returns before the Try block, so Close is never
                ' called on a printer that did not open.
                If Not prt.Open(0) Then
                    MessageBox.Show("Printer Open Error")
                    Return
                End If
                Try
                    prt.SetDensity(4)
                    prt.SetLineSpacing(24)
                    prt.RegisterFontType(2)
                    prt.PrintText(sTitle & vbCrLf, 58)
                    prt.PrintText(" " & vbCrLf, lBold)
                    For Each sLine As String In sLines
                        prt.PrintText(sLine & vbCrLf, lBold)
                    Next
                    ' The loop runs from 0 to the blank count inclusive: an OPT_PrtBlank of "3"
                    ' feeds four empty lines.
                    For i As Integer = 0 To Val(OPT_PrtBlank)
                        prt.PrintText(vbCrLf, 0)
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "인쇄")
                Finally
                    ' The Finally block waits for the job and closes the printer even after an
                    ' exception in the printing steps.
                    prt.WaitUntilPrintEnd()
                    prt.Close()
                End Try
            Case 18, 19, 20, 21, 22, 23
                Try
                    PrinterControl.PrinterOpen()
                    PrinterControl.PrinterSetFontLang(2013)
                    PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)
                    PrinterControl.PrinterSetFontSize(2004, 2005)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterSetBold(2000)
                    PrinterControl.PrinterPrint(" " & vbCrLf)
                    PrinterControl.PrinterPrint(sTitle & vbCrLf)

                    ' The title's larger size and centring are switched back for the body lines.
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                    PrinterControl.PrinterSetBold(If(OPT_PrtBold = "True", 2002, 2000))
                    PrinterControl.PrinterLineFeed(1)
                    For Each sLine As String In sLines
                        PrinterControl.PrinterPrint(sLine & vbCrLf)
                    Next
                    PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

                    ' The result is kept before the font language is reset and the printer closed,
                    ' then checked. Only the two listed codes show a message.
                    Dim ret As Integer = PrinterControl.PrinterWaitComplete()
                    PrinterControl.PrinterSetFontLang(2012)
                    PrinterControl.PrinterClose()
                    If ret = 1017 Then
                        MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                    ElseIf ret = 1018 Then
                        MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "현황출력 인쇄")
                End Try
            Case Else
                MessageBox.Show("지원되지 않는 프린터 기종입니다.(블루버드1300기종만 가능합니다.)")
        End Select
    End Sub

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Close()
    End Sub
End Class
