' Loads the stored sale lines for one ccode and seq into a trade grid and styles that grid.
' Load_Trader_saleSeq reads the sale table through GetSqlReader and turns each row into display
' strings in a DataTable named "Trader". It appends a totals row, binds the table to DG1, and then
' calls DG_Design and CreateStyleTrader. g_DBver decides which optional columns the query, the
' table and the style each include, so all three must use the same version cut-offs. m_sTblnm,
' cbWhere, iCmbArrInput_Opt, g_nMaxLine and g_dMulty are form or global state read along the way.
Option Strict Off
Option Explicit On

Imports System.Data.SqlServerCe

Partial Public Class FrmEntry

	Inherits System.Windows.Forms.Form

    '==============================================================================================

#Region "거래처조회"

    ''' <summary>
    ''' Returns the number of rows in the bound table, which includes the totals row. It returns 0
    ''' when no reader comes back or when any exception is raised.
    ''' </summary>
    Private Function Load_Trader_saleSeq(ByRef DG1 As System.Windows.Forms.DataGrid, _
                                     ByRef Tblnm As String, ByVal ccode As String, ByVal seq As Integer) As Integer
        Dim aDR As DataRow
        Dim aDT As System.Data.DataTable
        Dim strQuery As String
        Dim rowcount As Integer
        Dim rs As SqlCeDataReader = Nothing

        ' These running sums feed the totals row. Each one adds Val of the raw reader text, so a
        ' NULL field, whose ToString is "", counts as zero.
        Dim boxqnt_Sum As Double
        Dim piceqnt_Sum As Double
        Dim qnt_Sum As Double
        Dim price_Sum As Double
        Dim dc_Sum As Double
        Dim total_Sum As Double
        Dim amount_Sum As Double  '03.02추가
        Dim tax_Sum As Double   '03.02추가

        aDT = New DataTable("Trader")
        rowcount = 0
        boxqnt_Sum = 0
        piceqnt_Sum = 0
        qnt_Sum = 0
        price_Sum = 0
        dc_Sum = 0
        total_Sum = 0
        amount_Sum = 0
        tax_Sum = 0

        Try
            strQuery = ""

            ' g_DBver is compared ordinally as text, so versions must keep the same zero-padded
            ' width; "010" counts as later than "004". Reader ordinals 0 to 14 are the same in
            ' every branch, prnbigo lands at 15 and sale_dc at 16.
            If String.CompareOrdinal(g_DBver, "003") < 0 Then
                strQuery = strQuery & " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, scode, dealdate, pcode, code, amount, tax, seq "
            ElseIf String.CompareOrdinal(g_DBver, "003") = 0 Then
                strQuery = strQuery & " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, scode, dealdate, pcode, code, amount, tax, seq, prnbigo "
            ElseIf String.CompareOrdinal(g_DBver, "004") >= 0 Then
                strQuery = strQuery & " SELECT pname, pnorm, boxqnt, piceqnt, qnt, price, dc, total, scode, dealdate, pcode, code, amount, tax, seq, prnbigo, sale_dc "
            End If

            strQuery = strQuery & " FROM sale "  '03.02변경

            ' Single quotes in ccode are doubled so the value stays inside the SQL string literal.
            ' seq is an Integer, so it is appended as is.
            strQuery = strQuery & " WHERE ccode = '" & Replace(ccode, "'", "''") & "'"

            strQuery = strQuery & "   AND seq = " & seq

            ' An iCmbArrInput_Opt of 1 lists lines in descending code order, and any other value
            ' lists them ascending.
            If iCmbArrInput_Opt = 1 Then
                strQuery = strQuery & " ORDER BY code DESC "
            Else
                strQuery = strQuery & " ORDER BY code "
            End If

            ' GetSqlReader sets rs by reference, and a reader that is still Nothing is treated as
            ' a failure below.
            Call GetSqlReader(strQuery, rs)

            If Not rs Is Nothing Then
                ' The row fill and the totals row address these columns by index, so adding or
                ' reordering a column here means shifting those indexes. The table name "Trader"
                ' is what the style in CreateStyleTrader maps to.
                aDT.Columns.Add(New System.Data.DataColumn("S", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("N", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("상품명", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("규격", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("박스", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("낱개", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("총수량", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("단가", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("할인액", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("합계", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("창고", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("일자", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("상품코드", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("거래코드", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("공급가액", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("부가세", GetType(String)))
                aDT.Columns.Add(New System.Data.DataColumn("순번", GetType(String)))

                ' 비고 and 할인율 exist only for versions later than "002" and "003", which matches the
                ' prnbigo and sale_dc columns the query returns for those versions.
                If String.CompareOrdinal(g_DBver, "002") > 0 Then
                    aDT.Columns.Add(New System.Data.DataColumn("비고", GetType(String)))
                End If

                If String.CompareOrdinal(g_DBver, "003") > 0 Then
                    aDT.Columns.Add(New System.Data.DataColumn("할인율", GetType(String)))
                End If

                While (rs.Read())
                    aDR = aDT.NewRow()
                    rowcount = rowcount + 1

                    ' Column S starts blank, and N holds the sale row's seq from reader ordinal
                    ' 14.
                    aDR(0) = ""
                    aDR(1) = rs(14).ToString
                    aDR(2) = rs(0).ToString
                    aDR(3) = rs(1).ToString
                    ' Quantities and amounts go through Val and are then formatted with
                    ' "#,##0.###", so 1234.5 shows as "1,234.5" and 12 as "12". 합계 at index 9 is
                    ' copied as raw text without grouping.
                    aDR(4) = Format(Val(rs(2).ToString), "#,##0.###")
                    aDR(5) = Format(Val(rs(3).ToString), "#,##0.###")
                    aDR(6) = Format(Val(rs(4).ToString), "#,##0.###")
                    aDR(7) = Format(Val(rs(5).ToString), "#,##0.###")
                    aDR(8) = Format(Val(rs(6).ToString), "#,##0.###")
                    aDR(9) = rs(7).ToString
                    aDR(10) = rs(8).ToString
                    aDR(11) = rs(9).ToString
                    aDR(12) = rs(10).ToString
                    aDR(13) = rs(11).ToString
                    aDR(14) = Format(Val(rs(12).ToString), "#,##0.###")
                    aDR(15) = Format(Val(rs(13).ToString), "#,##0.###")
                    ' 순번 is the row's 1-based position in this listing, not a stored value.
                    aDR(COL_순번2) = rowcount.ToString

                    If String.CompareOrdinal(g_DBver, "002") > 0 Then
                        aDR(COL_비고2) = rs(15).ToString
                    End If

                    If String.CompareOrdinal(g_DBver, "003") > 0 Then
                        ' Reader ordinal 16 is sale_dc, which only the "004"-and-later SELECT
                        ' returns.
                        aDR(COL_할인율2) = rs(16).ToString
                    End If

                    ' For example, two rows with boxqnt 2 and 3 and total 1000 and 2500 give 박스
                    ' "5" and 합계 "3,500" in the totals row.
                    boxqnt_Sum = boxqnt_Sum + Val(rs(2).ToString)
                    piceqnt_Sum = piceqnt_Sum + Val(rs(3).ToString)
                    qnt_Sum = qnt_Sum + Val(rs(4).ToString)
                    price_Sum = price_Sum + Val(rs(5).ToString)
                    dc_Sum = dc_Sum + Val(rs(6).ToString)
                    total_Sum = total_Sum + Val(rs(7).ToString)
                    amount_Sum = amount_Sum + Val(rs(12).ToString) '03.02추가
                    tax_Sum = tax_Sum + Val(rs(13).ToString)  '03.02추가

                    aDT.Rows.Add(aDR)

                    ' The row is added before this check, so the table keeps g_nMaxLine + 1 data
                    ' rows; with g_nMaxLine = 100 the loop stops after row 101.
                    If rowcount > g_nMaxLine Then Exit While
                End While

                ' The totals row puts the 합계 label in the product name column, the sums in the
                ' numeric columns and blanks elsewhere. The optional columns are blanked only when
                ' they exist, because writing to a missing column would throw.
                aDR = aDT.NewRow()
                aDR(0) = ""
                aDR(1) = ""
                aDR(2) = "합계"
                aDR(3) = ""
                aDR(4) = Format(boxqnt_Sum, "#,##0.###")
                aDR(5) = Format(piceqnt_Sum, "#,##0.###")
                aDR(6) = Format(qnt_Sum, "#,##0.###")
                aDR(7) = Format(price_Sum, "#,##0.###")
                aDR(8) = Format(dc_Sum, "#,##0.###")
                aDR(9) = Format(total_Sum, "#,##0.###")
                aDR(10) = ""
                aDR(11) = ""
                aDR(12) = ""
                aDR(13) = ""
                aDR(14) = Format(amount_Sum, "#,##0.###")
                aDR(15) = Format(tax_Sum, "#,##0.###")
                aDR(COL_순번2) = ""
                If String.CompareOrdinal(g_DBver, "002") > 0 Then
                    aDR(COL_비고2) = ""
                End If
                If String.CompareOrdinal(g_DBver, "003") > 0 Then
                    aDR(COL_할인율2) = ""
                End If
                aDT.Rows.Add(aDR)

                ' The table is bound before DG_Design and CreateStyleTrader run. Because the count
                ' includes the totals row, an empty result returns 1, not 0.
                DG1.DataSource = aDT
                DG_Design(DG1)
                CreateStyleTrader(DG1)
                Load_Trader_saleSeq = aDT.Rows.Count
            Else
                ' A missing reader shows a message and returns 0 without binding, so DG1 keeps its
                ' previous data source.
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                Load_Trader_saleSeq = 0
            End If
        Catch ex As Exception
            ' An exception returns 0 without a message. If it happens after binding, the grid may
            ' already show the new table.
            Load_Trader_saleSeq = 0
        Finally
            ' The reader is closed on every path, including the early exit from the loop and a
            ' failure.
            If Not rs Is Nothing Then rs.Close()
        End Try

    End Function

    '거래 창에 따른 그리드 스타일 설정
    '=============================================================================================
    Private Sub CreateStyleTrader(ByRef DG1 As System.Windows.Forms.DataGrid)
        Dim TS1 As New System.Windows.Forms.DataGridTableStyle
        ' The array index is only a storage slot; the order of the Add calls below decides the
        ' display order.
        Dim GCS(18) As System.Windows.Forms.DataGridTextBoxColumn

        ' This must equal the DataTable's TableName for the grid to apply this style.
        TS1.MappingName = "Trader"

        GCS(0) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(0).HeaderText = "S"
        GCS(0).MappingName = "S"
        GCS(0).Width = Int(12 * g_dMulty)
        GCS(0).NullText = ""

        GCS(1) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(1).HeaderText = "N"
        GCS(1).MappingName = "N"
        ' Each width comes from GetRecentColWD1, given the panel's width file, a key and a
        ' default, and is then scaled by g_dMulty and truncated with Int. A default of 12 with
        ' g_dMulty 1.5 gives 18.
        GCS(1).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "14", 12) * g_dMulty)
        GCS(1).NullText = ""

        GCS(6) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(6).HeaderText = "상품명"
        GCS(6).MappingName = "상품명"
        GCS(6).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "01", 90) * g_dMulty)
        GCS(6).NullText = ""

        GCS(7) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(7).HeaderText = "규격"
        GCS(7).MappingName = "규격"
        GCS(7).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "02", 40) * g_dMulty)
        GCS(7).NullText = ""

        GCS(2) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(2).HeaderText = "박스"
        GCS(2).MappingName = "박스"
        ' The box column stays in the style but gets zero width unless the SelectBoxUse option is
        ' "True".
        If GetOptionValue("SelectBoxUse", "True") = "True" Then
            GCS(2).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "03", 35) * g_dMulty)
        Else
            GCS(2).Width = 0
        End If
        GCS(2).NullText = ""

        GCS(3) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(3).HeaderText = "낱개"
        GCS(3).MappingName = "낱개"
        GCS(3).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "04", 35) * g_dMulty)
        GCS(3).NullText = ""

        GCS(10) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(10).HeaderText = "총수량"
        GCS(10).MappingName = "총수량"
        GCS(10).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "05", 45) * g_dMulty)
        GCS(10).NullText = ""

        GCS(11) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(11).HeaderText = "단가"
        GCS(11).MappingName = "단가"
        GCS(11).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "06", 60) * g_dMulty)
        GCS(11).NullText = ""

        GCS(4) = New System.Windows.Forms.DataGridTextBoxColumn
        ' When cbWhere is at index 0, this slot maps to 수발주구분 instead of 할인액. A style shows data
        ' only for a table column of the same name.
        If cbWhere.SelectedIndex = 0 Then
            GCS(4).HeaderText = "수발주구분"
            GCS(4).MappingName = "수발주구분"
        Else
            GCS(4).HeaderText = "할인액"
            GCS(4).MappingName = "할인액"
        End If
        GCS(4).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "07", 50) * g_dMulty)
        GCS(4).NullText = ""

        GCS(5) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(5).HeaderText = "합계"
        GCS(5).MappingName = "합계"
        GCS(5).Width = Int(GetRecentColWD1("FrmEntry_PnlTrade.txt", "08", 50) * g_dMulty)
        GCS(5).NullText = ""

        GCS(13) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(13).HeaderText = "창고"
        GCS(13).MappingName = "창고"
        ' A width of 0 keeps 창고, 상품코드 and 거래코드 in the grid but hidden, so their values stay
        ' readable from each bound row.
        GCS(13).Width = Int(0 * g_dMulty)
        GCS(13).NullText = ""

        GCS(14) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(14).HeaderText = "일자"
        GCS(14).MappingName = "일자"
        GCS(14).Width = Int(70 * g_dMulty)
        GCS(14).NullText = ""

        GCS(8) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(8).HeaderText = "상품코드"
        GCS(8).MappingName = "상품코드"
        GCS(8).Width = Int(0 * g_dMulty)
        GCS(8).NullText = ""

        GCS(9) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(9).HeaderText = "거래코드"
        GCS(9).MappingName = "거래코드"
        GCS(9).Width = Int(0 * g_dMulty)
        GCS(9).NullText = ""

        GCS(15) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(15).HeaderText = "공급가액"
        GCS(15).MappingName = "공급가액"
        GCS(15).Width = Int(60 * g_dMulty)
        GCS(15).NullText = ""

        GCS(12) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(12).HeaderText = "부가세"
        GCS(12).MappingName = "부가세"
        GCS(12).Width = Int(60 * g_dMulty)
        GCS(12).NullText = ""

        ' The COL_ constants must differ from the fixed slots 0 to 15 and stay within the 19-slot
        ' array, or they would overwrite a style or go out of range.
        GCS(COL_순번2) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(COL_순번2).HeaderText = "순번"
        GCS(COL_순번2).MappingName = "순번"
        GCS(COL_순번2).Width = Int(30 * g_dMulty)
        GCS(COL_순번2).NullText = ""

        GCS(COL_비고2) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(COL_비고2).HeaderText = "비고"
        GCS(COL_비고2).MappingName = "비고"
        GCS(COL_비고2).Width = Int(60 * g_dMulty)
        GCS(COL_비고2).NullText = ""

        GCS(COL_할인율2) = New System.Windows.Forms.DataGridTextBoxColumn
        GCS(COL_할인율2).HeaderText = "할인율"
        GCS(COL_할인율2).MappingName = "할인율"
        GCS(COL_할인율2).Width = Int(0 * g_dMulty)
        GCS(COL_할인율2).NullText = ""

        TS1.GridColumnStyles.Add(GCS(0))

        ' The N column appears only when m_sTblnm is "sale" and the version is "002" or later.
        If m_sTblnm = "sale" And String.CompareOrdinal(g_DBver, "002") >= 0 Then
            TS1.GridColumnStyles.Add(GCS(1))
        End If

        TS1.GridColumnStyles.Add(GCS(6))
        TS1.GridColumnStyles.Add(GCS(7))
        TS1.GridColumnStyles.Add(GCS(2))
        TS1.GridColumnStyles.Add(GCS(3))
        TS1.GridColumnStyles.Add(GCS(10))
        TS1.GridColumnStyles.Add(GCS(11))
        TS1.GridColumnStyles.Add(GCS(4))
        TS1.GridColumnStyles.Add(GCS(5))
        TS1.GridColumnStyles.Add(GCS(13))
        TS1.GridColumnStyles.Add(GCS(14))
        TS1.GridColumnStyles.Add(GCS(8))
        TS1.GridColumnStyles.Add(GCS(9))
        TS1.GridColumnStyles.Add(GCS(15))
        TS1.GridColumnStyles.Add(GCS(12))
        TS1.GridColumnStyles.Add(GCS(COL_순번2))

        ' The 비고 and 할인율 styles use the same version cut-offs as the columns Load_Trader_saleSeq
        ' creates, and they are skipped unless m_sTblnm is "sale".
        If m_sTblnm = "sale" And String.CompareOrdinal(g_DBver, "003") >= 0 Then

            TS1.GridColumnStyles.Add(GCS(COL_비고2))

        End If

        If m_sTblnm = "sale" And String.CompareOrdinal(g_DBver, "004") >= 0 Then

            TS1.GridColumnStyles.Add(GCS(COL_할인율2))

        End If

        ' Clearing first leaves exactly one style mapped to Trader when the grid is reloaded.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TS1)

    End Sub

#End Region

End Class
