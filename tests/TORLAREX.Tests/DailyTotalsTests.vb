''' <summary>
''' Checks that the daily totals form sums only today's sales and receipts for a customer found by
''' part of its name, adds a total row, and prints both in fixed-width columns.
''' </summary>
Public Class DailyTotalsTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    ''' <summary>
    ''' 일계표 sums today's sales and receipts of each customer (사아상사 here), with a total row,
    ''' and prints them.
    ''' </summary>
    <Fact>
    Public Sub TodaysTotalsAreListedAndPrinted()
        Dim sToday As String = Format(Now, "yyyy-MM-dd")
        ' The 2000-01-01 sale falls outside today, so sales come to 3000 + 1500 = 4500.
        SqlExecute("INSERT INTO sale (ccode, cname, total, dealdate) VALUES ('3001', '사아상사', 3000, @p0), ('3001', '사아상사', 1500, @p0), ('3001', '사아상사', 9000, '2000-01-01')", sToday)
        SqlExecute("INSERT INTO receive (ccode, dealdate, price, dc) VALUES ('3001', @p0, 2000, 100)", sToday)
        SetOptionValue("Printer", 0)
        Dim frm As New FrmMisu2
        frm.Show()
        frm.txtCName.Text = "사아"
        frm.btnSearch.PerformClick()
        Dim rows As DataTable = CType(frm.dgList.DataSource, DataTable)
        ' The last column is receipt plus discount: 2000 + 100 = 2100. The total row holds the
        ' same sums as numbers.
        Assert.Equal({"사아상사", "3001", "4500", "2000", "100", "2100"}, rows.Rows(0).ItemArray.Select(Function(o) o.ToString))
        Assert.Equal("합계", rows.Rows(1)(0))
        Assert.Equal({4500.0, 2000.0, 100.0, 2100.0}, rows.Rows(1).ItemArray.Skip(2).Select(Function(o) CDbl(o)))

        Dim sOut As String = TestSetup.Printed(Sub() frm.BtnDayPrt.PerformClick())
        frm.Close()
        Assert.Contains("일계표(매출)", sOut)
        ' Name and sales share one line, with sales padded to 24. Receipt, discount and sum follow
        ' on the next line at widths 10, 10 and 12.
        Assert.Contains(vbLf & "사아상사" & "4,500".PadLeft(24) & vbLf & "2,000".PadLeft(10) & "100".PadLeft(10) & "2,100".PadLeft(12) & vbLf, sOut)
        Assert.Contains("매출합계 :" & "4,500".PadLeft(22), sOut)
    End Sub
End Class
