''' <summary>
''' Fills DataGrid controls from SQL Server CE readers and styles them for customer, product and
''' stock lookups. Load_Customer, Load_Product and Load_StorageQty build a SQL string from the
''' search text and global options. Each gets a reader through GetSqlReader, gives a DataTable typed
''' columns in the same order as its SELECT list, and hands both to MakeDbGrid. MakeDbGrid copies
''' rows by column position, binds the table and calls DG_Design. The matching CreateStyle routine
''' then replaces the grid's table style; its MappingName has to equal the DataTable's name or the
''' style is not used. DG_Design sets colours, stops new rows and in-place editing, and hooks
''' DG_MouseDown once per grid, which ends edits with the shared m_NoColumn.
''' </summary>
Module modDBGrid
    ''' <summary>
    ''' Appends a text column style to style1, mapped by mapName onto a DataTable column of that
    ''' name, and returns True once Add completes.
    ''' </summary>
    Public Function AddGridColumnStyle(ByVal style1 As DataGridTableStyle, ByVal headText As String, ByVal mapName As String, Optional ByVal iWidth As Integer = -1) As Boolean

        Dim textstyle As New DataGridTextBoxColumn
        textstyle.HeaderText = headText
        textstyle.MappingName = mapName
        ' The default of -1 leaves the style's own width. Any value from 0 up is applied, so 0
        ' gives a column with no visible width.
        If iWidth > -1 Then
            textstyle.Width = iWidth
        End If
        textstyle.NullText = ""

        style1.GridColumnStyles.Add(textstyle)

        Return True


    End Function

    ''' <summary>
    ''' Copies rows from sdr into dt by position: reader field i goes to table column i, so dt must
    ''' have at least FieldCount columns in the SELECT order. It then closes the reader, binds dt to
    ''' dbGrid and applies DG_Design. valueCol is a comma-separated list of field indexes to show as
    ''' rounded, grouped numbers.
    ''' </summary>
    Public Sub MakeDbGrid(ByRef dbGrid As DataGrid, ByRef dt As DataTable, ByRef sdr As SqlServerCe.SqlCeDataReader, Optional ByRef valueCol As String = "")
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim i As Integer

        Dim iCount As Integer = 0
        Dim bFormatBreak As Boolean = False
        Dim sSplit() As String = Nothing

        Dim j As Integer = 0
        Dim bExistDisp As Boolean

        Dim sFormat As String

        ' For example, "3" or "2,4" switches on the formatting branch. Val reads each entry, so an
        ' entry it cannot read as a number counts as 0 and selects the first field.
        If valueCol <> "" Then
            sSplit = valueCol.Split(","c)
            bFormatBreak = True
        End If
        Try
            While sdr.Read()
                dr = dt.NewRow()
                iCount = iCount + 1
                For i = 0 To sdr.FieldCount - 1
                    If bFormatBreak Then
                        bExistDisp = False
                        ' The first matching index formats the field and sets bExistDisp, which
                        ' stops later non-matching entries from overwriting it. A field that
                        ' matches no entry gets its plain text instead.
                        For j = 0 To sSplit.Length - 1
                            If i = Val(sSplit(j)) And bExistDisp = False Then
                                sFormat = sdr(i).ToString.Replace(",", "")
                                ' The format groups thousands and keeps up to three decimals. A
                                ' value that comes back from RoundArith as 1234567.5 shows as
                                ' "1,234,567.5", and 12.3456 would show as "12.346".
                                dr(i) = String.Format("{0:#,##0.###}", RoundArith(Convert.ToDouble(sFormat), g_iPriDecNum))
                                bExistDisp = True
                            Else
                                If bExistDisp = False Then dr(i) = sdr(i).ToString()
                            End If
                        Next
                    Else
                        ' DBNull.ToString gives "", so null database values arrive in text columns
                        ' as empty strings rather than nulls. Other column types keep the null.
                        If sdr.IsDBNull(i) AndAlso dt.Columns(i).DataType IsNot GetType(String) Then
                            dr(i) = DBNull.Value
                        Else
                            dr(i) = sdr(i).ToString()
                        End If
                    End If

                Next
                dt.Rows.Add(dr)
                ' The check comes after the row is added, so at most 1001 rows reach the table:
                ' the 1001st row makes iCount 1001 and ends the loop.
                If iCount > 1000 Then
                    Exit While
                End If
            End While
            sdr.Close()
            ds.Tables.Add(dt)
            dbGrid.DataSource = dt

            ' DG_Design runs after binding because it reads DataSource to switch off new rows on
            ' the bound table.
            DG_Design(dbGrid)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the "Customer" style for the table from Load_Customer. Each width is ColWithIni's
    ''' result for the file name, a column key ("01" to "03") and a number, scaled by g_dMulty and
    ''' floored by Int. If ColWithIni gives 50 and g_dMulty is 1.33, the width is Int(66.5) = 66.
    ''' </summary>
    Public Sub CreateStyleCustomer(ByRef DG1 As DataGrid, Optional ByVal sFileName As String = "FrmEntry_customer.txt")
        Dim textcol, textcol2, textcol3 As DataGridTextBoxColumn
        Dim DgridTableStyle1 As New DataGridTableStyle


        DgridTableStyle1.MappingName = "Customer"

        textcol = New DataGridTextBoxColumn
        textcol.HeaderText = "코드"
        textcol.MappingName = "코드"
        textcol.Width = Int(ColWithIni(sFileName, "01", 40) * g_dMulty)
        textcol.NullText = ""

        textcol2 = New DataGridTextBoxColumn
        textcol2.HeaderText = "거래처명"
        textcol2.MappingName = "거래처명"
        textcol2.Width = Int(ColWithIni(sFileName, "02", 100) * g_dMulty)
        textcol2.NullText = ""

        textcol3 = New DataGridTextBoxColumn
        textcol3.HeaderText = "사업자명"
        textcol3.MappingName = "사업자명"
        textcol3.Width = Int(ColWithIni(sFileName, "03", 60) * g_dMulty)
        textcol3.NullText = ""


        DgridTableStyle1.GridColumnStyles.Add(textcol)
        DgridTableStyle1.GridColumnStyles.Add(textcol2)
        DgridTableStyle1.GridColumnStyles.Add(textcol3)

        ' Clearing first leaves this as the grid's only table style, replacing whatever an earlier
        ' load added.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(DgridTableStyle1)
    End Sub

#Region "상품"
    ''' <summary>
    ''' The style's MappingName and column names match the "product_m" table built in Load_Product.
    ''' </summary>
    Private Sub CreateStyleProduct(ByRef DG1 As DataGrid)
        Dim textcol, textcol2, textcol3, textcol4 As DataGridTextBoxColumn
        Dim DgridTableStyle1 As New DataGridTableStyle


        DgridTableStyle1.MappingName = "product_m"

        textcol = New DataGridTextBoxColumn
        textcol.HeaderText = "코드"
        textcol.MappingName = "코드"
        ' A width of 0 keeps the code column in the bound table but takes up no space on screen.
        textcol.Width = Int(0 * g_dMulty)
        textcol.NullText = ""

        textcol2 = New DataGridTextBoxColumn
        textcol2.HeaderText = "상품명"
        textcol2.MappingName = "상품명"
        textcol2.Width = Int(100 * g_dMulty)
        textcol2.NullText = ""

        textcol3 = New DataGridTextBoxColumn
        textcol3.HeaderText = "규격"
        textcol3.MappingName = "규격"
        textcol3.Width = Int(50 * g_dMulty)
        textcol3.NullText = ""

        textcol4 = New DataGridTextBoxColumn
        textcol4.HeaderText = "단가"
        textcol4.MappingName = "단가"
        textcol4.Width = Int(50 * g_dMulty)
        textcol4.NullText = ""

        DgridTableStyle1.GridColumnStyles.Add(textcol)
        DgridTableStyle1.GridColumnStyles.Add(textcol2)
        DgridTableStyle1.GridColumnStyles.Add(textcol3)
        DgridTableStyle1.GridColumnStyles.Add(textcol4)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(DgridTableStyle1)
    End Sub
