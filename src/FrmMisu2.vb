' Shows, per customer, sales or purchases against receipts or payments over a date range, and
' prints it as a daily report on one of two printer families. Search runs Refresh_Sheet, which
' queries either the sale/receive or the buy/payment tables depending on CmbSB, appends a totals
' row from GetTotalRow, binds the result to dgList and stores the row count in m_RowCount.
' Printing reads the data rows back from dgList, stops before the totals row using m_RowCount, and
' adds up its own totals. The Bluebird path goes through PvPrintInit, PvPrintText and PvPrintEnd,
' which act only when m_iPrinterType is 1.
Imports TORLAREX.modMain
Imports Microsoft.WindowsCE.Forms
Imports Bluebird.BIP.Printer
Imports System.Data.SqlServerCe

Public Class FrmMisu2
    ''' <summary>
    ''' Set to 1 only in BtnDayPrt_Click, just before the Bluebird routine runs; the PvPrint helpers
    ''' do nothing for any other value.
    ''' </summary>
    Private m_iPrinterType As Integer                   'Printer Type( Printer.DEFAULT, Printer.BIP_1300 )
    ''' <summary>
    ''' Created on the first PvPrintInit call and reused by later prints; PvPrintText and PvPrintEnd
    ''' use this field.
    ''' </summary>
    Private m_printer As Printer                        'Bluebird Printer Instance

    ''' <summary>
    ''' Of these constants only COL_거래처명 is read, as the grid column of the customer name when
    ''' printing.
    ''' </summary>
    Private Const COL_거래처명 As Integer = 0
    Private Const COL_거래처코드 As Integer = 1
    Private Const COL_매출액 As Integer = 2
    Private Const COL_입금액 As Integer = 3
    Private Const COL_할인액 As Integer = 4
    Private Const COL_수금액 As Integer = 5

    ''' <summary>
    ''' Rows bound to the grid including the appended totals row, so the print loops run to
    ''' m_RowCount - 2; three customers give 4 and print rows 0 to 2.
    ''' </summary>
    Private m_RowCount As Integer
    
    Private Sub FrmMisu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)

        '폼 로드
        FormInit(Me)

        CmbSB.Items.Clear()
        CmbSB.Items.Add("매입")
        CmbSB.Items.Add("매출")
        ' Selects sales as the default ledger. This also raises CmbSB_SelectedIndexChanged, which
        ' only clears the still-empty grid.
        CmbSB.SelectedIndex = 1

        ' Both bounds start at today's date-only text, so a first search covers a single day.
        DTdate1.Value = Format(Now(), "yyyy-MM-dd")
        DTdate2.Value = Format(Now(), "yyyy-MM-dd")
        Call InitGrid()

        Me.Show()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub InitGrid()
        Dim dgTabStyle As DataGridTableStyle

        '데이터 그리드 디자인
        modDBGrid.DG_Design(dgList)

        ' The order of the column styles sets the indices the print loops use with dgList(i, n): 1
        ' sales total, 2 received, 3 discount, 4 received plus discount.
        dgTabStyle = New DataGridTableStyle
        Call AddGridColumnStyle(dgTabStyle, "거래처명", "compname", 80)
        Call AddGridColumnStyle(dgTabStyle, "매출액", "saletot", 80)
        Call AddGridColumnStyle(dgTabStyle, "입금액", "recv", 80)
        Call AddGridColumnStyle(dgTabStyle, "할인액", "recvdc", 80)
        Call AddGridColumnStyle(dgTabStyle, "수금액", "recvtot", 80)
        Call AddGridColumnStyle(dgTabStyle, "거래처코드", "ccode", 0)
        dgList.TableStyles.Add(dgTabStyle)
    End Sub

    Private Sub Refresh_Sheet()
        Dim sSQL, sTable, sTable1 As String
        Dim table As DataTable

        table = New DataTable
        table.Columns.Add(New DataColumn("거래처명", GetType(String)))
        table.Columns.Add(New DataColumn("거래처코드", GetType(String)))
        table.Columns.Add(New DataColumn("매출액", GetType(String)))
        table.Columns.Add(New DataColumn("입금액", GetType(String)))
        table.Columns.Add(New DataColumn("할인액", GetType(String)))
        table.Columns.Add(New DataColumn("수금액", GetType(String)))

        ' Index 0 reads the purchase and payment tables and any other index reads the sale and
        ' receive tables. The columns keep the same aliases in both cases, so the grid and the
        ' totals work unchanged.
        If CmbSB.SelectedIndex = 0 Then
            sTable = "buy"
            sTable1 = "payment"
        Else                            '' 기본을 매출표로한다.
            sTable = "sale"
            sTable1 = "receive"
        End If

        ' Per-customer sums are computed in two derived tables and left-joined to customer. For
        ' example, sales of 1000 and one receipt with price 800 and dc 50 give saletot 1000, recv
        ' 800, recvdc 50 and recvtot 850.
        sSQL = "SELECT c.compname, c.code AS ccode"
        sSQL += ", a.saletot, b.recv, b.recvdc, b.recv+b.recvdc AS recvtot"
        sSQL += " FROM customer AS c"

        sSQL += " LEFT JOIN ("
        sSQL += " SELECT s.ccode, SUM(total) AS saletot"
        sSQL += " FROM " & sTable & " s"
        ' Both ends of between are inclusive. The dates go in as the 'yyyy-MM-dd' text dealdate holds.
        sSQL += " WHERE s.dealdate between '" & Format(DTdate1.Value, "yyyy-MM-dd") & "' and '" & Format(DTdate2.Value, "yyyy-MM-dd") & "'"
        sSQL += " group by s.ccode) AS a ON c.code = a.ccode"

        sSQL += " LEFT JOIN ("
        sSQL += " SELECT s.ccode, SUM(price) AS recv, SUM(dc) AS recvdc"
        sSQL += " FROM " & sTable1 & " s"
        sSQL += " WHERE s.dealdate between '" & Format(DTdate1.Value, "yyyy-MM-dd") & "' and '" & Format(DTdate2.Value, "yyyy-MM-dd") & "'"
        sSQL += " group by s.ccode) AS b ON c.code = b.ccode"

        ' Keeps only customers with sales or receipts in the range. A customer with only one side
        ' gets NULL on the other side, and the print loops turn that into 0 through Val.
        sSQL += " WHERE (a.saletot is not null OR b.recv is not null)"

        ' Whitespace-only text skips the filter. Single quotes are doubled so a name such as
        ' O'Neil stays inside the SQL string literal.
        If Trim(txtCName.Text) <> "" Then
            sSQL += " AND c.compname like '%" & txtCName.Text.Replace("'", "''") & "%' "
        End If

        '데이터 취득
        table = GetDataTable(sSQL)
        ' The totals are computed before the row is added, so they cover only customer rows. The
        ' row count taken next includes this extra row.
        table.Rows.Add(GetTotalRow(table))

        dgList.DataSource = table
        m_RowCount = table.Rows.Count
        ' Shows the result notice once the grid is bound.
        MessageSelect()
    End Sub

    ''' <summary>
    ''' Builds, but does not add, a row that sums columns 2 to 5 of the query result (saletot, recv,
    ''' recvdc, recvtot). Val turns empty cells from NULL sums into 0. For example, saletot values
    ''' of 1000 and 2500.5 give "3,500.5" under the "#,##0.###" pattern.
    ''' </summary>
    Private Function GetTotalRow(table As DataTable) As DataRow
        Dim total As DataRow = Nothing
        Dim newRow As DataRow

        newRow = table.NewRow
        Dim saleTot As Double = 0
        Dim recvTot As Double = 0
        Dim recvDcTot As Double = 0
        Dim recvTotTot As Double = 0

        For i As Integer = 0 To table.Rows.Count - 1
            saleTot += Val(table.Rows(i)(2).ToString)
            recvTot += Val(table.Rows(i)(3).ToString)
            recvDcTot += Val(table.Rows(i)(4).ToString)
            recvTotTot += Val(table.Rows(i)(5).ToString)
        Next

        newRow(0) = "합계"
        ' The code cell stays empty so the totals row matches no customer.
        newRow(1) = ""                  '거래처코드(합계이므로 빈 값)
        newRow(2) = Format(saleTot, "#,##0.###")
        newRow(3) = Format(recvTot, "#,##0.###")
        newRow(4) = Format(recvDcTot, "#,##0.###")
        newRow(5) = Format(recvTotTot, "#,##0.###")
        total = newRow

        Return total
    End Function

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call Refresh_Sheet()
    End Sub

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Close()
    End Sub

    ''' <summary>
    ''' Places PnlSelect at a point scaled by g_dMulty (for example, 50 and 114 become 100 and 228
    ''' at a factor of 2) and starts Timer1. Timer1_Tick hides it again, so the panel is a brief
    ''' notice. Errors here are ignored so a failed notice never interrupts a search.
    ''' </summary>
    Private Sub MessageSelect()
        Try
            PnlSelect.Location = New Point(CInt(Int(50 * g_dMulty)), CInt(Int(114 * g_dMulty)))
            PnlSelect.Visible = True

            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
        End Try

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Toggles the Windows CE soft keyboard.
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            PnlSelect.Visible = False

            ' Disabling the timer makes the notice hide only once per search.
            Timer1.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BtnTxtClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear2.Click
        txtCName.Text = ""
        txtCName.Focus()
    End Sub

    Private Sub BtnDayPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDayPrt.Click
        Dim Prt_Type As Integer = 0

        '인쇄할 데이터 체크
        If dgList.VisibleRowCount < 1 Then
            MessageBox.Show("출력할 데이터가 없습니다.")
            Return
        End If

        ' The "Printer" option selects the output path. Codes in the first group use the Bluebird
        ' routine and codes 18 to 23 use the PrinterControl routine; any other code only shows a
        ' message.
        Prt_Type = Val(GetOptionValue("Printer", 0))

        Select Case Prt_Type
            Case 0, 1, 3, 6, 7, 9, 14, 15
                ' Must be set before PrintDay_Bip1300, because PvPrintInit, PvPrintText and
                ' PvPrintEnd only act on type 1.
                m_iPrinterType = 1
                PrintDay_Bip1300()
            Case 18, 19, 20, 21, 22, 23
                PrintDay_STM_7700()
            Case Else
                MessageBox.Show("지원되지 않는 프린터 기종입니다.(블루버드1300기종만 가능합니다.)")
        End Select
    End Sub

    'STM 7700 KP 메이트~ 순서대로 ( 대화면 프린터 )
    Private Sub PrintDay_STM_7700()
        Dim ret As Integer
        Dim model As String
        Dim comm As String
        Dim recv As String
        Dim RetSB As String
        Dim i, j As Integer
        Dim sComp As String
        Dim sSum, sDc, sRecv As String
        Dim lBold As Long           '인쇄옵션에 따른 Bold설정 (2008.03.13)
        ' Tracks whether the Catch block must still close the printer after an exception.
        Dim bOpened As Boolean = False

        '인쇄할 데이터 체크
        If dgList.VisibleRowCount < 1 Then
            MessageBox.Show("출력할 데이터가 없습니다.")
            Return
        End If

        Try
            '인쇄 옵션 설정
            If OPT_PrtBold = "True" Then
                ' Added to the bold code passed to PrinterSetBold further down, so the bold option
                ' changes only the body lines and not the title.
                lBold = &H2
            Else
                lBold = &H0
            End If

            If CmbSB.SelectedIndex = 0 Then
                model = "매입"
                comm = "출금"
                recv = "지불"
            Else                            '' 기본을 매출표로한다.
                model = "매출"
                comm = "입금"
                recv = "수금"
            End If

            PrinterControl.PrinterOpen()
            bOpened = True
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            PrinterControl.PrinterSetFontLang(2013)
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)    '인쇄포맷 변겅(2008.06.12)

            PrinterControl.PrinterSetFontSize(2004, 2005) '폰트, 비율 설정
            PrinterControl.PrinterSetAlign(2101) '정렬설정
            PrinterControl.PrinterSetBold(2000)
            PrinterControl.PrinterPrint(" " & vbCrLf)

            PrinterControl.PrinterPrint("일계표(" & model & ")" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000) '폰트, 비율 설정
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterSetBold(2000 + lBold)
            PrinterControl.PrinterLineFeed(1)

            PrinterControl.PrinterPrint("기  간 : " & DTdate1.Text & " ~ " & DTdate2.Text & vbCrLf)
            PrinterControl.PrinterPrint("처리자 : " & g_sUsernm & vbCrLf)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterPrint(" 거래처명              총" & model & "액" & vbCrLf)
            PrinterControl.PrinterPrint(" " & comm & "금액   할인금액   총" & recv & "액" & vbCrLf)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            ' Totals are recomputed from the grid rows rather than read from the formatted totals
            ' row. Index 0 is sales, 1 received, 2 discount and 3 received plus discount.
            Dim dTotal(3) As Double
            Dim dVal(3) As Double

            For i = 0 To m_RowCount - 2
                '데이터 취득
                dVal(0) = Val(dgList(i, 1).ToString)
                dVal(1) = Val(dgList(i, 2).ToString)
                dVal(2) = Val(dgList(i, 3).ToString)
                dVal(3) = Val(dgList(i, 4).ToString)

                '합계 구하기
                For j = 0 To 3
                    dTotal(j) = dTotal(j) + dVal(j)
                Next j

                ' Each customer takes two 32-character lines. The first holds the 19-column name
                ' field from HLeft plus the sales amount padded to 13, and the second holds 10 +
                ' 10 + 12 columns. Together they line up with the 32-character rule lines.
                sComp = HLeft(dgList(i, COL_거래처명).ToString, 19, False)
                ' "#,##0" rounds to whole units; 1234567.4 prints as "1,234,567".
                sSum = Format(dVal(0), "#,##0").PadLeft(13)
                sDc = Format(dVal(1), "#,##0").PadLeft(10)
                sRecv = Format(dVal(2), "#,##0").PadLeft(10)
                RetSB = Format(dVal(3), "#,##0").PadLeft(12)

                PrinterControl.PrinterPrint(sComp & sSum + vbCrLf)
                PrinterControl.PrinterPrint(sDc & sRecv & RetSB + vbCrLf)

            Next i

            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            ' Each total is a label followed by the amount right-aligned in 22 characters.
            PrinterControl.PrinterPrint(model & "합계 :" & Format(dTotal(0), "#,##0").PadLeft(22) & vbCrLf)
            PrinterControl.PrinterPrint(comm & "합계 :" & Format(dTotal(1), "#,##0").PadLeft(22) & vbCrLf)
            PrinterControl.PrinterPrint("할인합계 :" & Format(dTotal(2), "#,##0").PadLeft(22) & vbCrLf)
            PrinterControl.PrinterPrint(recv & "합계 :" & Format(dTotal(3), "#,##0").PadLeft(22) & vbCrLf)
            ' Feeds the number of blank lines set in OPT_PrtBlank after the report.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' Waits for the job before closing. The result code selects a silent close (999), a
            ' paper message (1017), an overhead message (1018), or a normal close.
            ret = PrinterControl.PrinterWaitComplete()
            PrinterControl.PrinterSetFontLang(2012)
            If ret = 999 Then
                PrinterControl.PrinterClose()
                Return
            ElseIf ret = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Return
            ElseIf ret = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                Return
            Else
                ' Cleared before the normal close so an exception thrown by PrinterClose does not
                ' close the printer a second time in Catch.
                bOpened = False
                PrinterControl.PrinterClose()
            End If
        Catch ex As Exception
            If bOpened Then PrinterControl.PrinterClose()
            MessageBox.Show(ex.Message, "일계표 인쇄")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for type 1 after the printer opens on port 0 and accepts density, line
    ''' spacing and font settings. For other types it returns the default False.
    ''' </summary>
    Private Function PvPrintInit() As Boolean
        Select Case m_iPrinterType
            Case 1
                If m_printer Is Nothing Then
                    m_printer = New Printer()
                End If

                If Not (m_printer.Open(0)) Then
                    MessageBox.Show("Printer Open Error")
                    Return False
                End If

                Try
                    m_printer.SetDensity(4)
                    m_printer.SetLineSpacing(24)
                    m_printer.RegisterFontType(2)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "프린터 초기화 오류")
                    Return False
                End Try
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Sends one line with a print option value; for types other than 1 it does nothing.
    ''' </summary>
    Private Sub PvPrintText(ByVal sText As String, ByVal iOption As Long)
        Select Case m_iPrinterType
            Case 1
                m_printer.PrintText(sText, iOption)
        End Select
    End Sub

    ''' <summary>
    ''' Waits for the queued text to print before closing the port.
    ''' </summary>
    Private Sub PvPrintEnd()
        Select Case m_iPrinterType
            Case 1
                m_printer.WaitUntilPrintEnd()
                m_printer.Close()
        End Select
    End Sub

    Private Sub PrintDay_Bip1300()
        Dim i As Integer
        Dim m_printer As Printer = New Printer()
        Dim lBold As Long           '인쇄옵션에 따른 Bold설정 (2008.03.13)
        Dim model As String         '매출/매입
        Dim comm As String          '입금/출금
        Dim recv As String          '수금/지불
        Dim sComp As String
        Dim sSum, sDc, sRecv, RetSB As String

        '인쇄 옵션 설정
        If OPT_PrtBold = "True" Then
            ' The Bluebird option value for bold is passed to PvPrintText on each body line; the
            ' title uses its own option value.
            lBold = &H1
        Else
            lBold = &H0
        End If

        If CmbSB.SelectedIndex = 0 Then
            model = "매입"
            comm = "출금"
            recv = "지불"
        Else                            '' 기본을 매출표로한다.
            model = "매출"
            comm = "입금"
            recv = "수금"
        End If

        Try
            '프린터 초기화
            If Not (PvPrintInit()) Then
                Return
            End If

            PvPrintText("일계표(" & model & ")" & vbCrLf, 58)
            PvPrintText(" " & vbCrLf, lBold)

            PvPrintText("기  간 : " & DTdate1.Text & " ~ " & DTdate2.Text & vbCrLf, lBold)
            PvPrintText("처리자 : " & g_sUsernm & vbCrLf, lBold)
            PvPrintText("================================" & vbCrLf, lBold)
            PvPrintText(" 거래처명              총" & model & "액" & vbCrLf, lBold)
            PvPrintText(" " & comm & "금액   할인금액   총" & recv & "액" & vbCrLf, lBold)
            PvPrintText("================================" & vbCrLf, lBold)

            '데이터 수신
            If dgList.VisibleRowCount < 1 Then
                MessageBox.Show("출력할 데이터가 없습니다.")
                Return
            End If

            Dim dVal(3), dTotal(3) As Double
            Dim j As Integer

            ' Same row walk and column mapping as the PrinterControl routine, skipping the last
            ' grid row, which holds the totals.
            For i = 0 To m_RowCount - 2
                '데이터 취득
                dVal(0) = Val(dgList(i, 1).ToString)
                dVal(1) = Val(dgList(i, 2).ToString)
                dVal(2) = Val(dgList(i, 3).ToString)
                dVal(3) = Val(dgList(i, 4).ToString)

                '합계 구하기
                For j = 0 To 3
                    dTotal(j) = dTotal(j) + dVal(j)
                Next j

                sComp = HLeft(dgList(i, COL_거래처명).ToString, 19, False)
                sSum = Format(dVal(0), "#,##0").PadLeft(13)
                sDc = Format(dVal(1), "#,##0").PadLeft(10)
                sRecv = Format(dVal(2), "#,##0").PadLeft(10)
                RetSB = Format(dVal(3), "#,##0").PadLeft(12)

                PvPrintText(sComp & sSum + vbCrLf, lBold)
                PvPrintText(sDc & sRecv & RetSB + vbCrLf, lBold)
            Next i

            PvPrintText("--------------------------------" & vbCrLf, lBold)

            PvPrintText(model & "합계 :" & Format(dTotal(0), "#,##0").PadLeft(22) & vbCrLf, lBold)
            PvPrintText(comm & "합계 :" & Format(dTotal(1), "#,##0").PadLeft(22) & vbCrLf, lBold)
            PvPrintText("할인합계 :" & Format(dTotal(2), "#,##0").PadLeft(22) & vbCrLf, lBold)
            PvPrintText(recv & "합계 :" & Format(dTotal(3), "#,##0").PadLeft(22) & vbCrLf, lBold)

            ' The loop runs from 0 inclusive, so an OPT_PrtBlank of "3" sends four blank lines.
            For i = 0 To Val(OPT_PrtBlank)
                PvPrintText(vbCrLf, 0)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "인쇄")
        Finally
            ' Runs on every exit from the Try block, including the early Returns, so the wait and
            ' close always happen.
            PvPrintEnd()
        End Try
    End Sub

    Private Sub CmbSB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSB.SelectedIndexChanged
        ' Clears the grid so rows from the other ledger are not printed under headings built from
        ' the new CmbSB choice.
        dgList.DataSource = Nothing
    End Sub
End Class
