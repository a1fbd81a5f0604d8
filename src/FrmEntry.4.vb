' Looks up a customer by the name typed on the entry form and, once one customer is settled, fills
' the trade grid with that customer's order, purchase or sale lines plus a totals row. Cust_Search
' calls modDBGrid.Load_Customer: several hits open the customer picker panel, while one hit copies
' code and name into the text boxes, resets m_seq and calls Refresh_Trader. Refresh_Trader picks
' Load_Trader_saleSeq or Load_Trader from the table name m_sTblnm, the schema level g_DBver and
' m_seq, and stores the returned row count in m_RowCount. Load_Trader builds a table-specific
' query, lays out one of two column sets and uses ConvertDataFormat to round prices and amounts to
' the configured decimals.
Imports System.Data.SqlServerCe
Imports TORLAREX.modDBFunc
Imports TORLAREX.modMain
Imports TORLAREX.modDBGrid

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form
#Region " Windows Form 디지이너에서 생성한 코드 "
#End Region

#Region " 멤버 변수, 상수 정의 "

#End Region

#Region " 거래처 관련 처리함수 "
    ''' <summary>
    ''' Searches customers whose name matches txtCName for the trade type in m_sTranBuySale.
    ''' Load_Customer fills DGCustomer and returns the hit count that drives the branches below.
    ''' </summary>
    Private Sub Cust_Search()
        Dim iCount As Integer
        Try
            ' The wait cursor is reset both after the branches and in the Catch, so an exception
            ' during the load or the messages does not leave it spinning.
            Cursor.Current = Cursors.WaitCursor

            iCount = modDBGrid.Load_Customer(DGCustomer, txtCName.Text, m_sTranBuySale, "", "FrmEntry_customer.txt")
            '2009-07-10 수정 (스타일 설정위치 변경, 잘못된 값 입력시 포커스 수정)
            CreateStyleCustomer(DGCustomer)

            ' With more than one hit, the customer panel is shown at the offsets g_iOSX, g_iOSY so
            ' the user can pick from DGCustomer. The text boxes are left unchanged here.
            If iCount > 1 Then  'refresh grid
                pnlCustomer.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
                pnlCustomer.Visible = True
            ElseIf iCount = 0 Then
                MessageBox.Show("검색된 거래처가 없습니다")
            Else
                ' Any count that is neither above 1 nor 0, normally exactly 1, lands here and
                ' reads the first grid row directly.
                txtPNorm.Focus()
                ' A single row whose code cell is empty counts as no real customer. The name box
                ' is cleared and refocused instead of loading trades.
                If DGCustomer.Item(0, 0).ToString = "" Then
                    MessageBox.Show("거래처를 입력해 주십시요")
                    txtCName.Text = ""
                    txtCName.Focus()
                Else
                    ' Column 0 of the hit holds the customer code and column 1 the name. The code
                    ' in txtCcode is what the trade load filters on.
                    txtCcode.Text = DGCustomer.Item(0, 0).ToString
                    txtCName.Text = DGCustomer.Item(0, 1).ToString
                    txtPName.Focus()

                    ' Resetting m_seq to 0 makes Refresh_Trader take the plain Load_Trader path
                    ' for a newly chosen customer, because the sequence-filtered load needs a
                    ' nonzero m_seq.
                    m_seq = 0
                    Refresh_Trader(txtCcode.Text)
                End If

            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads DGTrade for the customer code currently in txtCcode, which is the value both loaders
    ''' receive, and keeps the grid row count in m_RowCount.
    ''' </summary>
    Private Sub Refresh_Trader(ByVal ccode As String)
        m_RowCount = 0
        ' g_DBver is compared as a string, so the ordering holds for equal-width zero-padded
        ' values, e.g. "003" > "002". Only sale tables at schema "002" or later with a chosen
        ' sequence use the sequence-filtered load.
        If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
            m_RowCount = Load_Trader_saleSeq(DGTrade, m_sTblnm, txtCcode.Text, m_seq)
        Else
            m_RowCount = Load_Trader(DGTrade, m_sTblnm, txtCcode.Text)
        End If
    End Sub

    ''' <summary>
    ''' Fills DG1 with one row per trade line of the given table for the customer, followed by a
    ''' totals row. It returns the number of grid rows including that totals row, e.g. 3 lines give
    ''' 4, and returns 0 when the read fails.
    ''' </summary>
    Private Function Load_Trader(ByRef DG1 As DataGrid, ByRef Tblnm As String, ByVal ccode As String) As Integer
        Dim reader As SqlCeDataReader = Nothing
        Dim tmpset As DataTable = New DataTable("Trader")
        Dim tmpRow As DataRow
        Dim cnt As Integer = 0
        Dim Sum1 As Double = 0
        Dim Sum2 As Double = 0
        Dim Sum3 As Double = 0
        Dim Sum4 As Double = 0
        Dim Sum5 As Double = 0
        Dim Sum6 As Double = 0
        Dim Sum7 As Double = 0
        Dim Sum8 As Double = 0
        Dim Sql As String
        Dim itmp As Integer

        Try
            Sql = ""
            ' Every SELECT keeps the same meaning at positions 0 to 13 (name, spec, box, piece,
            ' quantity, price, discount, total, two text fields, product code, trade code, amount,
            ' tax), so later code reads them by position. For sale, seq, prnbigo and sale_dc are
            ' added at positions 14 to 16 as the schema level rises.
            Select Case Tblnm
                Case "order_m"
                    Sql += " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, odate, pdate, pcode, code, amount, tax "
                    Sql += " FROM order_m "

                Case "buy"
                    Sql += " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, scode, dealdate, pcode, code, amount, tax "
                    Sql += " FROM buy "

                Case "sale"
                    If g_DBver < "002" Then '기존보다 칼럼이 추가 된 경우에는
                        Sql += " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, scode, dealdate, pcode, code, amount, tax "
                    ElseIf g_DBver < "003" Then
                        Sql += " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, scode, dealdate, pcode, code, amount, tax, seq "
                        '전에 쓰던 DB에서 순번란에 null 값이 들어갈 경우 문제 발생.(0)라는 값을 추가해줘야 함
                    ElseIf g_DBver = "003" Then
                        Sql += " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, scode, dealdate, pcode, code, amount, tax, seq, prnbigo "
                    ElseIf g_DBver >= "004" Then
                        Sql += " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, scode, dealdate, pcode, code, amount, tax, seq, prnbigo, sale_dc"
                    End If
                    Sql += " FROM sale "

            End Select
            ' Single quotes in the code are doubled before it is embedded, e.g. A'B becomes
            ' 'A''B', so the string literal stays closed.
            Sql += " WHERE ccode = '" & Replace(ccode, "'", "''") & "'"

            ' Option 1 lists the highest trade codes first; any other value sorts ascending.
            If iCmbArrInput_Opt = 1 Then
                Sql += " ORDER BY code DESC "
            Else
                Sql += " ORDER BY code "
            End If

            GetSqlReader(Sql, reader)

            ' A reader of Nothing is reported as a data transfer problem, and the function returns
            ' 0 without touching the grid.
            If reader Is Nothing = False Then
                '2009-08-13 수정 (칼럼수추가 (합계, 부가세), 칼럼표시 변경 (총수량 sum->total 함수로 합산으로 변경))

                If Tblnm <> "sale" Or g_DBver < "002" Then '기존보다 칼럼이 추가 된 경우에는
                    ' The legacy layout (any non-sale table, or sale below schema "002") has 16
                    ' columns, starting with a blank selection column S and ending with the
                    ' running number. For order_m the eighth header differs, but it is filled from
                    ' the same query position as the discount.
                    tmpset.Columns.Add(New DataColumn("S", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("상품명", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("규격", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("박스", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("낱개", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("총수량", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("단가", GetType(System.String)))

                    If Tblnm = "order_m" Then
                        tmpset.Columns.Add(New DataColumn("수발주구분", GetType(System.String)))
                    Else
                        tmpset.Columns.Add(New DataColumn("할인액", GetType(System.String)))
                    End If
                    tmpset.Columns.Add(New DataColumn("합계", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("창고", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("일자", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("상품코드", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("거래코드", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("공급가액", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("부가세", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("순번", GetType(System.String)))

                Else
                    ' In the sale layout from schema "002", the seq value goes into column N ahead
                    ' of the name, so every later column sits one place to the right of the legacy
                    ' layout.
                    tmpset.Columns.Add(New DataColumn("S", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("N", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("상품명", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("규격", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("박스", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("낱개", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("총수량", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("단가", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("할인액", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("합계", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("창고", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("일자", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("상품코드", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("거래코드", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("공급가액", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("부가세", GetType(System.String)))
                    tmpset.Columns.Add(New DataColumn("순번", GetType(System.String)))
                    ' The remark and rate columns exist only above schema "002" and "003". The
                    ' same schema tests guard the writes to COL_비고2 and COL_할인율2 below, keeping
                    ' row writes in step with the columns that exist.
                    If g_DBver > "002" Then
                        tmpset.Columns.Add(New DataColumn("비고", GetType(System.String)))
                    End If
                    If g_DBver > "003" Then
                        tmpset.Columns.Add(New DataColumn("할인율", GetType(System.String)))
                    End If
                End If

                ' cnt numbers the rows from 1 and is shown in the running-number column. It is not
                ' read from the database.
                Do While reader.Read
                    tmpRow = tmpset.NewRow
                    cnt += 1
                    If Tblnm <> "sale" Or g_DBver < "002" Then '기존보다 칼럼이 추가 된 경우
                        tmpRow(0) = ""
                        tmpRow(1) = reader.Item(0).ToString
                        tmpRow(2) = reader.Item(1).ToString
                        ' Val turns the text into a number, giving 0 for non-numeric text. The
                        ' mask adds thousands separators and up to three decimals, e.g. 1234.5
                        ' becomes "1,234.5".
                        tmpRow(3) = Format(Val(reader.Item(2).ToString), "#,##0.###")
                        tmpRow(4) = Format(Val(reader.Item(3).ToString), "#,##0.###")
                        tmpRow(5) = Format(Val(reader.Item(4).ToString), "#,##0.###")
                        tmpRow(6) = Format(Val(reader.Item(5).ToString), "#,##0.###")
                        tmpRow(7) = Format(Val(reader.Item(6).ToString), "#,##0.###")
                        tmpRow(8) = Format(Val(reader.Item(7).ToString), "#,##0.###")
                        ' In the legacy layout, positions 8 to 13 are copied as text without
                        ' formatting, including the amount and tax.
                        tmpRow(9) = reader.Item(8).ToString
                        tmpRow(10) = reader.Item(9).ToString
                        tmpRow(11) = reader.Item(10).ToString
                        tmpRow(12) = reader.Item(11).ToString
                        tmpRow(13) = reader.Item(12).ToString
                        tmpRow(14) = reader.Item(13).ToString
                        tmpRow(15) = cnt.ToString
                    Else
                        tmpRow(0) = ""
                        tmpRow(1) = reader.Item(14).ToString
                        tmpRow(2) = reader.Item(0).ToString
                        tmpRow(3) = reader.Item(1).ToString
                        tmpRow(4) = Format(Val(reader.Item(2).ToString), "#,##0.###")
                        tmpRow(5) = Format(Val(reader.Item(3).ToString), "#,##0.###")
                        tmpRow(6) = Format(Val(reader.Item(4).ToString), "#,##0.###")
                        ' In the sale layout, price uses g_iPriDecNum decimals, while discount,
                        ' total, amount and tax use g_iWonDecNum. With 0 decimals, 1234.6 is shown
                        ' as "1,235".
                        tmpRow(7) = Format(Val(reader.Item(5).ToString), ConvertDataFormat(g_iPriDecNum))
                        tmpRow(8) = Format(Val(reader.Item(6).ToString), ConvertDataFormat(g_iWonDecNum))
                        tmpRow(9) = Format(Val(reader.Item(7).ToString), ConvertDataFormat(g_iWonDecNum))
                        tmpRow(10) = reader.Item(8).ToString
                        tmpRow(11) = reader.Item(9).ToString
                        tmpRow(12) = reader.Item(10).ToString
                        tmpRow(13) = reader.Item(11).ToString
                        tmpRow(14) = Format(Val(reader.Item(12).ToString), ConvertDataFormat(g_iWonDecNum))
                        tmpRow(15) = Format(Val(reader.Item(13).ToString), ConvertDataFormat(g_iWonDecNum))
                        ' COL_순번2, COL_비고2 and COL_할인율2 are the column indexes for the sale
                        ' layout's trailing columns. Reader positions 15 and 16 exist only in the
                        ' SELECTs for schema "003" and "004" upward.
                        tmpRow(COL_순번2) = cnt.ToString
                        If g_DBver > "002" Then
                            tmpRow(COL_비고2) = reader.Item(15).ToString '비고란
                        End If
                        If g_DBver > "003" Then
                            tmpRow(COL_할인율2) = reader.Item(16).ToString '할인율
                        End If
                    End If

                    ' The totals read by query position, which is the same in both layouts, so one
                    ' set of sums serves either grid. Sum1 to Sum3 are the box, piece and total
                    ' quantities.
                    Sum1 = Sum1 + Val(reader.Item(2).ToString)
                    Sum2 = Sum2 + Val(reader.Item(3).ToString)
                    Sum3 = Sum3 + Val(reader.Item(4).ToString)
                    ' Adding the Format result converts the string back to a number, so each row
                    ' is rounded to g_iPriDecNum (price) or g_iWonDecNum (amounts) decimals before
                    ' summing. With 0 decimals, two rows of 1.4 total 2, not 2.8. Sum1 to Sum3 add the raw values unrounded.
                    Sum4 = Sum4 + Format(Val(reader.Item(5).ToString), ConvertDataFormat(g_iPriDecNum))
                    ' For order_m, Sum5 is never added to and stays 0, so its totals cell shows
                    ' zero under the order-type header.
                    If Tblnm <> "order_m" Then
                        Sum5 = Sum5 + Format(Val(reader.Item(6).ToString), ConvertDataFormat(g_iWonDecNum))
                    End If
                    Sum6 = Sum6 + Format(Val(reader.Item(7).ToString), ConvertDataFormat(g_iWonDecNum))
                    Sum7 = Sum7 + Format(Val(reader.Item(12).ToString), ConvertDataFormat(g_iWonDecNum))
                    Sum8 = Sum8 + Format(Val(reader.Item(13).ToString), ConvertDataFormat(g_iWonDecNum))

                    tmpset.Rows.Add(tmpRow)

                    ' The row is added before this test, so with g_nMaxLine = 100 the loop stops
                    ' after the 101st data row. The totals then cover only the rows shown.
                    If cnt > g_nMaxLine Then Exit Do
                Loop

                ' The totals row puts its label in the name column (1 or 2, by layout) and each
                ' sum under the matching data column, leaving text columns blank. All totals use
                ' the three-decimal mask whatever the decimal settings are.
                tmpRow = tmpset.NewRow
                If Tblnm <> "sale" Or g_DBver < "002" Then
                    tmpRow(0) = ""
                    tmpRow(1) = "합계"
                    tmpRow(2) = ""
                    tmpRow(3) = Format(Sum1, "#,##0.###")
                    tmpRow(4) = Format(Sum2, "#,##0.###")
                    tmpRow(5) = Format(Sum3, "#,##0.###")
                    tmpRow(6) = Format(Sum4, "#,##0.###")
                    tmpRow(7) = Format(Sum5, "#,##0.###")
                    tmpRow(8) = Format(Sum6, "#,##0.###")
                    tmpRow(9) = ""
                    tmpRow(10) = ""
                    tmpRow(11) = ""
                    tmpRow(12) = ""
                    tmpRow(13) = Format(Sum7, "#,##0.###")
                    tmpRow(14) = Format(Sum8, "#,##0.###")
                    tmpRow(15) = ""
                Else
                    tmpRow(0) = ""
                    tmpRow(1) = ""
                    tmpRow(2) = "합계"
                    tmpRow(3) = ""
                    tmpRow(4) = Format(Sum1, "#,##0.###")
                    tmpRow(5) = Format(Sum2, "#,##0.###")
                    tmpRow(6) = Format(Sum3, "#,##0.###")
                    tmpRow(7) = Format(Sum4, "#,##0.###")
                    tmpRow(8) = Format(Sum5, "#,##0.###")
                    tmpRow(9) = Format(Sum6, "#,##0.###")
                    tmpRow(10) = ""
                    tmpRow(11) = ""
                    tmpRow(12) = ""
                    tmpRow(13) = ""
                    tmpRow(14) = Format(Sum7, "#,##0.###")
                    tmpRow(15) = Format(Sum8, "#,##0.###")
                    tmpRow(COL_순번2) = ""
                    If g_DBver > "002" Then
                        tmpRow(COL_비고2) = ""
                    End If
                    If g_DBver > "003" Then
                        tmpRow(COL_할인율2) = ""
                    End If
                End If
                tmpset.Rows.Add(tmpRow)


                ' The grid is bound to the new table before DG_Design and CreateStyleTrader run.
                ' The count is taken from the table afterwards, so it includes the totals row.
                DG1.DataSource = tmpset
                DG_Design(DG1)
                CreateStyleTrader(DG1)
                itmp = tmpset.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                itmp = 0
            End If
        Catch ex As Exception
            ' Any failure while querying or filling the grid is reported and returns 0.
            MessageBox.Show(ex.Message)
            itmp = 0
        Finally
            ' Closing the reader in Finally releases it whether the load succeeds or the grid
            ' setup throws.
            If reader IsNot Nothing Then reader.Close()
        End Try

        Return itmp
    End Function

    ''' <summary>
    ''' Builds a Format mask with count optional decimals, e.g. 2 gives "#,##0.##", while 0 or any
    ''' negative count gives "#,##0". count is passed ByRef but is not changed.
    ''' </summary>
    Private Function ConvertDataFormat(ByRef count As Integer) As String
        Dim StrRet As String = "#,##0"
        Dim i As Integer
        If count > 0 Then
            StrRet = StrRet & "."
            For i = 1 To count
                StrRet = StrRet & "#"
            Next
        End If
        Return StrRet
    End Function

#End Region


End Class