#End Region

#Region "견적서상세내역"

    ''' <summary>
    ''' NullText is given the number 0 for the last two columns, which VB converts to the text "0"
    ''' shown for null cells.
    ''' </summary>
    Private Sub CreateStyleOrder(ByRef DG1 As DataGrid)
        Dim textcol, textcol2, textcol3, textcol4 As DataGridTextBoxColumn
        Dim DgridTableStyle1 As New DataGridTableStyle


        DgridTableStyle1.MappingName = "Order"

        textcol = New DataGridTextBoxColumn
        textcol.HeaderText = "순서"
        textcol.MappingName = "순서"
        textcol.Width = Int(10 * g_dMulty)
        textcol.NullText = ""

        textcol2 = New DataGridTextBoxColumn
        textcol2.HeaderText = "상품명"
        textcol2.MappingName = "상품명"
        textcol2.Width = Int(100 * g_dMulty)
        textcol2.NullText = ""

        textcol3 = New DataGridTextBoxColumn
        textcol3.HeaderText = "규격"
        textcol3.MappingName = "규격"
        textcol3.Width = Int(70 * g_dMulty)
        textcol3.NullText = 0

        textcol4 = New DataGridTextBoxColumn
        textcol4.HeaderText = "수량"
        textcol4.MappingName = "수량"
        textcol4.Width = Int(30 * g_dMulty)
        textcol4.NullText = 0

        DgridTableStyle1.GridColumnStyles.Add(textcol)
        DgridTableStyle1.GridColumnStyles.Add(textcol2)
        DgridTableStyle1.GridColumnStyles.Add(textcol3)
        DgridTableStyle1.GridColumnStyles.Add(textcol4)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(DgridTableStyle1)
    End Sub

