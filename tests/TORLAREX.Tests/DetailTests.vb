''' <summary>
''' Checks the detail list and the detail print against fixed sales and receipts on one day. Each
''' test uses its own date, so rows the other test added stay outside its range.
''' </summary>
Public Class DetailTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    ''' <summary>
    ''' Two sales of 가나마트 and one of 다라슈퍼 on the day, one sale the day after, a receipt.
    ''' </summary>
    Private Sub AddDay(ByVal sDay As String)
        ' On the day, 가나마트 has 1600 + 900 = 2500 and 다라슈퍼 1800, 4300 in all. The 5000 sale falls
        ' on the next day and is left out.
        For Each s As String In New String() {"'1001', '가나마트', 1600, '" & sDay & "'", "'1001', '가나마트', 900, '" & sDay & "'", _
                                              "'1002', '다라슈퍼', 1800, '" & sDay & "'", "'1002', '다라슈퍼', 5000, date('" & sDay & "', '+1 day')"}
            SqlExecute("INSERT INTO sale (ccode, cname, total, dealdate) VALUES (" & s & ")")
        Next
        ' A receipt of 1000 with a discount of 100 gives the 1,100 shown for receipts.
        SqlExecute("INSERT INTO receive (ccode, dealdate, price, dc) VALUES ('1001', '" & sDay & "', 1000, 100)")
    End Sub

    <Fact>
    Public Sub DetailListsTheChosenKindInTheRangeWithItsTotal()
        AddDay("2031-02-02")
        Dim frm As New FrmDetail
        frm.Show()
        frm.DTdate1.Value = #2/2/2031#
        frm.DTdate2.Value = #2/2/2031#
        ' Kind 2 lists the three sales of the day; kind 3 lists the receipt.
        frm.CmbKind.SelectedIndex = 2
        frm.btnSearch.PerformClick()
        Assert.Equal(3, CType(frm.dgList.DataSource, DataTable).Rows.Count)
        Assert.Equal("합계 : 4,300", frm.LblTotal.Text)

        frm.CmbKind.SelectedIndex = 3
        frm.btnSearch.PerformClick()
        Assert.Equal("합계 : 1,100", frm.LblTotal.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub DetailPrintPrintsEachCustomersTotals()
        AddDay("2031-03-03")
        Dim frm As New FrmDetailPrint
        frm.Show()
        frm.DTdate1.Value = #3/3/2031#
        frm.DTdate2.Value = #3/3/2031#
        frm.btnSearch.PerformClick()
        Dim sPrinted As String = TestSetup.Printed(Sub() frm.BtnPrt.PerformClick())
        frm.Close()

        Assert.Contains("가나마트" & vbLf & "  매출 :" & "2,500".PadLeft(24) & vbLf & "  입금 :" & "1,100".PadLeft(24), sPrinted)
        ' 다라슈퍼 has no receipt, so its sales line is followed directly by a line break.
        Assert.Contains("다라슈퍼" & vbLf & "  매출 :" & "1,800".PadLeft(24) & vbLf, sPrinted)
        Assert.Contains("매출합계 :" & "4,300".PadLeft(22), sPrinted)
    End Sub
End Class
