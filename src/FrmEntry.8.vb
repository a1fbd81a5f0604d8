' Searches the product master for the trade-entry form and moves a chosen product into the entry
' fields. A button click runs Prod_Search, which checks that a customer is set and then either
' fills the multi-product panel or calls SelectProduct. SelectProduct runs the full or quick
' search and shows the product panel when several rows match. With exactly one row it copies code,
' name, norm and price into the inputs, applies special, multiple and customer pricing, and may
' save at once through SellBuy_SaveTotal. The style builders map grid columns onto a DataTable
' named product_m, so the table and column names the loaders produce must match their
' MappingNames.
Imports TORLAREX.modMain
Imports TORLAREX.modDBGrid
Imports TORLAREX.modDBFunc
Imports TORLAREX.modDBDataSet
Imports TORLAREX.modBcodeAPI
Imports TORLAREX.modCommon
Imports TORLAREX.modJaego
Imports TORLAREX.modPreStock
Imports M3POSDLLNet
Imports TORLAREX.ModFuncKBS
Imports TORLAREX.modPrint
Imports PrinterDLL_Net
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    Private i As Boolean
    Private p As Boolean

    '상품검색을 하여 상품찾기에서 숫자를 선택
    Private Function Load_ProductSell(ByRef DG1 As DataGrid, ByRef sproduct As String, ByVal buysalegu As Integer, Optional ByVal sChoSung As String = "") As Integer
        ' The table name product_m is what every style builder maps to; under another name no
        ' style applies, the grid falls back to its default columns and the zero-width code column
        ' would show.
        Dim dt As New DataTable("product_m")
        Dim dr As SqlCeDataReader = Nothing
        Dim Colum As Integer
        Dim sqlstr As String
        Dim sGunm As String
        Dim sqlcol As String
        Dim sStorageCd As Integer

        Try
            ' The storage code is the text before the first space of the selected combo item. For
            ' "3 Main", InStr gives 2, Left gives "3 " and Val gives 3. With no space, InStr gives
            ' 0, Left gives "" and Val gives 0, so the query asks for storage 0.
            Colum = InStr(cbStorage.SelectedItem, " ")
            sStorageCd = Val(Microsoft.VisualBasic.Left(cbStorage.SelectedItem, Colum))

            ' buysalegu 0 selects the purchase price column and any other value the sale price.
            ' The column name is spliced straight into SELECT, so it is only ever taken from these
            ' two literals.
            If buysalegu = 0 Then
                sGunm = "buyprice"
            Else
                sGunm = "saleprice"
            End If

            sqlcol = ""
            sqlcol = sqlcol + "SELECT p.code, p.name, p.norm, p." & sGunm & ", i.qnt "
            sqlcol = sqlcol + " FROM product_m as p"

            ' With customer-product matching on, the INNER JOIN keeps only products linked in
            ' custprodmatch; the customer code and btype filters for that join are added to the
            ' WHERE further down.
            If SelectCusPro_Opt Then
                sqlcol = sqlcol + " INNER JOIN custprodmatch as cp ON cp.pcode = p.code"
            End If

            sqlcol = sqlcol + " LEFT JOIN invn_real as i ON p.code = i.pcode"

            ' Although invn_real is LEFT JOINed, testing i.scode in WHERE drops products with no
            ' inventory row for the chosen storage. qnt may still be zero or negative unless the
            ' in-stock option below adds i.qnt > 0.
            sqlcol = sqlcol + " WHERE i.scode = " & sStorageCd
            sqlcol = sqlcol + " AND p.hidden = 0 "

            If SelectCusPro_Opt Then
                ' The customer code has single quotes doubled so a ' in it cannot end the literal;
                ' btype follows the same 0 / other split as the price column.
                sqlcol = sqlcol + " AND cp.ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
                If buysalegu = 0 Then
                    sqlcol = sqlcol + " AND cp.btype = 0 "
                Else
                    sqlcol = sqlcol + " AND cp.btype = 1 "
                End If
            End If

            '재고있는것만 출력
            If SelectInJego_Opt = "True" Then
                ' The in-stock option is compared with the string "True", like the other option
                ' flags here, so any other text counts as off.
                sqlcol = sqlcol + " AND i.qnt > 0 "
            End If

            ' An initial consonant narrows names to a range of syllables, from the first syllable
            ' with that consonant up to the first syllable of the next one; ㅎ has no upper bound.
            ' For ㄷ the query keeps names >= '다' and < '라'. Any value not listed adds no filter.
            If Not sChoSung = "" Then
                Select Case sChoSung
                    Case "ㄱ"
                        sqlcol = sqlcol + " AND p.name >= '가' AND p.name < '나' "
                    Case "ㄴ"
                        sqlcol = sqlcol + " AND p.name >= '나' AND p.name < '다' "
                    Case "ㄷ"
                        sqlcol = sqlcol + " AND p.name >= '다' AND p.name < '라' "
                    Case "ㄹ"
                        sqlcol = sqlcol + " AND p.name >= '라' AND p.name < '마' "
                    Case "ㅁ"
                        sqlcol = sqlcol + " AND p.name >= '마' AND p.name < '바' "
                    Case "ㅂ"
                        sqlcol = sqlcol + " AND p.name >= '바' AND p.name < '사' "
                    Case "ㅅ"
                        sqlcol = sqlcol + " AND p.name >= '사' AND p.name < '아' "
                    Case "ㅇ"
                        sqlcol = sqlcol + " AND p.name >= '아' AND p.name < '자' "
                    Case "ㅈ"
                        sqlcol = sqlcol + " AND p.name >= '자' AND p.name < '차' "
                    Case "ㅊ"
                        sqlcol = sqlcol + " AND p.name >= '차' AND p.name < '카' "
                    Case "ㅋ"
                        sqlcol = sqlcol + " AND p.name >= '카' AND p.name < '타' "
                    Case "ㅌ"
                        sqlcol = sqlcol + " AND p.name >= '타' AND p.name < '파' "
                    Case "ㅍ"
                        sqlcol = sqlcol + " AND p.name >= '파' AND p.name < '하' "
                    Case "ㅎ"
                        sqlcol = sqlcol + " AND p.name >= '하' "
                End Select
            End If

            ' Each enabled search option appends " OR condition" built from the text with quotes
            ' doubled. Name, norm and code fields match by substring LIKE, while barcodes must
            ' match exactly.
            If Not sproduct = "" Then
                Dim sWhere As String = ""
                Dim sFind As String = Replace(sproduct, "'", "''")

                If SelectProd_Opt = "True" Then
                    sWhere = sWhere & " OR p.name like '%" & sFind & "%'"
                End If

                If SelectNorm_Opt = "True" Then
                    sWhere = sWhere & " OR p.norm like '%" & sFind & "%'"
                End If

                If SelectBarcode_Opt = "True" Then
                    sWhere = sWhere & " OR p.bcode = '" & sFind & "'"

                    ' bcode2 and bcode3 are searched only when g_bUseBCode6 is set, and bcode4 to
                    ' bcode6 also need g_DBver > "003". That is a string comparison, so it orders
                    ' correctly while versions are zero-padded three-digit text, e.g. "004" >
                    ' "003".
                    If g_bUseBCode6 Then
                        sWhere = sWhere & " OR p.bcode2 = '" & sFind & "'"
                        sWhere = sWhere & " OR p.bcode3 = '" & sFind & "'"

                        If g_DBver > "003" Then
                            sWhere = sWhere & " OR p.bcode4 = '" & sFind & "'"
                            sWhere = sWhere & " OR p.bcode5 = '" & sFind & "'"
                            sWhere = sWhere & " OR p.bcode6 = '" & sFind & "'"
                        End If
                    End If
                End If

                If SelectPcode_Opt = "True" Then
                    sWhere = sWhere & " OR p.code like '%" & sFind & "%'"
                End If

                If SelectPcode2_Opt = "True" Then
                    sWhere = sWhere & " OR p.code2 like '%" & sFind & "%'"
                End If

                ' Substring(4) removes the leading " OR " (four characters) of the first
                ' condition. For example, " OR p.name like '%a%' OR p.code like '%a%'" becomes
                ' "p.name like '%a%' OR p.code like '%a%'" inside AND ( ). If every option is off,
                ' the message is shown but the query still runs with no text filter.
                If Not sWhere = "" Then
                    sqlcol = sqlcol & " AND (" & sWhere.Substring(4) & ")"
                Else
                    MsgBox("상품검색조건이 모두 해제되어 있습니다. [환경설정>상품검색조건]에서 설정바랍니다.")
                End If
            End If

            ' iProdLine_Opt chooses the sort: 0 by name, 1 by code, 2 by code2. Any other value
            ' adds no ORDER BY.
            Select Case iProdLine_Opt
                Case 0
                    sqlcol = sqlcol + " ORDER BY p.name "
                Case 1
                    sqlcol = sqlcol + " ORDER BY p.code "
                Case 2
                    sqlcol = sqlcol + " ORDER BY p.code2 "
            End Select

            sqlstr = sqlcol
            GetSqlReader(sqlstr, dr)

            ' A Nothing reader is treated as a query failure: a message and 0 rows. The five
            ' column names here must equal the MappingNames in CreateStyleProduct, which is
            ' applied right after the grid is filled.
            If Not dr Is Nothing Then
                dt.Columns.Add(New DataColumn("코드", GetType(String)))
                dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New DataColumn("규격", GetType(String)))
                dt.Columns.Add(New DataColumn("단가", GetType(String)))
                dt.Columns.Add(New DataColumn("현재고", GetType(String)))
                MakeDbGrid(DG1, dt, dr, "3,4")
                CreateStyleProduct(DG1)
                ' SelectProduct acts on this count: more than one opens the product panel, zero
                ' reports no match, and exactly one is taken directly.
                Load_ProductSell = dt.Rows.Count    ' Return 번수
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                Load_ProductSell = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Load_ProductSell = 0
        Finally
            ' Closing in Finally releases the reader on the success, failure and exception paths
            ' alike.
            If Not dr Is Nothing Then dr.Close() ' Data Reader Close
        End Try
    End Function

    '여러상품검색을 하였을때 상품행렬 정의
    Private Sub CreateStyleMultyProduct(ByRef DG1 As DataGrid)
        ' Builds the style for the multi-product panel. Its MappingNames include 박스, 낱개 and 재고, so
        ' the table bound to DGMultyPro must be named product_m and carry those columns.
        Dim TableStyles1 As New DataGridTableStyle
        Dim TextCol0 As DataGridTextBoxColumn
        Dim TextCol1 As DataGridTextBoxColumn
        Dim TextCol2 As DataGridTextBoxColumn
        Dim TextCol3 As DataGridTextBoxColumn
        Dim TextCol4 As DataGridTextBoxColumn
        Dim TextCol5 As DataGridTextBoxColumn
        Dim TextCol6 As DataGridTextBoxColumn

        TableStyles1.MappingName = "product_m"
        '---------------------------------------------------------------------------------------------
        ' 첫번째 칼럼 " 01 "
        '---------------------------------------------------------------------------------------------
        TextCol0 = New DataGridTextBoxColumn
        TextCol0.HeaderText = "코드"                                         '컬럼 제목
        TextCol0.MappingName = "코드"                                       '매핑될 칼럼명
        ' The code column has width 0, so it is hidden but still present in each row; callers read
        ' the product code through Item(row, 0).
        TextCol0.Width = Int(0 * g_dMulty)                                  '칼럼 넓이
        TextCol0.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 두번째 칼럼 " 02 "
        '---------------------------------------------------------------------------------------------
        TextCol1 = New DataGridTextBoxColumn
        TextCol1.HeaderText = "상품명"                                      '컬럼 제목
        TextCol1.MappingName = "상품명"                                     '매핑될 칼럼명
        ' Each visible width is ColWithIni's result for the file name and key, where the third
        ' argument is the number given for that column. The result is scaled by g_dMulty and
        ' truncated by Int. If ColWithIni returns 45 and g_dMulty is 1.5, the width is Int(67.5) =
        ' 67.
        TextCol1.Width = Int(ColWithIni("FrmEntry_PnlMultyPro.txt", "01", 68) * g_dMulty)                               '칼럼 넓이
        TextCol1.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 세번째 칼럼 " 03 "
        '---------------------------------------------------------------------------------------------
        TextCol2 = New DataGridTextBoxColumn
        TextCol2.HeaderText = "규격"
        TextCol2.MappingName = "규격"
        ' The norm column passes 0 here, unlike the other panels, so it stays hidden whenever
        ' ColWithIni returns 0.
        TextCol2.Width = Int(ColWithIni("FrmEntry_PnlMultyPro.txt", "02", 0) * g_dMulty)
        TextCol2.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 네번째 칼럼 " 04 "
        '---------------------------------------------------------------------------------------------
        TextCol3 = New DataGridTextBoxColumn
        TextCol3.HeaderText = "단가"
        TextCol3.MappingName = "단가"
        TextCol3.Width = Int(ColWithIni("FrmEntry_PnlMultyPro.txt", "03", 45) * g_dMulty)
        TextCol3.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 다섯번째 칼럼 " 05 "
        '---------------------------------------------------------------------------------------------
        TextCol4 = New DataGridTextBoxColumn
        TextCol4.HeaderText = "박스"
        TextCol4.MappingName = "박스"
        TextCol4.Width = Int(ColWithIni("FrmEntry_PnlMultyPro.txt", "04", 30) * g_dMulty)
        TextCol4.NullText = ""
        '---------------------------------------------------------------------------------------------'
        ' 여섯번째 칼럼 " 06 "
        TextCol5 = New DataGridTextBoxColumn
        TextCol5.HeaderText = "낱개"
        TextCol5.MappingName = "낱개"
        TextCol5.Width = Int(ColWithIni("FrmEntry_PnlMultyPro.txt", "05", 30) * g_dMulty)
        TextCol5.NullText = ""
        '---------------------------------------------------------------------------------------------'
        ' 일곱번째 칼럼 " 07 "
        TextCol6 = New DataGridTextBoxColumn
        TextCol6.HeaderText = "재고"
        TextCol6.MappingName = "재고"
        TextCol6.Width = Int(ColWithIni("FrmEntry_PnlMultyPro.txt", "06", 30) * g_dMulty)
        TextCol6.NullText = ""
        '---------------------------------------------------------------------------------------------'
        ' DataGridTableStyle.GridColumnStyles
        ' - DataGridTableStyle에 포함되는 칼럼들의 컬렉션
        '---------------------------------------------------------------------------------------------'
        TableStyles1.GridColumnStyles.Add(TextCol0)                         'Text Box 컬럼(첫번째)
        ' The order of these Add calls sets the on-screen column order.
        TableStyles1.GridColumnStyles.Add(TextCol1)                         'Text Box 컬럼(두번째)
        TableStyles1.GridColumnStyles.Add(TextCol2)                         'Text Box 컬럼(세번째)
        TableStyles1.GridColumnStyles.Add(TextCol3)                         'Text Box 컬럼(네번째)
        TableStyles1.GridColumnStyles.Add(TextCol4)                         'Text Box 컬럼(다섯번째)
        TableStyles1.GridColumnStyles.Add(TextCol5)                         'Text Box 컬럼(여섯번째)
        TableStyles1.GridColumnStyles.Add(TextCol6)                         'Text Box 컬럼(일곱번째)
        ' Clear before Add leaves exactly one style for product_m; the styles collection keys on
        ' MappingName and rejects a second style with the same name.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyles1)
    End Sub

    '빠른상품검색을 하여 나온 상품행렬에 크기설정
    Private Sub CreateStyleProduct_Quick(ByRef DG1 As DataGrid)
        ' Styles the quick-search result: the same hidden code column but no stock column. The
        ' widths use their own file name, so they are set apart from the full search.
        Dim TableStyles1 As New DataGridTableStyle
        Dim TextCol0 As DataGridTextBoxColumn
        Dim TextCol1 As DataGridTextBoxColumn
        Dim TextCol2 As DataGridTextBoxColumn
        Dim TextCol3 As DataGridTextBoxColumn

        TableStyles1.MappingName = "product_m"
        '---------------------------------------------------------------------------------------------
        ' 첫번째 칼럼 " 01 "
        '---------------------------------------------------------------------------------------------
        TextCol0 = New DataGridTextBoxColumn
        TextCol0.HeaderText = "코드"                                         '컬럼 제목
        TextCol0.MappingName = "코드"                                       '매핑될 칼럼명
        TextCol0.Width = Int(0 * g_dMulty)                       '칼럼 넓이
        TextCol0.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 두번째 칼럼 " 02 "
        '---------------------------------------------------------------------------------------------
        TextCol1 = New DataGridTextBoxColumn
        TextCol1.HeaderText = "상품명"                                      '컬럼 제목
        TextCol1.MappingName = "상품명"                                     '매핑될 칼럼명
        TextCol1.Width = Int(ColWithIni("Insert_ProducSelect.txt", "01", 120) * g_dMulty)                               '칼럼 넓이
        TextCol1.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 세번째 칼럼 " 03 "
        '---------------------------------------------------------------------------------------------
        TextCol2 = New DataGridTextBoxColumn
        TextCol2.HeaderText = "규격"
        TextCol2.MappingName = "규격"
        TextCol2.Width = Int(ColWithIni("Insert_ProducSelect.txt", "02", 40) * g_dMulty)
        TextCol2.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 네번째 칼럼 " 04 "
        '---------------------------------------------------------------------------------------------
        TextCol3 = New DataGridTextBoxColumn
        TextCol3.HeaderText = "단가"
        TextCol3.MappingName = "단가"
        TextCol3.Width = Int(ColWithIni("Insert_ProducSelect.txt", "03", 45) * g_dMulty)
        TextCol3.NullText = ""

        '---------------------------------------------------------------------------------------------'
        ' DataGridTableStyle.GridColumnStyles
        ' - DataGridTableStyle에 포함되는 칼럼들의 컬렉션
        '---------------------------------------------------------------------------------------------'
        TableStyles1.GridColumnStyles.Add(TextCol0)                         'Text Box 컬럼(첫번째)
        TableStyles1.GridColumnStyles.Add(TextCol1)                         'Text Box 컬럼(두번째)
        TableStyles1.GridColumnStyles.Add(TextCol2)                         'Text Box 컬럼(세번째)
        TableStyles1.GridColumnStyles.Add(TextCol3)                         'Text Box 컬럼(네번째)
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyles1)
    End Sub

    ''' <summary>
    ''' Styles the five-column table from Load_ProductSell and is called inside that loader after
    ''' MakeDbGrid. The 현재고 mapping is the column the quick style lacks.
    ''' </summary>
    Private Sub CreateStyleProduct(ByRef DG1 As DataGrid)
        Dim TableStyles1 As New DataGridTableStyle
        Dim TextCol0 As DataGridTextBoxColumn
        Dim TextCol1 As DataGridTextBoxColumn
        Dim TextCol2 As DataGridTextBoxColumn
        Dim TextCol3 As DataGridTextBoxColumn
        Dim TextCol4 As DataGridTextBoxColumn

        TableStyles1.MappingName = "product_m"
        '---------------------------------------------------------------------------------------------
        ' 첫번째 칼럼 " 01 "
        '---------------------------------------------------------------------------------------------
        TextCol0 = New DataGridTextBoxColumn
        TextCol0.HeaderText = "코드"                                         '컬럼 제목
        TextCol0.MappingName = "코드"                                       '매핑될 칼럼명
        TextCol0.Width = Int(0 * g_dMulty)                       '칼럼 넓이
        TextCol0.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 두번째 칼럼 " 02 "
        '---------------------------------------------------------------------------------------------
        TextCol1 = New DataGridTextBoxColumn
        TextCol1.HeaderText = "상품명"                                      '컬럼 제목
        TextCol1.MappingName = "상품명"                                     '매핑될 칼럼명
        TextCol1.Width = Int(ColWithIni("FrmEntry_pnlProduct.txt", "01", 70) * g_dMulty)                               '칼럼 넓이
        TextCol1.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 세번째 칼럼 " 03 "
        '---------------------------------------------------------------------------------------------
        TextCol2 = New DataGridTextBoxColumn
        TextCol2.HeaderText = "규격"
        TextCol2.MappingName = "규격"
        TextCol2.Width = Int(ColWithIni("FrmEntry_pnlProduct.txt", "02", 40) * g_dMulty)
        TextCol2.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 네번째 칼럼 " 04 "
        '---------------------------------------------------------------------------------------------
        TextCol3 = New DataGridTextBoxColumn
        TextCol3.HeaderText = "단가"
        TextCol3.MappingName = "단가"
        TextCol3.Width = Int(ColWithIni("FrmEntry_pnlProduct.txt", "03", 45) * g_dMulty)
        TextCol3.NullText = ""
        '---------------------------------------------------------------------------------------------
        ' 다섯번째 칼럼 " 05 "
        '---------------------------------------------------------------------------------------------
        TextCol4 = New DataGridTextBoxColumn
        TextCol4.HeaderText = "현재고"
        TextCol4.MappingName = "현재고"
        TextCol4.Width = Int(ColWithIni("FrmEntry_pnlProduct.txt", "04", 50) * g_dMulty)
        TextCol4.NullText = ""

        '---------------------------------------------------------------------------------------------'
        ' DataGridTableStyle.GridColumnStyles
        ' - DataGridTableStyle에 포함되는 칼럼들의 컬렉션
        '---------------------------------------------------------------------------------------------'
        TableStyles1.GridColumnStyles.Add(TextCol0)                         'Text Box 컬럼(첫번째)
        TableStyles1.GridColumnStyles.Add(TextCol1)                         'Text Box 컬럼(두번째)
        TableStyles1.GridColumnStyles.Add(TextCol2)                         'Text Box 컬럼(세번째)
        TableStyles1.GridColumnStyles.Add(TextCol3)                         'Text Box 컬럼(네번째)
        TableStyles1.GridColumnStyles.Add(TextCol4)                         'Text Box 컬럼(다섯번째)
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyles1)
    End Sub


    ''' <summary>
    ''' After the search, column 1 width is set to 0 and then back to its old value, which makes the
    ''' grid lay out its columns again. The empty Catch ignores errors, such as Item(0) failing when
    ''' the search stopped before any style was built.
    ''' </summary>
    Private Sub BtnProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnProduct.Click
        Try
            Prod_Search()

            Dim iW As Integer = 0
            iW = DGProduct.TableStyles.Item(0).GridColumnStyles.Item(1).Width
            DGProduct.TableStyles.Item(0).GridColumnStyles.Item(1).Width = 0
            DGProduct.TableStyles.Item(0).GridColumnStyles.Item(1).Width = iW
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' A customer code is required first, because customer-product matching, special pricing and
    ''' customer discounts all read txtCcode.
    ''' </summary>
    Private Sub Prod_Search()
        Try
            If txtCcode.Text = "" Then
                MessageBox.Show("거래처를 먼저 선택해 주세요", g_sProjectName)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' The multi-product panel is used only when its option is "True" and cbWhere is on a
            ' choice other than index 0. Index 0, or the option off, goes through the
            ' single-product flow. The panel opens at the shared g_iOSX/g_iOSY origin.
            If SelectMultyPro_Opt = "True" Then
                If cbWhere.SelectedIndex = 0 Then
                    SelectProduct()
                Else
                    ' The multi-product count is kept in the form field m_RowCount, and m_iPricenm
                    ' is passed as the price selector, the same as in SelectProduct.
                    m_RowCount = Load_MultyProSell(DGMultyPro, txtPName.Text, m_iPricenm)
                    If m_RowCount > 0 Then
                        PnlMultyPro.Location = New Point(g_iOSX, g_iOSY)
                        PnlMultyPro.Visible = True
                    Else
                        MessageBox.Show("검색된 상품이 없습니다")
                    End If
                End If
            Else
                SelectProduct()
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Single-product flow: preset box and unit counts from the barcode kind, search, then either
    ''' open the picker or load the single match into the entry fields.
    ''' </summary>
    Private Sub SelectProduct()
        Try
            Dim RowCount As Integer

            If Not Trim(txtPName.Text) = "" Then
                ' With box entry on, text matching a visible product's bcode (while ChkBoxFirst is
                ' "False") starts as units: box 0 and qty BasicNum_Opt. Otherwise a match on
                ' bcode2 or bcode3 starts as one box and qty 0. With no match the fields are left
                ' as they were. And evaluates both sides, so the count query runs even when the
                ' option check fails.
                If SelectBoxUse_Opt = "True" Then
                    If Val(GetSQLCount("product_m", "hidden = 0 AND bcode = '" & Replace(txtPName.Text, "'", "''") & "' ")) > 0 And GetOptionValue("ChkBoxFirst", "False") = "False" Then
                        TxtBoxQnt.Text = "0"
                        txtQty.Text = BasicNum_Opt.ToString
                    ElseIf Val(GetSQLCount("product_m", "hidden = 0 AND (bcode2 = '" & Replace(txtPName.Text, "'", "''") & "' OR bcode3 = '" & Replace(txtPName.Text, "'", "''") & "') ")) > 0 Then
                        TxtBoxQnt.Text = "1"
                        txtQty.Text = "0"
                    End If
                End If
            End If

            If SelectProdQuc_Opt = "True" Then
                RowCount = Load_ProductSell_Quick(DGProduct, txtPName.Text, m_iPricenm, "")
            Else
                RowCount = Load_ProductSell(DGProduct, txtPName.Text, m_iPricenm)
            End If
            ' Several rows open the product panel for the user to pick, with DGProduct already
            ' styled by the loader; only exactly one row goes on below.
            If RowCount > 1 Then
                pnlProduct.Location = New Point(g_iOSX, g_iOSY)
                pnlProduct.Visible = True
                Exit Sub
            ElseIf RowCount = 0 Then
                MessageBox.Show("검색된 상품이 없습니다")
                Exit Sub
            End If

            ' The price list is cleared so the base price added below is its only item until
            ' Load_SpecialPrice or Load_MultyPrice run.
            DdPrice.Items.Clear()
            DGTrade.Focus()
            ' Row 0, column 0 is the hidden code column. An empty code is treated as no product,
            ' and the name box is reset for new input.
            If Not DGProduct.Item(0, 0).ToString = "" Then
                txtPCode.Text = DGProduct.Item(0, 0).ToString                     '상품코드
                txtPName.Text = DGProduct.Item(0, 1).ToString                     '상품명
                txtPNorm.Text = DGProduct.Item(0, 2).ToString                     '규격
                DdPrice.Items.Add(DGProduct.Item(0, 3).ToString)                 '단가
                LabDan.Text = "기본"           ' 단가낮춤 표시
                TxtDC.Text = ""
                ' m_dDanga keeps the base unit price from column 3 apart from the price box text,
                ' which the pricing steps below may change.
                m_dDanga = DGProduct.Item(0, 3)

                ' Special price is tried first, then multi price. Only when both return False does
                ' the last list item get selected, which is the base price when nothing else was
                ' added.
                If Load_SpecialPrice() Then     '특수단가
                ElseIf Load_MultyPrice() Then   '다중단가

                Else
                    DdPrice.Text = DdPrice.Items(DdPrice.Items.Count - 1).ToString
                End If

                ' The customer discount is applied unless the label reads "특별" and
                ' m_bSpPriceAddCustDC is false. The label was reset to "기본" above, so only a
                ' pricing step that changes it can skip the discount.
                If Not LabDan.Text = "특별" OrElse CBool(m_bSpPriceAddCustDC) Then
                    '특별단가일 경우 거래처할인 적용하지않을시
                    Call InsertCusDC(txtCcode.Text)
                End If

                ' Focus moves to the box or qty field only when KeyNumView_Opt is "False";
                ' otherwise it stays on DGTrade, set above.
                If KeyNumView_Opt = "False" Then
                    If SelectBoxUse_Opt = "True" Then
                        TxtBoxQnt.Focus()
                    Else
                        txtQty.Focus()
                    End If
                End If

                ' With start-save on, the line is saved at once with the preset quantities, and
                ' the focus step below is skipped.
                If SelectStartSave_Opt = "True" Then
                    SellBuy_SaveTotal()
                    Exit Sub
                End If

                ' Commas are stripped before Val because Val stops at the first comma, so "1,200"
                ' would read as 1. A box count of 0 sends the cursor to the unit qty; any other
                ' count sends it to the box field.
                If ChkStartNum_Opt = "True" Then
                    Cursor.Current = Cursors.Default
                    If Val(TxtBoxQnt.Text.Replace(",", "")) = 0 Then
                        txtQty.Focus()
                    Else
                        TxtBoxQnt.Focus()
                    End If
                End If
            Else
                MessageBox.Show("상품를 입력해 주십시요")
                txtPName.Text = ""
                txtPName.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    '매출, 매입 저장
    Private Sub SellBuy_SaveTotal()
        ' Set-product handling runs only when g_DBver >= "007" (a string comparison), the PC
        ' option 세트상품처리방식 is "0" and m_sTblnm is "sale". SellBuy_SetSave gets the box and qty
        ' counts and -1. A True result means it handled the save; otherwise, including for any
        ' other table name, the ordinary SellBuy_Save runs.
        Dim bIsSetProd As Boolean = False

        '세트상품처리에 대한 상품단위 옵션
        If g_DBver >= "007" And GetOptionValue_PC("세트상품처리방식", "0") = "0" Then
            If m_sTblnm = "sale" Then
                bIsSetProd = SellBuy_SetSave(Val(TxtBoxQnt.Text), Val(txtQty.Text), -1)
            End If
        End If

        If bIsSetProd = False Then
            '세트상품없거나 예약판매 상품인경우 또는 상품단위합산처리 상품
            SellBuy_Save()
        End If

    End Sub

End Class