#End Region

#Region "재고뷰어관리"
    ''' <summary>
    ''' Matches the "Storage" table from Load_StorageQty. The column names include the spaced "창 고
    ''' 명", which must stay identical in both places.
    ''' </summary>
    Private Sub CreateStyleStorage(ByRef DG1 As DataGrid)
        Dim textcol, textcol2, textcol3 As DataGridTextBoxColumn
        Dim DgridTableStyle1 As New DataGridTableStyle


        DgridTableStyle1.MappingName = "Storage"

        textcol = New DataGridTextBoxColumn
        textcol.HeaderText = "창고코드"
        textcol.MappingName = "창고코드"
        ' The warehouse code stays in the table but has no visible width.
        textcol.Width = Int(0 * g_dMulty)
        textcol.NullText = ""

        textcol2 = New DataGridTextBoxColumn
        textcol2.HeaderText = "창 고 명"
        textcol2.MappingName = "창 고 명"
        textcol2.Width = Int(130 * g_dMulty)
        textcol2.NullText = ""

        textcol3 = New DataGridTextBoxColumn
        textcol3.HeaderText = "재고수량"
        textcol3.MappingName = "재고수량"
        textcol3.Width = Int(70 * g_dMulty)
        textcol3.NullText = "0"


        DgridTableStyle1.GridColumnStyles.Add(textcol)
        DgridTableStyle1.GridColumnStyles.Add(textcol2)
        DgridTableStyle1.GridColumnStyles.Add(textcol3)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(DgridTableStyle1)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the number of rows loaded, which is capped by MakeDbGrid at 1001. On a missing
    ''' reader or any exception it returns 0 after showing a message.
    ''' </summary>
    Public Function Load_Customer(ByVal DG1 As DataGrid, ByRef scustomer As String, Optional ByRef buysalegu As Integer = 5, Optional ByVal sChoSung As String = "", Optional ByVal sFileName As String = "FrmEntry_customer.txt") As Integer
        Dim dbReader As SqlServerCe.SqlCeDataReader = Nothing
        Dim Custtable As New DataTable("Customer")

        Try

            Dim sqlstr As String = ""

            sqlstr &= " SELECT code, compname, ceoname FROM customer "
            sqlstr &= " WHERE 1=1"
            ' Only customers of the current g_nOcode that are not hidden are listed.
            sqlstr &= " AND ocode = " & g_nOcode
            sqlstr &= " AND hidden = 0 "
            ' Modes 0 and 3 allow part 1 or 2, and modes 1 and 2 allow part 0 or 2. The default 5,
            ' or any other value, adds no part filter.
            Select Case buysalegu
                Case 0
                    sqlstr &= " AND (part = 1 OR part = 2) "
                Case 1
                    sqlstr &= " AND (part = 0 OR part = 2) "
                Case 2
                    sqlstr &= " AND (part = 0 OR part = 2) "
                Case 3
                    sqlstr &= " AND (part = 1 OR part = 2) "
            End Select

            ' A leading consonant becomes a range of syllables. "ㄴ" keeps names from "나" up to but
            ' not including "다", and "ㅎ" has only a lower bound. This relies on the database's
            ' string ordering, and any other value adds nothing.
            If sChoSung <> "" Then
                Select Case sChoSung
                    Case "ㄱ"
                        sqlstr &= " AND compname >= '" & "가" & "' AND compname < '" & "나" & "' "
                    Case "ㄴ"
                        sqlstr &= " AND compname >= '" & "나" & "' AND compname < '" & "다" & "' "
                    Case "ㄷ"
                        sqlstr &= " AND compname >= '" & "다" & "' AND compname < '" & "라" & "' "
                    Case "ㄹ"
                        sqlstr &= " AND compname >= '" & "라" & "' AND compname < '" & "마" & "' "
                    Case "ㅁ"
                        sqlstr &= " AND compname >= '" & "마" & "' AND compname < '" & "바" & "' "
                    Case "ㅂ"
                        sqlstr &= " AND compname >= '" & "바" & "' AND compname < '" & "사" & "' "
                    Case "ㅅ"
                        sqlstr &= " AND compname >= '" & "사" & "' AND compname < '" & "아" & "' "
                    Case "ㅇ"
                        sqlstr &= " AND compname >= '" & "아" & "' AND compname < '" & "자" & "' "
                    Case "ㅈ"
                        sqlstr &= " AND compname >= '" & "자" & "' AND compname < '" & "차" & "' "
                    Case "ㅊ"
                        sqlstr &= " AND compname >= '" & "차" & "' AND compname < '" & "카" & "' "
                    Case "ㅋ"
                        sqlstr &= " AND compname >= '" & "카" & "' AND compname < '" & "타" & "' "
                    Case "ㅌ"
                        sqlstr &= " AND compname >= '" & "타" & "' AND compname < '" & "파" & "' "
                    Case "ㅍ"
                        sqlstr &= " AND compname >= '" & "파" & "' AND compname < '" & "하" & "' "
                    Case "ㅎ"
                        sqlstr &= " AND compname >= '" & "하" & "' "
                End Select
            End If
            If Trim(scustomer) <> "" Then
                ' Doubling single quotes keeps the text inside the SQL literal, so "A'B" is
                ' searched as 'A''B'.
                Dim sKey As String = scustomer.Replace("'", "''")
                sqlstr &= " AND ("
                ' The options are compared with the text "True". Name and code searches combine
                ' with OR, and if neither is on, the group becomes "1=1" and the search text
                ' filters nothing.
                If SelectCname_Opt = "True" Then
                    sqlstr &= " compname LIKE '%" & sKey & "%' "
                    If SelectCcode_Opt = "True" Then
                        sqlstr &= " OR code LIKE '%" & sKey & "%' "
                    End If
                Else
                    If SelectCcode_Opt = "True" Then
                        sqlstr &= " code LIKE '%" & sKey & "%' "
                    Else
                        sqlstr &= " 1=1"
                    End If
                End If
                sqlstr &= ")"
            End If
            ' 0 sorts by name and 1 by code; any other value leaves the order to the database.
            Select Case iCustLine_Opt
                Case 0
                    sqlstr &= " ORDER BY compname"
                Case 1
                    sqlstr &= " ORDER BY code"
            End Select

            GetSqlReader(sqlstr, dbReader)

            If Not dbReader Is Nothing Then
                ' These columns follow the SELECT order code, compname, ceoname because MakeDbGrid
                ' fills by position, and their names are what CreateStyleCustomer maps onto.
                Custtable.Columns.Add(New DataColumn("코드", GetType(String)))
                Custtable.Columns.Add(New DataColumn("거래처명", GetType(String)))
                Custtable.Columns.Add(New DataColumn("사업자명", GetType(String)))
                MakeDbGrid(DG1, Custtable, dbReader)
                CreateStyleCustomer(DG1, sFileName)
                Return Custtable.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.", g_sProjectName)
                Return 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return 0
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' The price column depends on buysalegu: 0 reads buyprice and anything else saleprice. Like
    ''' Load_Customer, it returns the loaded row count or 0 after a message.
    ''' </summary>
    Public Function Load_Product(ByRef DG1 As DataGrid, ByRef sproduct As String, ByVal buysalegu As Integer, Optional ByVal sChoSung As String = "") As Integer
        Dim dbReader As SqlServerCe.SqlCeDataReader = Nothing
        Dim prodtable As New DataTable("product_m")

        Dim sPriceKey As String

        Try

            If buysalegu = 0 Then sPriceKey = "buyprice" Else sPriceKey = "saleprice"

            Dim sqlstr As String = ""

            sqlstr &= " SELECT code, name, norm, " & sPriceKey & " FROM product_m "
            sqlstr &= " WHERE 1 = 1 "
            If Trim(sproduct) <> "" Then
                Dim sKey As String = sproduct.Replace("'", "''")

                ' With all three options "True" the search covers name and codes by substring and
                ' barcodes by exact match. Extra barcode columns are added when g_bUseBCode6 is
                ' set, and bcode4 to bcode6 only when g_DBver compares above "003" as text.
                If SelectBarcode_Opt = "True" And SelectProd_Opt = "True" And SelectPcode_Opt = "True" Then
                    sqlstr &= " AND (name like '%" & sKey & "%' "
                    sqlstr &= " OR bcode = '" & sKey & "' "
                    If g_bUseBCode6 Then
                        sqlstr &= " OR bcode2 = '" & sKey & "' "
                        sqlstr &= " OR bcode3 = '" & sKey & "' "
                        If g_DBver > "003" Then
                            sqlstr &= " OR bcode4 = '" & sKey & "'"
                            sqlstr &= " OR bcode5 = '" & sKey & "'"
                            sqlstr &= " OR bcode6 = '" & sKey & "'"
                        End If
                    End If

                    sqlstr &= " OR code2 like '%" & sKey & "%' "
                    sqlstr &= " OR code like '%" & sKey & "%')"
                Else
                    ' The group starts false, so each enabled option ORs in its own test. With no
                    ' option enabled, the group stays false and no product matches the search
                    ' text.
                    sqlstr &= " AND (1<>1"
                    If SelectProd_Opt = "True" Then sqlstr &= " OR name like '%" & sKey & "%' "
                    If SelectBarcode_Opt = "True" Then
                        sqlstr &= " OR bcode = '" & sKey & "' "

                        If g_bUseBCode6 Then
                            sqlstr &= " OR bcode2 = '" & sKey & "' "
                            sqlstr &= " OR bcode3 = '" & sKey & "' "
                            If g_DBver > "003" Then
                                sqlstr &= " OR bcode4 = '" & sKey & "'"
                                sqlstr &= " OR bcode5 = '" & sKey & "'"
                                sqlstr &= " OR bcode6 = '" & sKey & "'"
                            End If
                        End If
                    End If
                    If SelectPcode_Opt = "True" Then
                        sqlstr &= " OR code2 like '%" & sKey & "%' "
                        sqlstr &= " OR code like '%" & sKey & "%'"
                    End If
                    sqlstr &= ")"
                End If
            End If

            ' Same consonant ranges as in Load_Customer, applied to the product name.
            If sChoSung <> "" Then
                Select Case sChoSung
                    Case "ㄱ"
                        sqlstr &= " AND name >= '" & "가" & "' AND name < '" & "나" & "' "
                    Case "ㄴ"
                        sqlstr &= " AND name >= '" & "나" & "' AND name < '" & "다" & "' "
                    Case "ㄷ"
                        sqlstr &= " AND name >= '" & "다" & "' AND name < '" & "라" & "' "
                    Case "ㄹ"
                        sqlstr &= " AND name >= '" & "라" & "' AND name < '" & "마" & "' "
                    Case "ㅁ"
                        sqlstr &= " AND name >= '" & "마" & "' AND name < '" & "바" & "' "
                    Case "ㅂ"
                        sqlstr &= " AND name >= '" & "바" & "' AND name < '" & "사" & "' "
                    Case "ㅅ"
                        sqlstr &= " AND name >= '" & "사" & "' AND name < '" & "아" & "' "
                    Case "ㅇ"
                        sqlstr &= " AND name >= '" & "아" & "' AND name < '" & "자" & "' "
                    Case "ㅈ"
                        sqlstr &= " AND name >= '" & "자" & "' AND name < '" & "차" & "' "
                    Case "ㅊ"
                        sqlstr &= " AND name >= '" & "차" & "' AND name < '" & "카" & "' "
                    Case "ㅋ"
                        sqlstr &= " AND name >= '" & "카" & "' AND name < '" & "타" & "' "
                    Case "ㅌ"
                        sqlstr &= " AND name >= '" & "타" & "' AND name < '" & "파" & "' "
                    Case "ㅍ"
                        sqlstr &= " AND name >= '" & "파" & "' AND name < '" & "하" & "' "
                    Case "ㅎ"
                        sqlstr &= " AND name >= '" & "하" & "' "
                End Select
            End If

            ' Hidden products are left out whether or not search text was given. No ORDER BY is
            ' added, so the row order is the database's.
            sqlstr &= " AND hidden = 0 "


            GetSqlReader(sqlstr, dbReader)

            If Not dbReader Is Nothing Then
                prodtable.Columns.Add(New DataColumn("코드", GetType(String)))
                prodtable.Columns.Add(New DataColumn("상품명", GetType(String)))
                prodtable.Columns.Add(New DataColumn("규격", GetType(String)))
                ' The price column is Double, so the text MakeDbGrid writes is converted back to a
                ' number. Because the column is not String, a null price stays DBNull.
                prodtable.Columns.Add(New DataColumn("단가", GetType(Double)))

                MakeDbGrid(DG1, prodtable, dbReader)
                CreateStyleProduct(DG1)
                Return prodtable.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.", g_sProjectName)
                Return 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return 0
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
    End Function

