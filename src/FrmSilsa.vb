Imports System.Data.SqlServerCe

Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Text
Imports System.Windows.Forms.DataGrid
Imports System.Windows.Forms.DataGridTableStyle
Imports m3pos
Imports System.IO
Imports Bluebird.BIP.Printer

''' <summary>
''' Records stock-count entries for one storehouse and date in the invn_chk table, and shows them in
''' DGStore joined with product names and the invn_real quantity for the same store and product.
''' Refresh_Store reads the storehouse code from CmbStore and calls Load_Store, which fills the grid
''' and sets m_RowCount. Printing and the HTML export loop over that many rows, so a refresh must
''' run before either. Product lookup goes through Load_Product and either a picker panel or the
''' FrmInitProduct dialog. Save_Store then inserts a new count or adds to the existing one. Before
''' that update, Store_Gubun must run, because it loads g_pQut.
''' </summary>
Public Class FrmSilsa
    '재고 실사

    Private Const COL_상품명 As Integer = 0
    ''' <summary>
    ''' Grid column indexes, in the same order Load_Store adds its DataTable columns. 현재고 holds
    ''' invn_real.qnt and 실사수량 holds invn_chk.qut, so changing the column order there means changing
    ''' these values too.
    ''' </summary>
    Private Const COL_현재고 As Integer = 1
    Private Const COL_실사수량 As Integer = 2
    Private Const COL_실사일자 As Integer = 3
    Private Const COL_창고코드 As Integer = 4
    Private Const COL_상품코드 As Integer = 5
    Private Const COL_코드 As Integer = 6

    ''' <summary>
    ''' Existing counted quantity of the product being saved. Store_Gubun sets it only when an
    ''' invn_chk row already exists, and Save_Store's UPDATE adds the new quantity to it.
    ''' </summary>
    Private g_pQut As Double '전 수량
    ''' <summary>
    ''' Number of rows Load_Store put into DGStore. The printers and the HTML export use it as their
    ''' loop bound instead of reading a count from the grid.
    ''' </summary>
    Private m_RowCount As Integer '행수


    ''' <summary>
    ''' Sets up the form: places the main panel at the global screen offset, fills the storehouse
    ''' combo, applies the default storehouse option, clears the inputs and loads the grid.
    ''' </summary>
    Private Sub FrmSilsa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        PnlMain.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
        FormInit(Me)
        Load_Storage_Store() '창고
        ' SelectMyStore_Opt is 1-based when positive; for example, 3 selects the third combo item
        ' (index 2), and 0 keeps the first item.
        If SelectMyStore_Opt = 0 Then
            CmbStore.SelectedIndex = SelectMyStore_Opt '창고선택
        ElseIf SelectMyStore_Opt > 0 Then
            CmbStore.SelectedIndex = SelectMyStore_Opt - 1 '창고선택
        End If
        txtStorePro.Focus() '상품
        ClearTxt()
        ' Setting SelectedIndex raises CmbStore_SelectedIndexChanged only when the index actually
        ' changes. This explicit call makes sure the grid is loaded even when it does not.
        Refresh_Store()

        Me.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets the product and quantity inputs. The unit count ends as empty when SilsaBasicNum_Opt
    ''' is 0, and otherwise as that option value, selected so the next keystroke replaces it. The
    ''' box count always resets to 0.
    ''' </summary>
    Private Sub ClearTxt()
        txtStorePro.Text = ""
        txtStoreProCode.Text = ""
        txtStoreNum.Text = "1"
        TxtBoxQnt.Text = "0"
        ' The "1" assigned to txtStoreNum above is always overwritten by one of these two
        ' branches.
        If SilsaBasicNum_Opt = 0 Then '기본 입력값 설정
            txtStoreNum.Text = ""
        Else
            txtStoreNum.Text = SilsaBasicNum_Opt.ToString
            txtStoreNum.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Reloads DGStore for the selected storehouse and date. It is called after every save and
    ''' delete, when the combo changes and from BtnSelect.
    ''' </summary>
    Private Sub Refresh_Store() '입력후 재조회
        Dim ivstr As Integer
        ' Combo items are built as "code name" by Load_Storage_Store. InStr gives the 1-based
        ' position of the first space, and Left keeps the text up to and including it. For "12
        ' Main", ivstr is 3, Left gives "12 " and Val gives 12.
        ivstr = InStr(CType(CmbStore.SelectedItem, String), " ")

        ' With ChkAllPro checked, "0" tells Load_Store to skip the product filter. Otherwise the
        ' grid is limited to the code in txtStoreProCode. An empty code is not "0", so it still
        ' adds a filter for pcode = ''.
        If ChkAllPro.Checked = True Then
            m_RowCount = 0 '행수 초기화
            m_RowCount = Load_Store(DGStore, Val(Strings.Left(CType(CmbStore.SelectedItem, String), ivstr)), "0")
        Else
            m_RowCount = 0 '행수 초기화
            m_RowCount = Load_Store(DGStore, Val(Strings.Left(CType(CmbStore.SelectedItem, String), ivstr)), txtStoreProCode.Text)
        End If

    End Sub
    ''' <summary>
    ''' Runs the joined query and copies each row into a string-typed DataTable named "invn_chk",
    ''' which is the MappingName CreateStyleStore uses. It returns the number of rows loaded, or 0
    ''' when the reader is Nothing or an exception occurs.
    ''' </summary>
    Private Function Load_Store(ByRef DG1 As DataGrid, ByVal scode As Integer, Optional ByVal Pcode As String = "0") As Integer
        ' Read Data from Table
        Dim Dr As DataRow
        Dim Dt As DataTable
        Dim rs As SqlCeDataReader = Nothing
        Dt = New DataTable("invn_chk")
        Dim Tlin As Integer = 0
        Dim nCount As Integer = 0

        Try
            ' Read Data from Table
            Dim strSql As String
            strSql = ""
            ' qut is the counted quantity from invn_chk and qnt is the stock quantity from
            ' invn_real. The two are read into separate grid columns.
            strSql += "SELECT p.name, i.qut, i.dealdate, i.scode, i.pcode, i.code, r.qnt "
            ' These are inner joins through the WHERE clause. A count row appears only when both a
            ' product_m row and an invn_real row exist for the same store and product.
            strSql += " FROM invn_chk AS i, product_m AS p, invn_real AS r "
            strSql += " WHERE i.pcode = p.code "
            strSql += " AND i.scode = " & scode
            strSql += " AND i.pcode = r.pcode "
            strSql += " AND i.scode = r.scode "
            ' Only counts whose dealdate equals the date picker's day are shown, after
            ' DataFormatChange converts the short date text to the stored format.
            strSql += " AND i.dealdate = '" & DataFormatChange(DTPstore.Value.ToShortDateString) & "' "
            ' The product filter is added for any value other than "0".
            If Pcode <> "0" Then
                strSql += " AND i.pcode = '" & Pcode & "' "
            End If

            ' GetSqlReader returns the reader through its ByRef argument. A Nothing reader leads
            ' to the Else branch and a row count of 0.
            GetSqlReader(strSql, rs)
            ' The columns are created only on this path. When the reader is missing, the grid
            ' keeps whatever DataSource it had before.
            If Not rs Is Nothing Then
                Dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                Dt.Columns.Add(New DataColumn("현재고", GetType(String)))
                Dt.Columns.Add(New DataColumn("실사수량", GetType(String)))
                Dt.Columns.Add(New DataColumn("실사일자", GetType(String)))
                Dt.Columns.Add(New DataColumn("창고코드", GetType(String)))
                Dt.Columns.Add(New DataColumn("상품코드", GetType(String)))
                Dt.Columns.Add(New DataColumn("코드", GetType(String)))

                ' The values are copied by column name into positions 0 to 6, which the COL_
                ' constants index.
                While (rs.Read())
                    Dr = Dt.NewRow()
                    nCount += 1
                    Dr(0) = (rs.Item("name")).ToString
                    Dr(1) = (rs.Item("qnt")).ToString
                    Dr(2) = (rs.Item("qut")).ToString
                    Dr(3) = (rs.Item("dealdate")).ToString
                    Dr(4) = (rs.Item("scode")).ToString
                    Dr(5) = (rs.Item("pcode")).ToString
                    Dr(6) = (rs.Item("code")).ToString
                    Dt.Rows.Add(Dr)
                    ' The row that pushes nCount past g_nMaxLine is added before the loop exits,
                    ' so the table holds at most g_nMaxLine + 1 rows.
                    If nCount > g_nMaxLine Then Exit While
                End While
                ' The DataSource is bound first and the table style is applied afterwards.
                ' CreateStyleStore matches the style to this table by the name "invn_chk".
                DG1.DataSource = Dt
                DG_Design(DG1)
                CreateStyleStore(DG1)
                Tlin = Dt.Rows.Count
            Else
                Tlin = 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The reader is closed on every path, including after an exception that was shown to
            ' the user.
            If Not rs Is Nothing Then rs.Close()
        End Try
        Return Tlin
    End Function

    ''' <summary>
    ''' Builds the seven column styles for DGStore in the same order as the DataTable columns. Each
    ''' width comes from ColWithIni for the file FrmSilsa_DGStore.txt and keys "01" to "07", scaled
    ''' by g_dMulty.
    ''' </summary>
    Private Sub CreateStyleStore(ByRef DG1 As DataGrid)
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "invn_chk"

        Dim colname, colblncnt, colchkcnt, colchkdt, colstoreCode, colCode_1, cols As DataGridTextBoxColumn

        cols = New DataGridTextBoxColumn
        cols.HeaderText = "상품명"
        cols.MappingName = "상품명"
        ' Width works as saved value or default times g_dMulty, truncated by Int. For example, 92
        ' × 1.5 = 138.
        cols.Width = Int(ColWithIni("FrmSilsa_DGStore.txt", "01", 92) * g_dMulty) '100
        cols.NullText = ""

        colblncnt = New DataGridTextBoxColumn
        colblncnt.HeaderText = "현재고"
        colblncnt.MappingName = "현재고"
        colblncnt.Width = Int(ColWithIni("FrmSilsa_DGStore.txt", "02", 50) * g_dMulty) '50
        colblncnt.NullText = ""

        colchkcnt = New DataGridTextBoxColumn
        colchkcnt.HeaderText = "실사수량"
        colchkcnt.MappingName = "실사수량"
        colchkcnt.Width = Int(ColWithIni("FrmSilsa_DGStore.txt", "03", 60) * g_dMulty) '60
        colchkcnt.NullText = ""

        colchkdt = New DataGridTextBoxColumn
        colchkdt.HeaderText = "실사일자"
        colchkdt.MappingName = "실사일자"
        colchkdt.Width = Int(ColWithIni("FrmSilsa_DGStore.txt", "04", 70) * g_dMulty) '70
        colchkdt.NullText = ""

        colstoreCode = New DataGridTextBoxColumn
        colstoreCode.HeaderText = "창고코드"
        colstoreCode.MappingName = "창고코드"
        ' The last three columns (store code, product code and row code) default to width 0. They
        ' stay hidden yet readable, which printing and Silsa_Del rely on.
        colstoreCode.Width = Int(ColWithIni("FrmSilsa_DGStore.txt", "05", 0) * g_dMulty)
        colstoreCode.NullText = ""

        colCode_1 = New DataGridTextBoxColumn
        colCode_1.HeaderText = "상품코드"
        colCode_1.MappingName = "상품코드"
        colCode_1.Width = Int(ColWithIni("FrmSilsa_DGStore.txt", "06", 0) * g_dMulty)
        colCode_1.NullText = ""

        colname = New DataGridTextBoxColumn
        colname.HeaderText = "코드"
        colname.MappingName = "코드"
        colname.Width = Int(ColWithIni("FrmSilsa_DGStore.txt", "07", 0) * g_dMulty)
        colname.NullText = ""

        ' MenuItem15 reads widths back by position, so this Add order must match the order of its
        ' keys A01 to G07.
        TableStyle.GridColumnStyles.Add(cols)
        TableStyle.GridColumnStyles.Add(colblncnt)
        TableStyle.GridColumnStyles.Add(colchkcnt)
        TableStyle.GridColumnStyles.Add(colchkdt)
        TableStyle.GridColumnStyles.Add(colstoreCode)
        TableStyle.GridColumnStyles.Add(colCode_1)
        TableStyle.GridColumnStyles.Add(colname)

        ' Clearing first leaves exactly one table style, which MenuItem15 reaches as
        ' TableStyles.Item(0).
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Fills CmbStore with one "code name" item per storehouse row. Refresh_Store and Save_Store
    ''' both parse the code back out of that text.
    ''' </summary>
    Private Sub Load_Storage_Store() '콤보창-	
        ' Read Data from Table
        Dim rs As SqlCeDataReader = Nothing
        Try
            ' Clearing the combo first keeps repeated calls from duplicating items.
            CmbStore.Items.Clear()
            Dim strSql As String
            strSql = ""
            strSql += "SELECT code, name FROM storehouse "
            GetSqlReader(strSql, rs)
            If Not rs Is Nothing Then

                While (rs.Read())
                    CmbStore.Items.Add(rs(0).ToString & " " & rs(1).ToString)
                End While
            End If
            ' When the list is empty, this assignment throws. The empty Catch swallows it, and the
            ' combo is left with no selection.
            CmbStore.SelectedIndex = 0
        Catch ex As Exception
        Finally
            ' The reader is closed even when an error has been swallowed.
            If Not rs Is Nothing Then rs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Each change of storehouse reloads the grid for the newly selected store.
    ''' </summary>
    Private Sub CmbStore_SelectedIndexChanged( _
   ByVal sender As System.Object, _
   ByVal e As System.EventArgs) Handles CmbStore.SelectedIndexChanged

        Refresh_Store()
    End Sub

    Private Sub BtnTxtClear3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear3.Click
        txtStorePro.Text = ""
        txtStorePro.Focus()
    End Sub


    ''' <summary>
    ''' Searches products by the typed text. Several matches open the picker panel, no match shows a
    ''' message, and exactly one match fills the code and name directly. That last case can also
    ''' auto-save.
    ''' </summary>
    Private Sub btnStoreProSel_Click( _
      ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles btnStoreProSel.Click
        Dim iProduct As Integer
        '조회
        iProduct = Load_Product(DGProductStore, txtStorePro.Text, 0)
        ' Load_Product returns the row count. More than one row means the user must choose in
        ' DGProductStore, whose CurrentCellChanged handler completes the selection.
        If iProduct > 1 Then
            pnlProductStore.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
            pnlProductStore.Visible = True
        ElseIf iProduct = 0 Then
            MessageBox.Show("검색된 상품이 없습니다", g_sProjectName)
        ElseIf DGProductStore.Item(0, 0).ToString = "" Then
            MessageBox.Show("상품를 입력해 주십시요", g_sProjectName)
            txtStorePro.Text = ""
            txtStorePro.Focus()
        Else
            ' With SelectBoxUse_Opt on, the barcode field that matched decides whether a scan
            ' counts units or boxes. This overrides the quantities ClearTxt set.
            If Trim(txtStorePro.Text) <> "" Then
                ' A bcode match means one unit (box 0, units 1). A bcode2 or bcode3 match means
                ' one box (box 1, units 0). When both match, the later box check wins. The quotes
                ' are doubled before the text goes into SQL.
                If SelectBoxUse_Opt = "True" Then
                    If Val(GetSQLCount("product_m", "hidden = 0 AND bcode = '" & Replace(txtStorePro.Text, "'", "''") & "' ")) > 0 Then
                        TxtBoxQnt.Text = "0"
                        txtStoreNum.Text = "1"
                    End If
                    ' For example, scanning a box barcode with packqnt 12 leaves units 0 and boxes
                    ' 1, so Save_Store stores 0 + 1 × 12 = 12.
                    If Val(GetSQLCount("product_m", "hidden = 0 AND (bcode2 = '" & Replace(txtStorePro.Text, "'", "''") & "' OR bcode3 = '" & Replace(txtStorePro.Text, "'", "''") & "') ")) > 0 Then
                        TxtBoxQnt.Text = "1"
                        txtStoreNum.Text = "0"
                    End If
                End If
            End If
            ' The single search row supplies the code from column 0 and the display name from
            ' column 1. The name replaces the typed search text.
            txtStoreProCode.Text = DGProductStore.Item(0, 0).ToString
            txtStorePro.Text = DGProductStore.Item(0, 1).ToString

            ' With auto-save on, a single exact hit is saved at once with the current quantities,
            ' without pressing the save button.
            If ChkStoreAutSave.Checked = True Then Save_Store()
        End If
    End Sub
    ''' <summary>
    ''' Loads non-hidden products matching sproduct into a DataTable named "product_m", for
    ''' CreateStyleProduct's mapping. The price column is buyprice when buysalegu is 0 and saleprice
    ''' otherwise. It returns the row count, or 0 on a missing reader or an error.
    ''' </summary>
    Private Function Load_Product(ByRef DG1 As DataGrid, ByRef sproduct As String, ByVal buysalegu As Integer) As Integer '상품조회 
        Dim dt As DataTable
        Dim rs As SqlCeDataReader = Nothing
        Dim ssql As String
        Dim sKey As String
        dt = New DataTable("product_m")
        Try
            ' Read Data from Table
            Dim strSql As String

            ' The price column name is chosen only from these two fixed names before it is joined
            ' into the SELECT list.
            If buysalegu = 0 Then
                ssql = "buyprice"
            Else
                ssql = "saleprice"
            End If

            ' Single quotes in the search text are doubled so the text can sit inside SQL string
            ' literals. For example, O'Neil becomes O''Neil.
            sKey = Replace(sproduct, "'", "''")

            strSql = ""
            strSql = strSql & " SELECT code, name, norm, " & ssql & " FROM product_m "
            ' The condition opens with "(1 = 1" and is closed by the ") AND hidden = 0" below.
            ' Empty search text therefore yields "(1 = 1 ) AND hidden = 0", which lists every
            ' non-hidden product.
            strSql += " WHERE (1 = 1 "

            If Trim(sproduct) <> "" Then
                ' With all three search options on, the clause reads "1 = 1 AND name like … OR
                ' bcode = … OR …". AND binds tighter than OR, so any single match selects the row.
                If SelectBarcode_Opt = "True" And SelectProd_Opt = "True" And SelectPcode_Opt = "True" Then
                    strSql = strSql & " AND name like '%" & sKey & "%' "
                    strSql = strSql & " OR bcode = '" & sKey & "' "
                    If g_bUseBCode6 = True Then 'bcode2, bcode3추가
                        strSql = strSql & " OR bcode2 = '" & sKey & "' "
                        strSql = strSql & " OR bcode3 = '" & sKey & "' "

                        '20201103
                        If g_DBver > "003" Then
                            ' The extra barcode columns are added only when g_bUseBCode6 is set
                            ' and g_DBver compares above "003" as a string; for example, "004"
                            ' qualifies.
                            strSql &= " OR bcode4 = '" & sKey & "'"
                            strSql &= " OR bcode5 = '" & sKey & "'"
                            strSql &= " OR bcode6 = '" & sKey & "'"
                        End If
                    End If
                    ' code2 and code use LIKE with wildcards on both sides. Because of that, a
                    ' search for "12" also matches "A120".
                    strSql = strSql & " OR code2 like '%" & sKey & "%' "
                    strSql = strSql & " OR code like '%" & sKey & "%'"
                Else
                    ' "1 = 1 AND 1<>1" is false, so only the OR terms that follow can match. When
                    ' none of the three options is on, the search returns no rows.
                    strSql += " AND 1<>1" '조건에 맞지않은 경우

                    If SelectProd_Opt = "True" Then strSql = strSql & " OR name like '%" & sKey & "%' "
                    If SelectBarcode_Opt = "True" Then
                        strSql = strSql & " OR bcode = '" & sKey & "' "
                        If g_bUseBCode6 = True Then 'bcode2, bcode3추가
                            strSql = strSql & " OR bcode2 = '" & sKey & "' "
                            strSql = strSql & " OR bcode3 = '" & sKey & "' "
                            '20201103
                            If g_DBver > "003" Then
                                strSql &= " OR bcode4 = '" & sKey & "'"
                                strSql &= " OR bcode5 = '" & sKey & "'"
                                strSql &= " OR bcode6 = '" & sKey & "'"
                            End If
                        End If
                    End If
                    If SelectPcode_Opt = "True" Then
                        strSql = strSql & " OR code2 like '%" & sKey & "%' "
                        strSql = strSql & " OR code like '%" & sKey & "%'"
                    End If
                End If
            End If
            ' The closing parenthesis groups all the OR terms, so the hidden filter applies to
            ' every one of them.
            strSql += ") AND hidden = 0 "

            ' On a missing reader the user sees a message and gets 0, which the search button
            ' reports as no product found.
            GetSqlReader(strSql, rs)
            If Not rs Is Nothing Then
                dt.Columns.Add(New DataColumn("코드", GetType(String)))
                dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New DataColumn("규격", GetType(String)))
                dt.Columns.Add(New DataColumn("단가", GetType(Double)))
                ' The four columns are created here, and MakeDbGrid is given the grid, this table
                ' and the reader. The count returned is whatever the table holds after that call.
                MakeDbGrid(DG1, dt, rs, "")
                CreateStyleProduct(DG1)
                ' Assigning to the function name sets the return value. The Finally block still
                ' runs and closes the reader.
                Load_Product = dt.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.", g_sProjectName)
                Load_Product = 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Load_Product = 0
        Finally
            If Not rs Is Nothing Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Styles the product picker grid with four columns. Widths come from
    ''' FrmSilsa_DGProductStore.txt keys "01" to "04", scaled by g_dMulty. The code column defaults
    ''' to width 0, so it stays hidden while remaining readable by index 0.
    ''' </summary>
    Private Sub CreateStyleProduct(ByRef DG1 As DataGrid)
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "product_m"
        Dim colname, colprice, colcode, colnorm As DataGridTextBoxColumn
        colcode = New DataGridTextBoxColumn
        colcode.HeaderText = "코드"
        colcode.MappingName = "코드"
        ' A default of 0 hides the code column, while selection handlers still read it as column
        ' 0.
        colcode.Width = Int(ColWithIni("FrmSilsa_DGProductStore.txt", "01", 0) * g_dMulty)
        colcode.NullText = ""

        colname = New DataGridTextBoxColumn
        colname.HeaderText = "상품명"
        colname.MappingName = "상품명"
        colname.Width = Int(ColWithIni("FrmSilsa_DGProductStore.txt", "02", 100) * g_dMulty)
        colname.NullText = ""

        colnorm = New DataGridTextBoxColumn
        colnorm.HeaderText = "규격"
        colnorm.MappingName = "규격"
        colnorm.Width = Int(ColWithIni("FrmSilsa_DGProductStore.txt", "03", 50) * g_dMulty)
        colnorm.NullText = ""

        colprice = New DataGridTextBoxColumn
        colprice.HeaderText = "단가"
        colprice.MappingName = "단가"
        colprice.Width = Int(ColWithIni("FrmSilsa_DGProductStore.txt", "04", 50) * g_dMulty)
        colprice.NullText = ""

        TableStyle.GridColumnStyles.Add(colcode)
        TableStyle.GridColumnStyles.Add(colname)
        TableStyle.GridColumnStyles.Add(colnorm)
        TableStyle.GridColumnStyles.Add(colprice)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyle)
    End Sub
    ''' <summary>
    ''' Saves the quantity entered for the selected product, storehouse and date. It inserts a new
    ''' invn_chk row or adds to the existing one, then reloads the grid, clears the inputs and
    ''' flashes the saved panel.
    ''' </summary>
    Private Sub Save_Store() '입력처리	
        Dim strSql As String
        Dim ivstr As Integer
        Dim nStore As Integer
        Dim nQuts As Double

        Dim npackqnt As Double
        Dim sdealdate As String
        Dim spcode As String
        Try
            ' Both the display name and the code must be filled. Typing a name without choosing a
            ' product leaves the code empty and stops the save here.
            If txtStorePro.Text = "" Or txtStoreProCode.Text = "" Then
                MessageBox.Show("상품을 선택하세요.", g_sProjectName)
                Exit Sub
            End If


            ' The storehouse code is parsed from the "code name" combo text the same way
            ' Refresh_Store does.
            ivstr = InStr(CType(CmbStore.SelectedItem, String), " ")
            nStore = Val(Strings.Left(CType(CmbStore.SelectedItem, String), ivstr))

            Dim ddt As Date
            ddt = DTPstore.Value()
            ' Left(…, 10) keeps the first 10 characters of the formatted date, which is the value
            ' written to dealdate.
            sdealdate = Strings.Left(DataFormatChange(ddt.ToShortDateString), 10)
            spcode = txtStoreProCode.Text
            ' packqnt is the number of units per box. When the product has no value, Val gives 0
            ' and boxes then add nothing.
            npackqnt = Val(GetSqlScalar("product_m", "packqnt", "code = '" & txtStoreProCode.Text & "' ")) '(근)입수(정수) 된 수량을 구한다.
            ' The total is units plus boxes times packqnt. For example, 3 units and 2 boxes of 12
            ' give 3 + 24 = 27.
            nQuts = Val(txtStoreNum.Text) + (Val(TxtBoxQnt.Text) * npackqnt) '낱개

            ' Store_Gubun must run before the UPDATE branch, because it loads g_pQut with the
            ' quantity already counted. Its check uses only pcode and scode, so a row from another
            ' date also counts as existing.
            If Store_Gubun(nStore, spcode) = 1 Then '신규등록
                strSql = "" '입력
                strSql += "INSERT INTO invn_chk "
                strSql += " ( dealdate, ocode, scode, pcode, qut ) "
                ' The INSERT records the current operator code g_nOcode along with the store,
                ' product and date.
                strSql += " VALUES ( '" & sdealdate & "', " & g_nOcode & ", " & nStore & ", '" & spcode & "', " & nQuts & " "
                strSql += " ) "
                If SqlExecute(strSql) = False Then
                    MessageBox.Show("저장실패!!!", g_sProjectName)
                    Exit Sub
                End If
            Else
                '기존 수량에 더한다.
                strSql = "" '입력
                strSql += "UPDATE invn_chk SET "
                strSql = strSql & " dealdate = '" & sdealdate & "'"
                ' Adds to the earlier count rather than replacing it. With 27 already stored and 5
                ' entered, qut becomes 32. The row's dealdate also moves to the selected date.
                strSql = strSql & ", qut = " & (nQuts + g_pQut) & ""
                strSql = strSql & " WHERE ocode = " & g_nOcode & ""
                strSql = strSql & " AND scode = " & nStore & ""
                strSql += " AND pcode = '" & spcode & "'"
                If SqlExecute(strSql) = False Then
                    MessageBox.Show("저장실패!!!", g_sProjectName)
                    Exit Sub
                End If
            End If

            ' The refresh runs before ClearTxt, because Refresh_Store reads txtStoreProCode when
            ' ChkAllPro is unchecked. The grid therefore shows the product just saved.
            Refresh_Store() '입력후 재조회
            ClearTxt()
            txtStorePro.Focus()

            MesaageSave() ' "저장"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows PnlSave at a position scaled by g_dMulty and starts Timer1. Its Tick handler hides the
    ''' panel after g_nTimerTime milliseconds.
    ''' </summary>
    Private Sub MesaageSave()
        Try
            '작은화면
            PnlSave.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlSave.Visible = True
            ' Timer1 is shared with MessageDel. Starting it again while it runs restarts the
            ' one-shot countdown.
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when no invn_chk row exists for the product and storehouse, and 2 when one does.
    ''' In the second case it also stores that row's qut in g_pQut for Save_Store.
    ''' </summary>
    Private Function Store_Gubun(ByVal scode As Integer, ByVal pcode As String) As Integer
        ' 1:신규등록, 2:기존등록
        Try
            Dim ivstr As Integer
            ' The count covers every dealdate and operator, not just the selected date.
            ivstr = GetSQLCount("invn_chk", "pcode='" & pcode & "' AND scode = " & scode)
            If ivstr = 0 Then
                Return 1 '신규등록
            End If

            ' This repeats the same count. When an exception occurs before any assignment, the
            ' function returns the Integer default 0, and Save_Store then takes its UPDATE branch.
            If GetSQLCount("invn_chk", "pcode='" & pcode & "' AND scode = " & scode) > 0 Then
                Store_Gubun = 2 '기존자료
                ' g_pQut keeps this value until the next call finds an existing row. The value
                ' comes from GetSqlScalar on the same pcode and scode filter.
                g_pQut = GetSqlScalar("invn_chk", "qut", "pcode='" & pcode & "' AND scode = " & scode)
            End If

        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' When the numeric keypad option is on, focusing the unit count opens FrmNum. The value passes
    ''' through g_sNum to the dialog and back into the box.
    ''' </summary>
    Private Sub txtStoreNum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStoreNum.GotFocus
        ' This static flag blocks re-entry while the dialog is open or focus moves back. The
        ' Finally block always clears it.
        Static bGotFocus As Boolean = False

        If bGotFocus Then Exit Sub

        bGotFocus = True

        Try
            If KeyBoardView_Opt = "True" Then InputPanel1.Enabled = True
            ' When g_bNumView is False, the dialog is skipped for this focus, but the box is still
            ' set from g_sNum.
            If KeyNumView_Opt = "True" Then
                If g_bNumView = True Then
                    g_sNum = txtStoreNum.Text
                    FrmNum.ShowDialog()
                End If
                ' Whatever FrmNum left in g_sNum replaces the box text. Afterwards, focus moves to
                ' the grid so the box does not immediately raise GotFocus again.
                txtStoreNum.Text = g_sNum
                DGStore.Focus() '아래쪽 숨겨진 화면 떄문에 
                ' The flag is set back to True, so the next focus shows the keypad again.
                g_bNumView = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Clearing the flag in Finally lets the handler run again even after an exception.
            bGotFocus = False
        End Try
    End Sub

    ''' <summary>
    ''' Manual save with a wait cursor. Save_Store shows its own messages for a missing product or
    ''' failure.
    ''' </summary>
    Private Sub btnStoreSave_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnStoreSave.Click
        Cursor.Current = Cursors.WaitCursor
        Save_Store()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Choosing a row in the product picker hides the panel and copies that row's code (column 0)
    ''' and name (column 1) into the inputs. With auto-save on, the product is saved at once.
    ''' </summary>
    Private Sub DGProductStore_CurrentCellChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles DGProductStore.CurrentCellChanged
        Dim irow As Integer
        pnlProductStore.Visible = False
        irow = DGProductStore.CurrentCell.RowNumber
        ' CurrentCell.RowNumber is the row the user tapped, not always the first row.
        txtStoreProCode.Text = DGProductStore.Item(irow, 0).ToString
        txtStorePro.Text = DGProductStore.Item(irow, 1).ToString

        If ChkStoreAutSave.Checked = True Then Save_Store()
    End Sub

    ''' <summary>
    ''' Closes the picker without choosing, and returns focus to the search box.
    ''' </summary>
    Private Sub btnPcloseStore_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnPcloseStore.Click
        pnlProductStore.Visible = False
        txtStorePro.Focus()
    End Sub

    '종료
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Closes the form from the menu. BtnClose_Click does the same.
        Me.Close()
    End Sub
    '키보드설정
    Private Sub MenuItem2_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Toggles the on-screen input panel on or off.
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Routes a delete request to Silsa_Del. There is no Handles clause on this method.
    ''' </summary>
    Private Sub SilsaDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Silsa_Del()
    End Sub

    ''' <summary>
    ''' Deletes the invn_chk row under the grid's current row by its code column, then reloads the
    ''' grid and flashes the delete panel.
    ''' </summary>
    Private Sub Silsa_Del()
        ' With an empty grid, the user gets a message and nothing is deleted.
        If DGStore.VisibleRowCount > 0 Then
            Dim strSql As String
            strSql = ""
            strSql += "DELETE FROM invn_chk "
            ' Column 6 (COL_코드) holds invn_chk.code. Val turns the cell into a number for the
            ' WHERE clause, so a non-numeric cell gives 0.
            strSql = strSql & " WHERE code = " & Val(CType(DGStore.Item(DGStore.CurrentRowIndex, 6), Object))
            If SqlExecute(strSql) = True Then '
                Refresh_Store() '삭제후 재조회
                MessageDel() '
            End If
        Else
            MessageBox.Show("삭제할 내용이 없습니다.", g_sProjectName)
        End If
    End Sub

    ''' <summary>
    ''' Shows PnlDel and starts the shared Timer1, which hides it after g_nTimerTime milliseconds.
    ''' Errors are shown to the user.
    ''' </summary>
    Private Sub MessageDel()
        Try
            '삭제
            PnlDel.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlDel.Visible = True
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BtnClose2_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)
        ' Forwards to BtnClose_Click with the same arguments.
        BtnClose_Click(sender, e)
    End Sub
    Private Sub btnPcloseStore2_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)
        ' Forwards to btnPcloseStore_Click with the same arguments.
        btnPcloseStore_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Highlights the whole row of the current cell. That row is the one Silsa_Del reads through
    ''' CurrentRowIndex.
    ''' </summary>
    Private Sub DGStore_CurrentCellChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles DGStore.CurrentCellChanged
        Dim irow As Integer

        irow = DGStore.CurrentCell.RowNumber
        DGStore.Select(irow)

    End Sub

    ''' <summary>
    ''' Deletes the selected count through Silsa_Del.
    ''' </summary>
    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        Silsa_Del()
    End Sub

    Private Sub BtnDel2_Click( _
                           ByVal sender As System.Object, _
                           ByVal e As System.EventArgs)
        ' Forwards to BtnDel_Click with the same arguments.
        BtnDel_Click(sender, e)
    End Sub

    '타이머
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' One-shot: hides both the save and delete panels, whichever started the timer, then stops
        ' it.
        Try
            PnlSave.Visible = False
            PnlDel.Visible = False
            Timer1.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' This and the menu handlers below close this form first, then show a new instance of the
    ''' target form.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmBasic_Dialog As New FrmBasic
        FrmBasic_Dialog.Show()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmEntry_Dialog As New FrmEntry
        FrmEntry_Dialog.Show()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmDetail_Dialog As New FrmDetail
        FrmDetail_Dialog.Show()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmMove_Dialog As New FrmMove
        FrmMove_Dialog.Show()
    End Sub

    Private Sub MenuItem10_Click( _
       ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles MenuItem10.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmDetailPrint_Dialog As New FrmDetailPrint
        FrmDetailPrint_Dialog.Show()
    End Sub

    '거래처등록
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmComp_Dialog As New FrmComp
        FrmComp_Dialog.Show()
    End Sub
    '상품등록
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Me.Close()
        Cursor.Current = Cursors.WaitCursor
        Dim FrmProduct_Dialog As New FrmProduct
        FrmProduct_Dialog.Show()
    End Sub

    ''' <summary>
    ''' Toggles the lower grid between tall and short layouts. The button text "B" marks the short
    ''' layout and "S" the tall one. All positions and sizes are scaled by g_dMulty.
    ''' </summary>
    Private Sub BtnBig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBig.Click
        ' For example, with g_dMulty 1.5 the tall layout puts Panel30 at y = 42 with a height of
        ' 361.
        If BtnBig.Text = "B" Then

            Panel30.Location = New Point(Int(4 * g_dMulty), Int(28 * g_dMulty)) '하단화면
            Panel30.Size = New Size(Int(232 * g_dMulty), Int(241 * g_dMulty)) '하단화면
            DGStore.Size = New Size(Int(228 * g_dMulty), Int(237 * g_dMulty)) '하단화면
            BtnBig.Text = "S"
            BtnBig.Location = New Point(Int(7 * g_dMulty), Int(30 * g_dMulty)) '버튼

        ElseIf BtnBig.Text = "S" Then
            Panel30.Location = New Point(Int(4 * g_dMulty), Int(124 * g_dMulty)) '하단화면
            Panel30.Size = New Size(Int(232 * g_dMulty), Int(145 * g_dMulty)) '하단화면
            DGStore.Size = New Size(Int(228 * g_dMulty), Int(141 * g_dMulty)) '하단화면
            BtnBig.Text = "B"
            BtnBig.Location = New Point(Int(7 * g_dMulty), Int(126 * g_dMulty)) '버튼
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in the search box runs the same search as btnStoreProSel.
    ''' </summary>
    Private Sub txtStorePro_KeyPress( _
ByVal sender As Object, _
ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStorePro.KeyPress
        'EnterKey
        If e.KeyChar = Chr(13) Then
            ' Blocks the UI thread for 500 ms before the search starts.
            Thread.Sleep(500)
            btnStoreProSel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid with the current storehouse, date and filter settings.
    ''' </summary>
    Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        Refresh_Store()
    End Sub

    Private Sub BtnSilsaPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSilsaPlus.Click
        ' Val treats an empty or non-numeric box as 0, so one press gives 1.
        txtStoreNum.Text = Val(txtStoreNum.Text) + 1
    End Sub

    Private Sub BtnSilsaMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSilsaMinus.Click
        ' There is no lower bound. Pressing from 0 gives -1, which Save_Store then adds as a
        ' negative quantity.
        txtStoreNum.Text = Val(txtStoreNum.Text) - 1
    End Sub

    ''' <summary>
    ''' Box-count version of txtStoreNum_GotFocus. It uses the same static re-entry guard and the
    ''' same g_sNum and g_bNumView exchange with FrmNum.
    ''' </summary>
    Private Sub TxtBoxQnt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBoxQnt.GotFocus
        Static bGotFocus As Boolean = False

        If bGotFocus Then Exit Sub

        bGotFocus = True

        Try
            If KeyBoardView_Opt = "True" Then InputPanel1.Enabled = True
            If KeyNumView_Opt = "True" Then
                If g_bNumView = True Then
                    g_sNum = TxtBoxQnt.Text
                    FrmNum.ShowDialog()
                End If
                TxtBoxQnt.Text = g_sNum
                DGStore.Focus() '아래쪽 숨겨진 화면 떄문에 

                g_bNumView = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            bGotFocus = False
        End Try
    End Sub
    ''' <summary>
    ''' Prints the current grid contents on the receipt printer chosen in the options.
    ''' </summary>
    Private Sub BtnPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrt.Click

        PrintSilsa()

    End Sub

    ''' <summary>
    ''' Picks the print routine from the "Printer" option value. Some values only show a message
    ''' that this form is unsupported. Values with no branch here print nothing.
    ''' </summary>
    Private Sub PrintSilsa()
        Dim LBIP As Integer


        '프린터 양식 종류
        '0:BIXOLON SRP-350
        '1:BIXOLON SRP-275
        '2:SAMSUNG DSP-R300
        '3:SANEI SP9000
        '4:SNBC BTP-R880

        '5:FUJITSU FTP-628
        '6:WOOSIM WSP-R240

        If DGStore.VisibleRowCount < 1 Then
            ' The check uses VisibleRowCount, but each print routine loops over m_RowCount rows.
            MessageBox.Show("출력할 데이터가 없습니다.", g_sProjectName)
            Exit Sub
        End If
        ' GetOptionValue's result goes through Val, so a missing or non-numeric setting gives 0,
        ' the first branch.
        LBIP = Val(GetOptionValue("Printer", 0))

        ' Several option values share one routine, for example 12 and 13 both use
        ' PrintSilsa_STM7100, and 18 to 23 all use PrintSilsa_STM7700.
        If LBIP = 0 Then '0:BIXOLON SRP-350
            PrintSilsa_Bip1300()

        ElseIf LBIP = 1 Then '1:BIXOLON SRP-275
            PrintSilsa_Bip1300()

        ElseIf LBIP = 2 Then '2:SAMSUNG DSP-R300
            MessageBox.Show("블루버드 1300 양식에서만 인쇄를 지원합니다.", g_sProjectName)

        ElseIf LBIP = 3 Then '3:SANEI SP9000

            PrintSilsa_Bip1300()

        ElseIf LBIP = 4 Then '4:SNBC BTP-R880
            MessageBox.Show("블루버드 1300 양식에서만 인쇄를 지원합니다.", g_sProjectName)

        ElseIf LBIP = 5 Then '5:FUJITSU FTP-628
            MessageBox.Show("블루버드 1300 양식에서만 인쇄를 지원합니다.", g_sProjectName)

        ElseIf LBIP = 6 Then '6:WOOSIM WSP-R240
            PrintSilsa_Bip1300()
        ElseIf LBIP = 7 Then '7:SNBC BTP-R580
            PrintSilsa_Bip1300()
        ElseIf LBIP = 8 Then '8:SNBC BTP-C58 BTP-R580,
            MessageBox.Show("블루버드 1300 양식에서만 인쇄를 지원합니다.", g_sProjectName)
        ElseIf LBIP = 9 Then '9:HSC-563, TP-350
            PrintSilsa_Bip1300()
        ElseIf LBIP = 10 Then '10:AT-970
            PrintSilsa_AT970()
        ElseIf LBIP = 11 Then '11:AT-970 new 1line
            PrintSilsa_AT970()
        ElseIf LBIP = 12 Then '12:STM-7100
            PrintSilsa_STM7100()
        ElseIf LBIP = 13 Then '13:STM-7100
            PrintSilsa_STM7100()
        ElseIf LBIP = 14 Then '14:BTP-R4411  
            PrintSilsa_Bip1300()
        ElseIf LBIP = 15 Then '15:싱싱테크
            PrintSilsa_Bip1300()
        ElseIf LBIP = 16 Then '16:미성포스
            PrintSilsa_MC8800p()
        ElseIf LBIP = 17 Then '17:MU-01
            PrintSilsa_MC8800p()
        ElseIf LBIP = 18 Then '18:STM-7700
            PrintSilsa_STM7700()
        ElseIf LBIP = 19 Then '19:AT-100
            '일반
            PrintSilsa_STM7700()
        ElseIf LBIP = 20 Then '20:아스텍S-PP(일반지)
            PrintSilsa_STM7700()
        ElseIf LBIP = 21 Then '21:ACP-RJ-41
            PrintSilsa_STM7700()
        ElseIf LBIP = 22 Then '22:HBP-80v1
            PrintSilsa_STM7700()
        ElseIf LBIP = 23 Then '23:XP-P300III
            PrintSilsa_STM7700()
        End If

    End Sub
    ''' <summary>
    ''' Prints the count report through PrinterControl. It prints a title, a print time, an
    ''' information block, a header, one line per grid row, and a totals line with the current-stock
    ''' and counted sums. It then waits for completion.
    ''' </summary>
    Private Sub PrintSilsa_STM7700()

        Dim prt2_char As Long
        Dim i As Long
        Dim schname As String

        Dim sPName As String
        Dim sStock As String
        Dim sCount As String


        Dim dQutOne As Double
        Dim dQutAll As Double
        Dim np As Integer

        Try
            dQutAll = 0
            dQutOne = 0
            i = 0

            ' The storehouse name and count date come from grid row 0. Load_Store filters by one
            ' store and one date, so every row shares them. An empty grid would make this read
            ' fail into the silent Catch.
            schname = GetSqlScalar("storehouse", "name", "code = " & Val(DGStore.Item(i, COL_창고코드))) '창고

            ' The bold setting adds 2 to the base value passed to PrinterSetBold, giving 2002
            ' instead of 2000.
            If OPT_PrtBold = "True" Then
                prt2_char = 2 'Prtbase
            Else
                prt2_char = 0
            End If

            ' The printer object exists only inside this With block. It is opened first, and every
            ' later call uses it.
            With New PrinterControl
                .PrinterOpen()
                .PrinterSetBarCodeHeight(50) '바코드 높이
                .PrinterSetBarCodeWidth(2211) '바코드 넓이
                .PrinterSetBarcodeText(2222)
                .PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                .PrinterSetFontSize(2004, 2005)
                .PrinterSetAlign(2101)
                .PrinterPrint("재고실사내역" & vbCrLf)
                .PrinterLineFeed(1)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                ' The same bold value is reapplied before each section, so the whole body follows
                ' OPT_PrtBold.
                .PrinterSetBold(2000 + prt2_char)
                .PrinterPrint("출력  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + prt2_char)

                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("정     보" & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" & vbCrLf)

                .PrinterPrint("사업장명: " & g_sOname & vbCrLf) '사업장

                .PrinterPrint("창 고 명: " & schname & vbCrLf) '창고명

                .PrinterPrint("실사일자: " & DGStore.Item(i, COL_실사일자).ToString & vbCrLf) '실사일자

                .PrinterPrint("담 당 자: " & g_sUsernm & vbCrLf) '담당자



                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + prt2_char)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("내     역" & vbCrLf)

                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterPrint(" 상품명                  현재고  실사재고 " & vbCrLf)
                .PrinterPrint("------------------------------------------" & vbCrLf)

                ' This loops over m_RowCount, the count from the last Load_Store, reading cells by
                ' the COL_ constants.
                For i = 0 To m_RowCount - 1

                    sPName = DGStore.Item(i, COL_상품명).ToString
                    sStock = DGStore.Item(i, COL_현재고).ToString
                    sCount = DGStore.Item(i, COL_실사수량).ToString

                    ' Each line has the name fitted by HLeft to 28, then the stock and the count,
                    ' each formatted with thousands separators and up to three decimals and padded
                    ' left to 7. For example, 1234.5 becomes "1,234.5", exactly 7 characters.
                    .PrinterPrint(HLeft(sPName, 28, False) & _
                        Format(Val(sStock), "#,##0.###").PadLeft(7) & Format(Val(sCount), "#,##0.###").PadLeft(7) & vbCrLf)

                    ' dQutAll sums the counted quantities and dQutOne the stock quantities. The
                    ' totals line prints the stock total first.
                    dQutAll = dQutAll + Val(sCount)
                    dQutOne = dQutOne + Val(sStock)

                Next i

                .PrinterPrint("==========================================" & vbCrLf)

                .PrinterSetFontSize(2004, 2000)
                ' Both totals are joined with three spaces and padded left to 15 as one string.
                .PrinterPrint("합계: " & (Format(dQutOne, "#,##0.###") & "   " & Format(dQutAll, "#,##0.###")).PadLeft(15) & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                ' OPT_PrtBlank sets how many lines are fed after the report. A non-numeric value
                ' gives 0.
                .PrinterLineFeed(Val(OPT_PrtBlank)) '20200107
                ' Only the results 999, 1017 and 1018 close the printer here. The last two also
                ' show an error message.
                np = .PrinterWaitComplete()
                If np = 999 Then
                    .PrinterClose()
                ElseIf np = 1017 Then
                    .PrinterClose()
                    MessageBox.Show("!!ERROR!!" & " " & "!!용지가 없습니다.!!")
                ElseIf np = 1018 Then
                    .PrinterClose()
                    MessageBox.Show("!!ERROR!!" & " " & "!!Overhead Printer!!")
                End If

            End With

        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Prints the same report as PrintSilsa_STM7700 through modMain.dllPrinter. Each line is set
    ''' for justification, saved to the spool with a size value and the bold flag, then printed
    ''' straight away.
    ''' </summary>
    Private Sub PrintSilsa_MC8800p()
        Dim prt2_char As Boolean
        Dim i As Long
        Dim schname As String

        Dim sPName As String
        Dim sStock As String
        Dim sCount As String

        Dim dQutOne As Double
        Dim dQutAll As Double
        Dim k As Integer
        Try
            dQutAll = 0
            dQutOne = 0
            i = 0

            ' The header's storehouse name and date come from grid row 0, as in the other print
            ' routines.
            schname = GetSqlScalar("storehouse", "name", "code = " & Val(DGStore.Item(i, COL_창고코드))) '창고

            If OPT_PrtBold = "True" Then
                prt2_char = True
            Else
                prt2_char = False
            End If

            ' Justification is set before every line, because each spooled line is printed
            ' separately.
            modMain.dllPrinter.SetJustification_Printer(1)
            ' The format strings contain no placeholders, so String.Format returns the text
            ' unchanged. The size value that matters is the second argument to Save_Spool_Printer.
            modMain.dllPrinter.Save_Spool_Printer(String.Format("재고실사내역" & vbCrLf, 3), (3), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("출력  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, 0), (0), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), (0), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(1)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("정    보" & vbCrLf, 2), (2), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), (0), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer("사업장명: " & g_sOname & vbCrLf, (0), prt2_char) '사업장
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer("창 고 명: " & schname & vbCrLf, (0), prt2_char)  '창고명
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer("실사일자: " & DGStore.Item(i, COL_실사일자).ToString & vbCrLf, (0), prt2_char) '실사일자
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer("담 당 자: " & g_sUsernm & vbCrLf, (0), prt2_char) '담당자
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), (0), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(1)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("내    역" & vbCrLf, 2), (2), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), (0), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format(" 상품명                  현재고  실사재고 " & vbCrLf, 0), (0), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), (0), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            ' Same row layout as PrintSilsa_STM7700: name fitted to 28, stock and count padded to
            ' 7 each.
            For i = 0 To m_RowCount - 1

                sPName = DGStore.Item(i, COL_상품명).ToString
                sStock = DGStore.Item(i, COL_현재고).ToString
                sCount = DGStore.Item(i, COL_실사수량).ToString

                modMain.dllPrinter.SetJustification_Printer(0)
                ' Product names are passed straight to Save_Spool_Printer, not through
                ' String.Format.
                modMain.dllPrinter.Save_Spool_Printer(HLeft(sPName, 28, False) & _
                             Format(Val(sStock), "#,##0.###").PadLeft(7) & Format(Val(sCount), "#,##0.###").PadLeft(7) & vbCrLf, (0), prt2_char)
                modMain.dllPrinter.Print_Spool_Printer(True)
                dQutAll = dQutAll + Val(sCount)
                dQutOne = dQutOne + Val(sStock)

            Next i

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), (0), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            modMain.dllPrinter.SetJustification_Printer(0)
            modMain.dllPrinter.Save_Spool_Printer(String.Format("합계: " & (Format(dQutOne, "#,##0.###") & "   " & Format(dQutAll, "#,##0.###")).PadLeft(15) & vbCrLf, 2), (2), prt2_char)
            modMain.dllPrinter.Print_Spool_Printer(True)

            ' The loop runs from 0 to OPT_PrtBlank, so "3" feeds 4 blank lines. CInt on a
            ' non-numeric value throws, and the empty Catch ends printing silently.
            For k = 0 To CInt(OPT_PrtBlank)
                modMain.dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), (0), prt2_char)
                modMain.dllPrinter.Print_Spool_Printer(True)
            Next k
        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Same layout and call sequence as PrintSilsa_STM7700, on the PrinterControl object. Option
    ''' values 12 and 13 use it.
    ''' </summary>
    Private Sub PrintSilsa_STM7100()
        Dim prt2_char As Long
        Dim i As Long
        Dim schname As String

        Dim sPName As String
        Dim sStock As String
        Dim sCount As String


        Dim dQutOne As Double
        Dim dQutAll As Double
        Dim np As Integer

        Try
            dQutAll = 0
            dQutOne = 0
            i = 0

            schname = GetSqlScalar("storehouse", "name", "code = " & Val(DGStore.Item(i, COL_창고코드))) '창고

            If OPT_PrtBold = "True" Then
                prt2_char = 2 'Prtbase
            Else
                prt2_char = 0
            End If

            With New PrinterControl
                .PrinterOpen()
                .PrinterSetBarCodeHeight(50) '바코드 높이
                .PrinterSetBarCodeWidth(2211) '바코드 넓이
                .PrinterSetBarcodeText(2222)
                .PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                .PrinterSetFontSize(2004, 2005)
                .PrinterSetAlign(2101)
                .PrinterPrint("재고실사내역" & vbCrLf)
                .PrinterLineFeed(1)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + prt2_char)
                .PrinterPrint("출력  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + prt2_char)

                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("정     보" & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" & vbCrLf)

                .PrinterPrint("사업장명: " & g_sOname & vbCrLf) '사업장

                .PrinterPrint("창 고 명: " & schname & vbCrLf) '창고명

                .PrinterPrint("실사일자: " & DGStore.Item(i, COL_실사일자).ToString & vbCrLf) '실사일자

                .PrinterPrint("담 당 자: " & g_sUsernm & vbCrLf) '담당자



                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + prt2_char)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("내     역" & vbCrLf)

                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterPrint(" 상품명                  현재고  실사재고 " & vbCrLf)
                .PrinterPrint("------------------------------------------" & vbCrLf)

                For i = 0 To m_RowCount - 1

                    sPName = DGStore.Item(i, COL_상품명).ToString
                    sStock = DGStore.Item(i, COL_현재고).ToString
                    sCount = DGStore.Item(i, COL_실사수량).ToString

                    .PrinterPrint(HLeft(sPName, 28, False) & _
                        Format(Val(sStock), "#,##0.###").PadLeft(7) & Format(Val(sCount), "#,##0.###").PadLeft(7) & vbCrLf)

                    dQutAll = dQutAll + Val(sCount)
                    dQutOne = dQutOne + Val(sStock)

                Next i

                .PrinterPrint("==========================================" & vbCrLf)

                .PrinterSetFontSize(2004, 2000)
                .PrinterPrint("합계: " & (Format(dQutOne, "#,##0.###") & "   " & Format(dQutAll, "#,##0.###")).PadLeft(15) & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterLineFeed(Val(OPT_PrtBlank)) '20200107
                np = .PrinterWaitComplete()
                If np = 999 Then
                    .PrinterClose()
                ElseIf np = 1017 Then
                    .PrinterClose()
                    MessageBox.Show("!!ERROR!!" & " " & "!!용지가 없습니다.!!")
                ElseIf np = 1018 Then
                    .PrinterClose()
                    MessageBox.Show("!!ERROR!!" & " " & "!!Overhead Printer!!")
                End If

            End With

        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Prints the report in 32-character lines through the print object. Text is gathered into
    ''' packets that are sent and waited on in several batches. Three text option sets switch
    ''' between plain, large-title and emphasized text.
    ''' </summary>
    Private Sub PrintSilsa_AT970()

        Dim i As Long
        Dim schname As String

        Dim sPName As String
        Dim sStock As String
        Dim sCount As String

        Dim dQutOne As Double
        Dim dQutAll As Double
        Dim np As Integer
        Dim kk As Integer
        Dim Opt1 As PrinterDLL_Net.Printer.TextOptions
        Dim Opt2 As PrinterDLL_Net.Printer.TextOptions
        Dim Opt3 As PrinterDLL_Net.Printer.TextOptions
        Try

            dQutAll = 0
            dQutOne = 0
            i = 0

            schname = GetSqlScalar("storehouse", "name", "code = " & Val(DGStore.Item(i, COL_창고코드))) '창고

            ' Opt1 is plain left-aligned text with every effect off.
            Opt1.bFont_A_B = 0 '프린터 출력물 옵션
            Opt1.bEmphasized = 0 '강조
            Opt1.bDouble_Height = 0 '2배높이
            Opt1.bDouble_Width = 0 '2배넓이
            Opt1.bUnderline = 0 '밑줄
            Opt1.nJustification = 0 '정렬 0:좌, 1: 중앙, 2:우
            Opt1.nLineFeed_mm = 0 '출력급지 밀리미터

            ' Opt2 doubles both height and width, and is used only for the title.
            Opt2.bFont_A_B = 0 '프린터 출력물 옵션
            Opt2.bEmphasized = 0 '강조
            Opt2.bDouble_Height = 1 '2배높이
            Opt2.bDouble_Width = 1 '2배넓이
            Opt2.bUnderline = 0 '밑줄
            Opt2.nJustification = 0 '정렬 0:좌,1: 중앙,2: 우
            Opt2.nLineFeed_mm = 0 '출력급지 밀리미터

            ' Opt3 is emphasized at double width, and is used for the section titles and the
            ' totals line.
            Opt3.bFont_A_B = 0 '프린터 출력물 옵션
            Opt3.bEmphasized = 1 '강조
            Opt3.bDouble_Height = 0 '2배높이
            Opt3.bDouble_Width = 1 '2배넓이
            Opt3.bUnderline = 0 '밑줄
            Opt3.nJustification = 0 '정렬 0:좌, 1:중앙, 2:우
            Opt3.nLineFeed_mm = 0 '출력급지 밀리미터

            ' The current and strobe settings are applied from the AT970 globals before any text
            ' is queued.
            With print
                .PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)
                .PrnDef_TextPacketSetOptions(Opt2) '큰글씨
                .PrnDef_TextPacketAddString(" 재고실사내역" & vbCrLf)

                .PrnDef_TextPacketSetOptions(Opt1)
                .PrnDef_TextPacketAddString(" " & vbCrLf)

                .PrnDef_TextPacketAddString("출력  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)

                .PrnDef_TextPacketAddString("================================" & vbCrLf)
                .PrnDef_TextPacketSetOptions(Opt3)     '강조
                .PrnDef_TextPacketAddString("    정   보" & vbCrLf)
                .PrnDef_TextPacketSetOptions(Opt1)
                .PrnDef_TextPacketAddString("================================" & vbCrLf)

                .PrnDef_TextPacketAddString("사업장명: " & g_sOname & vbCrLf) '사업장
                .PrnDef_TextPacketAddString("창 고 명: " & schname & vbCrLf & vbCrLf) '창고명
                .PrnDef_TextPacketAddString("실사일자: " & DGStore.Item(i, COL_실사일자).ToString & vbCrLf) '실사일자
                .PrnDef_TextPacketAddString("담 당 자: " & g_sUsernm & vbCrLf) '담당자

                .PrnDef_TextPacketAddString("================================" & vbCrLf)
                .PrnDef_TextPacketSetOptions(Opt3)     '강조
                .PrnDef_TextPacketAddString("    내   역" & vbCrLf)
                .PrnDef_TextPacketSetOptions(Opt1)
                .PrnDef_TextPacketAddString("================================" & vbCrLf)
                .PrnDef_TextPacketAddString(" 상품명        현재고  실사재고 " & vbCrLf)
                .PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)

                ' The header packet is sent and waited on before any rows are added. A return of
                ' 1, 2 or 3 shows a message, but printing continues.
                .PrnDef_TextPacketSend()
                np = .PrnDef_PrintAndWaitComplete(50)
                If 1 = np Then
                    MessageBox.Show("No Paper")
                ElseIf 2 = np Then
                    MessageBox.Show("Ack Timerout")
                ElseIf 3 = np Then
                    MessageBox.Show("Response TimeOut")
                End If

                ' The rows use 32 characters: the name fitted to 22, then stock and count padded
                ' to 5 each.
                For i = 0 To m_RowCount - 1

                    sPName = DGStore.Item(i, COL_상품명).ToString
                    sStock = DGStore.Item(i, COL_현재고).ToString
                    sCount = DGStore.Item(i, COL_실사수량).ToString

                    ' Values longer than 5 characters, such as "12,345" (6), are not cut by
                    ' PadLeft and push the line past 32 characters.
                    .PrnDef_TextPacketAddString(HLeft(sPName, 22, False) & _
                            Format(Val(sStock), "#,##0.###").PadLeft(5) & Format(Val(sCount), "#,##0.###").PadLeft(5) & vbCrLf)

                    dQutAll = dQutAll + Val(sCount)
                    dQutOne = dQutOne + Val(sStock)

                    ' A flush happens whenever i Mod 10 is 0, that is, after rows 0, 10, 20 and so
                    ' on. With 25 rows, rows 21 to 24 go out with the totals packet.
                    If (i Mod 10 = 0) Then
                        .PrnDef_TextPacketSend()
                        np = .PrnDef_PrintAndWaitComplete(50)
                        If 1 = np Then
                            MessageBox.Show("No Paper")
                        ElseIf 2 = np Then
                            MessageBox.Show("Ack Timerout")
                        ElseIf 3 = np Then
                            MessageBox.Show("Response TimeOut")
                        End If
                    End If

                Next i

                .PrnDef_TextPacketAddString("================================" & vbCrLf)

                .PrnDef_TextPacketSetOptions(Opt3)
                .PrnDef_TextPacketAddString("합계: " & (Format(dQutOne, "#,##0.###") & "   " & Format(dQutAll, "#,##0.###")).PadLeft(10) & vbCrLf)

                .PrnDef_TextPacketSetOptions(Opt1)

                ' Runs from 0 to OPT_PrtBlank, adding OPT_PrtBlank + 1 blank lines before the
                ' final send.
                For kk = 0 To Val(OPT_PrtBlank)
                    .PrnDef_TextPacketAddString(vbCrLf)
                Next kk

                .PrnDef_TextPacketSend()
                np = .PrnDef_PrintAndWaitComplete(50)
                If 1 = np Then
                    MessageBox.Show("No Paper")
                ElseIf 2 = np Then
                    MessageBox.Show("Ack Timerout")
                ElseIf 3 = np Then
                    MessageBox.Show("Response TimeOut")
                End If
            End With

        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Prints the report through the Bluebird BIP printer over USB, 32 bytes per line. It passes
    ''' the bold flag as the PrintText attribute, and always waits for the print to end and closes
    ''' in Finally.
    ''' </summary>
    Private Sub PrintSilsa_Bip1300()
        Dim prt2_char As Long
        Dim i As Long
        Dim schname As String

        Dim sPName As String
        Dim sStock As String
        Dim sCount As String


        Dim dQutOne As Double
        Dim dQutAll As Double

        Dim mnlf As Integer '맨마지막에 급지  '20200725 
        ' A new printer object is created for each print and closed in Finally.
        Dim bipPrinter As Bluebird.BIP.Printer.Printer = New Bluebird.BIP.Printer.Printer
        Try
            dQutAll = 0
            dQutOne = 0
            i = 0


            schname = GetSqlScalar("storehouse", "name", "code = " & Val(DGStore.Item(i, COL_창고코드))) '창고

            ' The bold attribute is 1 when OPT_PrtBold is "True", and 0 otherwise. The section
            ' titles add 8 to it.
            If OPT_PrtBold = "True" Then
                prt2_char = 1
            Else
                prt2_char = 0
            End If

            '한줄 32바이트

            If bipPrinter.Open(OutputType.OUTPUT_USB) = False Then  'USB 데이터 Open
                ' Even on this early Return, the Finally block still calls WaitUntilPrintEnd and
                ' Close.
                MessageBox.Show("Open Error")
                Return
            End If

            ' Density, line spacing and font type are set once, before the first line of text.
            bipPrinter.SetDensity(4)
            bipPrinter.SetLineSpacing(24)
            bipPrinter.RegisterFontType(2)

            ' The title uses its own attribute value, regardless of the bold option.
            bipPrinter.PrintText("재고실사내역" & vbCrLf, 58)

            bipPrinter.PrintText(" " & vbCrLf, prt2_char)
            bipPrinter.PrintText("================================" & vbCrLf, prt2_char)
            ' The section titles use 8 plus the bold flag, so with bold on they get 9.
            bipPrinter.PrintText("   정      보   " & vbCrLf, 8 + prt2_char)
            bipPrinter.PrintText("================================" & vbCrLf, prt2_char)

            bipPrinter.PrintText("사업장명: " & g_sOname & vbCrLf, prt2_char) '사업장
            bipPrinter.PrintText("창 고 명: " & schname & vbCrLf, prt2_char) '창고명
            bipPrinter.PrintText("실사일자: " & DGStore.Item(i, COL_실사일자).ToString & vbCrLf, prt2_char) '실사일자
            bipPrinter.PrintText("담 당 자: " & g_sUsernm & vbCrLf, prt2_char) '담당자

            bipPrinter.PrintText("================================" & vbCrLf, prt2_char)
            bipPrinter.PrintText("   내      역   " & vbCrLf, 8 + prt2_char)
            bipPrinter.PrintText("================================" & vbCrLf, prt2_char)
            bipPrinter.PrintText(" 상품명        현재고  실사재고 " & vbCrLf, prt2_char)
            bipPrinter.PrintText("--------------------------------" & vbCrLf, prt2_char)

            ' Row layout fits 32 bytes: the name fitted to 22, then stock and count each padded
            ' left to 5.
            For i = 0 To m_RowCount - 1

                sPName = DGStore.Item(i, COL_상품명).ToString
                sStock = DGStore.Item(i, COL_현재고).ToString
                sCount = DGStore.Item(i, COL_실사수량).ToString

                ' The counted quantity is in the last column and the current stock just before it,
                ' matching the header.
                bipPrinter.PrintText(HLeft(sPName, 22, False) & _
                        Format(Val(sStock), "#,##0.###").PadLeft(5) & Format(Val(sCount), "#,##0.###").PadLeft(5) & vbCrLf, prt2_char)


                dQutAll = dQutAll + Val(sCount)
                dQutOne = dQutOne + Val(sStock)

            Next i
            bipPrinter.PrintText("================================" & vbCrLf, prt2_char)
            ' The leading space plus HLeft to 21 keeps the totals aligned with the 22-character
            ' name column above.
            bipPrinter.PrintText(" " & HLeft("합계", 21, False) & _
                                    Format(dQutOne, "#,##0.###").PadLeft(5) & Format(dQutAll, "#,##0.###").PadLeft(5) & vbCrLf, prt2_char)

            ' Feeds OPT_PrtBlank + 1 blank lines, always without bold.
            For mnlf = 0 To Val(OPT_PrtBlank)
                bipPrinter.PrintText(vbCrLf, 0)
            Next

        Catch ex As Exception
        Finally
            ' Runs after success, after an exception and after the open-failure Return alike.
            bipPrinter.WaitUntilPrintEnd()
            bipPrinter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the current grid as an HTML report under a wait cursor, but only when the grid shows
    ''' at least one row.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click

        ' This guard uses VisibleRowCount, while the export loops over m_RowCount rows.
        If DGStore.VisibleRowCount < 1 Then
            MessageBox.Show("보내기할 데이터가 없습니다.")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Print_SilsaDetail()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes an HTML report of the current grid to APP_Path\Detail, with a timestamped file name.
    ''' It splits each stock and counted quantity into boxes, loose units and total using the
    ''' product's packqnt, and adds a totals row.
    ''' </summary>
    Private Sub Print_SilsaDetail()
        Dim sfname As String
        Dim shtml As String
        Dim SrText As StreamWriter

        Dim fien As Encoding
        Dim nnn As Long
        Dim dPack As Double

        Dim dQut1 As Double
        Dim dQuts1 As Double
        Dim dQut2 As Double
        Dim dQuts2 As Double
        Dim dhQuts1 As Double
        Dim dhQuts2 As Double

        Dim dSumQut1 As Double
        Dim dSumQuts1 As Double
        Dim dSumQut2 As Double
        Dim dSumQuts2 As Double
        Dim dSumhQuts1 As Double
        Dim dSumhQuts2 As Double
        Dim i As Integer

        ' The name carries a timestamp to the second, and the writer opened below uses this
        ' first-built value.
        sfname = APP_Path & "\Detail\" & "기간별재고실사현황_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".html"

        '파일명칭

        shtml = ""

        ' Code page 949 is the Korean Windows code page. The file is written in it so the Korean
        ' labels are stored as that encoding.
        fien = System.Text.Encoding.GetEncoding(949) '"euc-kr")

        ' Append is False, so a file with the same name is overwritten. There is no Try here, so a
        ' missing Detail folder or an I/O error goes up to the caller.
        SrText = New StreamWriter(sfname, False, fien)
        nnn = 1

        dQut1 = 0
        dQuts1 = 0
        dQut2 = 0
        dQuts2 = 0
        dhQuts1 = 0
        dhQuts2 = 0

        dSumQut1 = 0
        dSumQuts1 = 0
        dSumQut2 = 0
        dSumQuts2 = 0
        dSumhQuts1 = 0
        dSumhQuts2 = 0

        ' This rebuilds the name for the completion message shown at the end.
        sfname = APP_Path & "\Detail\" & "기간별재고실사현황_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".html"

        '파일명칭

        shtml = ""

        '시작
        shtml += "<html>"

        '타이틀
        shtml += "<head><title>재고 실사 현황</title></head>"
        shtml += "<body bgcolor=#ffffff>"
        shtml += "<br><br><b>"
        shtml += "<table width=650>"
        shtml += "<td width='650'>"
        shtml += "<p align='center'>"
        shtml += "<b>"
        shtml += "재고 실사 현황"
        shtml += "</b>"
        shtml += "</p>"
        shtml += "</td>"
        shtml += "</tr>"
        shtml += "</table>"
        shtml += "</b><br><br>"

        ' The header uses the date picker text and the combo text, which is the "code name" item,
        ' not just the name.
        shtml += "<font size='2' face='돋움체'><b>" & "※ 실사일자 : " & DTPstore.Text & "</b><br><br></font>"
        shtml += "<font size='2' face='돋움체'><b>" & "※ 사업장명 : " & g_sOname & "</b><br><br></font>"
        shtml += "<font size='2' face='돋움체'><b>" & "※ 창 고 명 : " & CmbStore.Text & "</b><br><br></font>"
        shtml += "<font size='2' face='돋움체'><b>" & "※ 담 당 자 : " & g_sUsernm & "</b><br><br></font>"


        shtml += " <style type='text/css'>.table { COLOR: #000000; FONT-FAMILY: '돋움체'; FONT-SIZE: 9pt }</style>"
        ' The quantity headers span three columns each: boxes, units, and total.
        shtml += " <TABLE class='table' cellSpacing=1 cellPadding=4 align=left bgColor=#333333 border=0 width=650><TBODY>"
        shtml += "<TR>"
        shtml += "<td width='43' rowspan='2' bgColor=#f0f0ff align='center'>순번</td>"
        shtml += "<td width='241' rowspan='2' bgColor=#f0f0ff align='center'>상품명</td>"
        shtml += "<td width='183' colspan='3' bgColor=#f0f0ff align='center'>현재고</td>"
        shtml += "<td width='183' colspan='3' bgColor=#f0f0ff align='center'>실사재고</td>"
        shtml += "</TR>"

        shtml += "<tr>"
        shtml += "<td width='61' bgColor=#f0f0ff align='center'>박스</td>"
        shtml += "<td width='61' bgColor=#f0f0ff align='center'>낱개</td>"
        shtml += "<td width='61' bgColor=#f0f0ff align='center'>총수량</td>"
        shtml += "<td width='61' bgColor=#f0f0ff align='center'>박스</td>"
        shtml += "<td width='61' bgColor=#f0f0ff align='center'>낱개</td>"
        shtml += "<td width='61' bgColor=#f0f0ff align='center'>총수량</td>"
        shtml += "</tr>"

        ' Each row looks up packqnt again by the hidden product code column (COL_상품코드).
        For i = 0 To m_RowCount - 1

            ' Val of a missing value gives 0, which sends the row to the Else branch.
            dPack = Val(GetSqlScalar("product_m", "packqnt", "code = '" & DGStore.Item(i, COL_상품코드).ToString & "' ")) '(근)입수(정수) 된 수량을 구한다.
            ' With a box size, the quantity is split into whole boxes and the remainder. For
            ' example, stock 27 and pack 12 give 2 boxes, 3 units, total 27.
            If dPack > 0 Then
                ' dQut1, dQuts1 and dQut2 are the stock boxes, units and total. dQuts2, dhQuts1
                ' and dhQuts2 are the same three for the counted quantity.
                dQut1 = Val(CType(Int(Val(DGStore.Item(i, COL_현재고)) / dPack), Object)) '몫(나머지버림)
                dQuts1 = Val(CType(Val(DGStore.Item(i, COL_현재고)) Mod dPack, Object)) '나머지
                dQut2 = Val(DGStore.Item(i, COL_현재고))
                dQuts2 = Val(CType(Int(Val(DGStore.Item(i, COL_실사수량)) / dPack), Object)) '몫(나머지버림)
                dhQuts1 = Val(CType(Val(DGStore.Item(i, COL_실사수량)) Mod dPack, Object)) '나머지
                dhQuts2 = Val(DGStore.Item(i, COL_실사수량))

            Else
                ' Without a box size, the boxes are 0 and the whole quantity is shown as loose
                ' units and as the total.
                dQut1 = 0
                dQuts1 = Val(DGStore.Item(i, COL_현재고))
                dQut2 = Val(DGStore.Item(i, COL_현재고))
                dQuts2 = 0
                dhQuts1 = Val(DGStore.Item(i, COL_실사수량))
                dhQuts2 = Val(DGStore.Item(i, COL_실사수량))
            End If

            shtml += "<tr>"

            shtml += "<td width='43' bgColor=#ffffff align='center'>" & nnn.ToString & "</td>"
            shtml += "<td width='241' bgColor=#ffffff align='left'> " & DGStore.Item(i, COL_상품명).ToString & "</td>"
            shtml += "<td width='61' bgColor=#ffffff align='center'>" & dQut1 & "</td>"
            shtml += "<td width='61' bgColor=#ffffff align='center'>" & dQuts1 & "</td>"
            shtml += "<td width='61' bgColor=#ffffff align='center'>" & dQut2 & "</td>"
            shtml += "<td width='61' bgColor=#ffffff align='center'>" & dQuts2 & "</td>"
            shtml += "<td width='61' bgColor=#ffffff align='center'>" & dhQuts1 & "</td>"
            shtml += "<td width='61' bgColor=#ffffff align='center'>" & dhQuts2 & "</td>"
            shtml += "</tr>"
            nnn = nnn + 1

            ' Each of the six columns is summed separately for the totals row.
            dSumQut1 = dSumQut1 + dQut1
            dSumQuts1 = dSumQuts1 + dQuts1
            dSumQut2 = dSumQut2 + dQut2
            dSumQuts2 = dSumQuts2 + dQuts2
            dSumhQuts1 = dSumhQuts1 + dhQuts1
            dSumhQuts2 = dSumhQuts2 + dhQuts2

        Next i

        '합계
        shtml += "<tr>"
        ' The totals row's name cell stays empty, and the sums line up under the six quantity
        ' columns.
        shtml += "<td width='43' bgColor=#fffff0 align='center'>합계</td>"
        shtml += "<td width='241' bgColor=#fffff0 align='center'></td>"
        shtml += "<td width='61' bgColor=#fffff0 align='center'>" & dSumQut1 & "</td>"
        shtml += "<td width='61' bgColor=#fffff0 align='center'>" & dSumQuts1 & "</td>"
        shtml += "<td width='61' bgColor=#fffff0 align='center'>" & dSumQut2 & "</td>"
        shtml += "<td width='61' bgColor=#fffff0 align='center'>" & dSumQuts2 & "</td>"
        shtml += "<td width='61' bgColor=#fffff0 align='center'>" & dSumhQuts1 & "</td>"
        shtml += "<td width='61' bgColor=#fffff0 align='center'>" & dSumhQuts2 & "</td>"
        shtml += "</tr>"

        shtml += "</TBODY>"
        shtml += "</TABLE>"
        shtml += "</FONT><BR><BR><BR>"

        shtml += "</body></html>"

        ' The whole page is built in memory and written in one call, then the writer is closed.
        SrText.Write(shtml.ToString)
        SrText.Close()
        MessageBox.Show(sfname + "내보내기가 완료되었습니다.", "내보내기")

    End Sub


    ''' <summary>
    ''' Opens the FrmInitProduct dialog for choosing a product. On OK with a selection, it fills the
    ''' code and name and may auto-save.
    ''' </summary>
    Private Sub BtnChoSel01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChoSel01.Click
        txtStorePro.Text = ""
        txtStorePro.Focus()

        Dim subfrm As New FrmInitProduct

        ' txtStorePro was cleared two lines above, so the dialog always starts with an empty name.
        subfrm.txtPName = txtStorePro.Text
        Dim dialog_rtn As DialogResult = subfrm.ShowDialog()
        ' Only DialogResult.OK is handled. Cancel or any other result leaves the inputs empty.
        Select Case dialog_rtn
            Case DialogResult.OK
                ' OK with an empty selectedPCode is reported as no product found.
                If subfrm.selectedPCode <> "" Then
                    txtStoreProCode.Text = subfrm.selectedPCode
                    txtStorePro.Text = subfrm.selectedPName

                    If ChkStoreAutSave.Checked = True Then Save_Store()

                Else
                    MessageBox.Show("검색된 상품이 없습니다", g_sProjectName)
                End If

        End Select

    End Sub


    ''' <summary>
    ''' Saves the current column widths of the visible grid. The picker grid is saved when its panel
    ''' is open, and DGStore otherwise. The widths are stored as lettered keys through SetColWD.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Dim Cn As Integer
        Dim ColWidths() As String
        ' Cn starts at the Integer default 0 and advances once per column, so entries follow the
        ' GridColumnStyles order.
        If pnlProductStore.Visible = True Then

            ' New String(4) makes 5 slots, and only 4 are filled, so the last one stays Nothing.
            ' TableStyles.Item(0) must exist, which means the grid must have been styled already.
            ColWidths = New String(4) {}
            ColWidths(0) = "A01=" & DGProductStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(1) = "B02=" & DGProductStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(2) = "C03=" & DGProductStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(3) = "D04=" & DGProductStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width

            SetColWD("FrmSilsa_DGProductStore.txt", ColWidths)

        Else

            ' New String(7) makes 8 slots for the 7 DGStore columns, and the last one stays
            ' Nothing.
            ColWidths = New String(7) {}
            ColWidths(0) = "A01=" & DGStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(1) = "B02=" & DGStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(2) = "C03=" & DGStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(3) = "D04=" & DGStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(4) = "E05=" & DGStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(5) = "F06=" & DGStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            Cn = Cn + 1
            ColWidths(6) = "G07=" & DGStore.TableStyles.Item(0).GridColumnStyles.Item(Cn).Width
            SetColWD("FrmSilsa_DGStore.txt", ColWidths)

        End If
    End Sub

    ''' <summary>
    ''' Deletes the saved width file of the visible grid, then rebuilds that grid's table style.
    ''' This makes ColWithIni read the widths again.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        If pnlProductStore.Visible = True Then
            ' The picker grid is reset when its panel is visible, and DGStore otherwise. This is
            ' the same choice MenuItem15 makes.
            FileDelete("FrmSilsa_DGProductStore.txt")
            CreateStyleProduct(DGProductStore)
        Else

            FileDelete("FrmSilsa_DGStore.txt")
            CreateStyleStore(DGStore)
        End If
    End Sub


End Class