#Region "재고뷰어"
    ''' <summary>
    ''' Lists stock quantities per warehouse for one product code. Each matching invn_real row
    ''' becomes one grid row.
    ''' </summary>
    Public Sub Load_StorageQty(ByRef DG1 As DataGrid, ByVal pcode As String)

        Dim dbReader As SqlServerCe.SqlCeDataReader = Nothing
        Dim Storagetable As New DataTable("Storage")

        Try
            Dim sqlstr As String = ""

            sqlstr &= "SELECT i.scode, s.name, i.qnt "
            ' The LEFT JOIN keeps stock rows whose warehouse code has no storehouse entry. Their
            ' name column is null, which reaches the String column as an empty string.
            sqlstr &= " FROM invn_real AS i LEFT JOIN storehouse AS s ON i.scode = s.code "
            sqlstr &= " WHERE pcode = '" & Replace(pcode, "'", "''") & "' "

            GetSqlReader(sqlstr, dbReader)

            If Not dbReader Is Nothing Then
                Storagetable.Columns.Add(New DataColumn("창고코드", GetType(String)))
                Storagetable.Columns.Add(New DataColumn("창 고 명", GetType(String)))
                Storagetable.Columns.Add(New DataColumn("재고수량", GetType(String)))
                MakeDbGrid(DG1, Storagetable, dbReader)
                CreateStyleStorage(DG1)
                ' The reader is closed here only on the success path; MakeDbGrid has normally
                ' closed it already.
                dbReader.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub
#End Region

    Public Sub DG_Design(ByRef DG As DataGrid)

        DG.BackColor = Color.White
        DG.ForeColor = Color.Black
        DG.SelectionBackColor = Color.Yellow
        DG.SelectionForeColor = Color.Black
        DG.HeaderBackColor = Color.FromArgb(128, 128, 255)
        DG.HeaderForeColor = Color.White
        DG.GridLineColor = Color.Gray
        ' The PDA's grid only shows rows: no caption bar, no editing in place, no new-row line.
        ' Mono draws that line for a list that allows new rows, and edits a cell such a list does
        ' not have when it is empty; so new rows go off, with the list unbound meanwhile, or the
        ' change would move the grid to row 0 and pick it.
        DG.CaptionVisible = False
        Dim table As DataTable = TryCast(DG.DataSource, DataTable)
        If table IsNot Nothing AndAlso table.DefaultView.AllowNew Then
            DG.DataSource = Nothing
            table.DefaultView.AllowNew = False
            DG.DataSource = table
        End If
        DG.ReadOnly = True
        ' Mono leaves the edit box of a list's last pick over the new rows when the list was hidden,
        ' and does not pick a clicked cell it is editing: the boxes go, and a click ends the edit.
        For Each c As Control In DG.Controls
            If TypeOf c Is TextBox Then c.Visible = False
        Next
        ' MakeDbGrid calls this on every load, so removing the handler before adding it keeps
        ' exactly one DG_MouseDown attached per grid.
        RemoveHandler DG.MouseDown, AddressOf DG_MouseDown
        AddHandler DG.MouseDown, AddressOf DG_MouseDown

    End Sub

    ' EndEdit asks for a column: this one is none of a grid's, whose own edit box the grid hides
    ' when it sets the clicked cell.
    Private ReadOnly m_NoColumn As New DataGridTextBoxColumn

    ''' <summary>
    ''' Before Mono's grid takes a click on a cell of a read-only list, its edit ends: it then sets
    ''' the clicked cell and raises CurrentCellChanged, also for the cell it was on.
    ''' </summary>
    Private Sub DG_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim DG As DataGrid = CType(sender, DataGrid)
        ' Only clicks that land on a cell of a read-only grid end the edit, on the current row.
        ' The last argument True asks the grid to abort the pending edit rather than commit it.
        If DG.ReadOnly AndAlso DG.HitTest(e.X, e.Y).Type = DataGrid.HitTestType.Cell Then DG.EndEdit(m_NoColumn, DG.CurrentRowIndex, True)
    End Sub

End Module
