' Lets the user pick a product from a grid, narrowed by the initial Hangul consonant of its name
' and optionally by the search text in txtPName. A consonant button, clicked directly or through
' the choice panel shown at load, calls one of two loaders chosen by the global SelectProdQuc_Opt.
' The quick loader reads code, name, norm and one price; the full loader also joins store
' inventory for the current quantity. Each loader builds SQL from global search options, fills a
' DataTable named product_m into DGProduct and applies a matching column style. Moving the current
' cell onto a row that has a code stores that code and name in public fields and closes the form
' with DialogResult.OK.
#Region "Option"

Option Explicit On

#End Region
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Public Class FrmInitProduct
      ''' <summary>
      ''' Search text that every load ANDs into the query, as a substring or barcode match on the
      ''' fields the global search options enable; an empty string skips the text filter.
      ''' </summary>
      Public txtPName As String = ""
      ''' <summary>
      ''' Price selector passed to both loaders: 0 lists buyprice and matches customer links with
      ''' btype 0, and any other value lists saleprice with btype 1.
      ''' </summary>
      Public m_iPricenm As Integer
      ''' <summary>
      ''' Customer code, used only when SelectCusPro_Opt is True to keep products linked to this
      ''' customer in custprodmatch; quotes are doubled before it goes into the SQL literal.
      ''' </summary>
      Public cCode As String = ""
      ''' <summary>
      ''' Results for the caller, filled from grid columns 0 and 1 of the chosen row just before the
      ''' form closes with OK.
      ''' </summary>
      Public selectedPName As String
      ''' <summary>
      ''' Read from the code column, which is kept in the style at width 0 rather than removed so
      ''' that it can still be read here.
      ''' </summary>
      Public selectedPCode As String


      ''' <summary>
      ''' The fourteen letter buttons differ only in the consonant they pass; unlike ChoSungSelect
      ''' they reload the grid in place, without moving or showing pnlProduct or hiding the choice
      ''' panel.
      ''' </summary>
      Private Sub BtnStrPro01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro01.Click
            ' The option is compared with the text "True", so any value that does not compare
            ' equal to it selects the full inventory query.
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㄱ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㄱ")
            End If
      End Sub

      Private Sub BtnStrPro02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro02.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㄴ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㄴ")
            End If
      End Sub

      Private Sub BtnStrPro03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro03.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㄷ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㄷ")
            End If
      End Sub

      Private Sub BtnStrPro04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro04.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㄹ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㄹ")
            End If
      End Sub

      Private Sub BtnStrPro05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro05.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅁ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅁ")
            End If
      End Sub

      Private Sub BtnStrPro06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro06.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅂ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅂ")
            End If
      End Sub

      Private Sub BtnStrPro07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro07.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅅ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅅ")
            End If
      End Sub

      Private Sub BtnStrPro08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro08.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅇ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅇ")
            End If
      End Sub

      Private Sub BtnStrPro09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro09.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅈ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅈ")
            End If
      End Sub

      Private Sub BtnStrPro10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro10.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅊ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅊ")
            End If
      End Sub

      Private Sub BtnStrPro11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro11.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅋ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅋ")
            End If
      End Sub

      Private Sub BtnStrPro12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro12.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅌ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅌ")
            End If
      End Sub

      Private Sub BtnStrPro13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro13.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅍ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅍ")
            End If
      End Sub

      Private Sub BtnStrPro14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro14.Click
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, "ㅎ")
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, "ㅎ")
            End If
      End Sub

      ''' <summary>
      ''' Builds a product query without inventory, lets modDBGrid.MakeDbGrid fill ds from the
      ''' reader, styles the grid with four columns and returns the table's row count; on a null
      ''' reader or any exception it shows a message and returns 0. DG1 and sproduct are ByRef but
      ''' are not reassigned here.
      ''' </summary>
      Private Function Load_ProductSell_Quick(ByRef DG1 As DataGrid, ByRef sproduct As String, ByVal buysalegu As Integer, Optional ByVal sChoSung As String = "") As Integer

            Dim SQL As String = ""
            Dim oRead As SqlCeDataReader = Nothing

            ' The table name must stay "product_m", because CreateStyleProduct_Quick maps its
            ' style to that name.
            Dim ds As New DataTable("product_m")
            Dim ssearch As String
            Dim sKey As String

            Dim sbuysale As String

            Try


                  ' Example: m_iPricenm = 0 selects p.buyprice, while 1 or 2 both select
                  ' p.saleprice.
                  If buysalegu = 0 Then
                        sbuysale = "buyprice"
                  Else
                        sbuysale = "saleprice"
                  End If

                  SQL = ""
                  SQL += " SELECT p.code, p.name, p.norm, p." & sbuysale & " "
                  SQL += " FROM product_m as p"
                  ' The customer filter uses a comma join with the link condition in WHERE, so
                  ' p.hidden = 0 is added here with AND, while the other branch opens the WHERE
                  ' clause with it; every later clause relies on a WHERE already being present and
                  ' starts with AND.
                  If SelectCusPro_Opt = True Then
                        SQL += ", custprodmatch as cp "
                        SQL += " WHERE cp.pcode = p.code "
                        SQL += " AND cp.ccode = '" & Replace(cCode, "'", "''") & "' "
                        ' btype is 0 for buying and 1 for any other buysalegu value, as in the
                        ' full query.
                        SQL += " AND cp.btype = " & IIf(buysalegu = 0, "0", "1")

                        SQL += " AND p.hidden = 0 "
                  Else
                        SQL += " WHERE p.hidden = 0 "
                  End If

                  ' Each consonant maps to a half-open range of names, from the first syllable
                  ' with that initial up to the first syllable of the next letter, compared by the
                  ' database's string ordering; e.g. "ㄷ" keeps names with '다' <= name < '라'. "ㅎ"
                  ' has only a lower bound, and a consonant not listed adds no name filter.
                  If sChoSung <> "" Then
                        Select Case sChoSung
                              Case "ㄱ"
                                    SQL += " AND p.name >= '가' AND p.name < '나' "
                              Case "ㄴ"
                                    SQL += " AND p.name >= '나' AND p.name < '다' "
                              Case "ㄷ"
                                    SQL += " AND p.name >= '다' AND p.name < '라' "
                              Case "ㄹ"
                                    SQL += " AND p.name >= '라' AND p.name < '마' "
                              Case "ㅁ"
                                    SQL += " AND p.name >= '마' AND p.name < '바' "
                              Case "ㅂ"
                                    SQL += " AND p.name >= '바' AND p.name < '사' "
                              Case "ㅅ"
                                    SQL += " AND p.name >= '사' AND p.name < '아' "
                              Case "ㅇ"
                                    SQL += " AND p.name >= '아' AND p.name < '자' "
                              Case "ㅈ"
                                    SQL += " AND p.name >= '자' AND p.name < '차' "
                              Case "ㅊ"
                                    SQL += " AND p.name >= '차' AND p.name < '카' "
                              Case "ㅋ"
                                    SQL += " AND p.name >= '카' AND p.name < '타' "
                              Case "ㅌ"
                                    SQL += " AND p.name >= '타' AND p.name < '파' "
                              Case "ㅍ"
                                    SQL += " AND p.name >= '파' AND p.name < '하' "
                              Case "ㅎ"
                                    SQL += " AND p.name >= '하' "
                        End Select
                  End If

                  ' Each enabled field adds an " OR ..." term: name, norm, code and code2 are
                  ' substring LIKE matches, while barcodes must equal the whole key.
                  If sproduct <> "" Then
                        ssearch = ""
                        ' Single quotes are doubled so the key can sit inside a SQL string
                        ' literal; % and _ in the key still act as LIKE wildcards.
                        sKey = Replace(sproduct, "'", "''")
                        '-------------------------------- p.name
                        If SelectProd_Opt = "True" Then
                              ssearch += " OR p.name like '%" & sKey & "%'"
                        End If
                        '-------------------------------- p.norm
                        If SelectNorm_Opt = "True" Then
                              ssearch += " OR p.norm like '%" & sKey & "%'"
                        End If
                        '-------------------------------- p.bcode
                        If SelectBarcode_Opt = "True" Then
                              ssearch += " OR p.bcode = '" & sKey & "'"
                              If g_bUseBCode6 = True Then ' 철물점)바코드 6개
                                    ssearch += " OR p.bcode2 = '" & sKey & "'"
                                    ssearch += " OR p.bcode3 = '" & sKey & "'"
                                    ' Version codes are compared as strings: "004" or "010" sorts
                                    ' after "003", so the three extra barcode columns are searched
                                    ' then, but not when g_DBver is "003" itself.
                                    If g_DBver > "003" Then
                                          ssearch += " OR p.bcode4 = '" & sKey & "'"
                                          ssearch += " OR p.bcode5 = '" & sKey & "'"
                                          ssearch += " OR p.bcode6 = '" & sKey & "'"
                                    End If
                              End If
                        End If
                        '-------------------------------- p.code
                        If SelectPcode_Opt = "True" Then
                              ssearch += " OR p.code like '%" & sKey & "%'"
                        End If
                        '-------------------------------- p.code2
                        If SelectPcode2_Opt = "True" Then
                              ssearch += " OR p.code2 like '%" & sKey & "%'"
                        End If

                        ' Substring(4) drops the leading " OR " (four characters) of the first
                        ' term, e.g. " OR p.name like '%ab%' OR p.norm like '%ab%'" becomes
                        ' "p.name like '%ab%' OR p.norm like '%ab%'"; the parentheses keep the ORs
                        ' from escaping the ANDed filters.
                        If ssearch <> "" Then
                              SQL += " AND (" & ssearch.Substring(4) & ")"
                        Else
                              ' With every search field disabled the message is shown, but the
                              ' query still runs without a text filter, so the grid lists every
                              ' product in the letter range.
                              MsgBox("상품검색조건이 모두 해제되어 있습니다. [환경설정>상품검색조건]에서 설정바랍니다.")
                        End If
                  End If

                  ' Values other than 0, 1 and 2 add no ORDER BY, leaving row order to the
                  ' database.
                  Select Case iProdLine_Opt
                        Case 0
                              SQL += " ORDER BY p.name "
                        Case 1
                              SQL += " ORDER BY p.code "
                        Case 2
                              SQL += " ORDER BY p.code2 "
                  End Select

                  ' GetSqlReader returns the reader through its ByRef argument; Nothing here is
                  ' treated as a failed query.
                  Call modDBFunc.GetSqlReader(SQL, oRead)
                  If Not oRead Is Nothing Then

                        ' These column names must equal the MappingName values in
                        ' CreateStyleProduct_Quick for its column styles to bind to them.
                        ds.Columns.Add(New DataColumn("코드", GetType(String)))
                        ds.Columns.Add(New DataColumn("상품명", GetType(String)))
                        ds.Columns.Add(New DataColumn("규격", GetType(String)))
                        ds.Columns.Add(New DataColumn("단가", GetType(Double)))

                        '--------------------------------------------------------------------------------------++++++++++++++++++++++++++++++++++++++++++
                        modDBGrid.MakeDbGrid(DG1, ds, oRead, "")
                        ' Styling comes after the grid is filled, and it replaces any earlier
                        ' style, including the five-column one a previous full load left.
                        Call CreateStyleProduct_Quick(DG1)
                        '--------------------------------------------------------------------------------------++++++++++++++++++++++++++++++++++++++++++

                        Return ds.Rows.Count

                  Else
                        ' Reached when GetSqlReader yields no reader; DG1 is not touched, so the
                        ' grid keeps what it showed before.
                        MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                        Return 0
                  End If

            Catch ex As Exception
                  MessageBox.Show(ex.Message)
                  Return 0
            Finally
                  ' Closes the reader on every path, including after an exception while building
                  ' the query or reading from it.
                  If Not oRead Is Nothing Then
                        oRead.Close()
                  End If
            End Try

      End Function

      ''' <summary>
      ''' Full loader: joins store inventory for the current quantity, copies the reader into ds by
      ''' hand, binds ds to DG1, applies modDBGrid.DG_Design and the five-column style, and returns
      ''' the row count; on a null reader or an exception it shows a message and returns 0.
      ''' </summary>
      Private Function Load_ProductSell(ByRef DG1 As DataGrid, ByRef sproduct As String, ByVal buysalegu As Integer, Optional ByVal sChoSung As String = "") As Integer

            Dim SQL As String = ""
            Dim oRead As SqlCeDataReader = Nothing

            Dim ds As New DataTable("product_m")
            Dim dr As DataRow
            Dim ssearch As String
            Dim sKey As String

            Dim sbuysale As String
            Dim i As Integer

            Try


                  If buysalegu = 0 Then
                        sbuysale = "buyprice"
                  Else
                        sbuysale = "saleprice"
                  End If

                  SQL = ""
                  ' Five fields are selected in this order because the copy loop below writes
                  ' field n into table column n.
                  SQL += "SELECT p.code, p.name, p.norm, p." & sbuysale & ", i.qnt "
                  SQL += " FROM product_m as p"
                  If SelectCusPro_Opt = True Then
                        ' Only products linked in custprodmatch survive this inner join; the ccode
                        ' and btype conditions are added further down, after the WHERE opened by
                        ' the store filter.
                        SQL += " INNER JOIN custprodmatch as cp ON cp.pcode = p.code"
                  End If
                  ' Because the WHERE tests i.scode, a product with no invn_real row for the
                  ' chosen store has a null scode there and is dropped, so only products with an
                  ' inventory row for that store are listed.
                  SQL += " LEFT JOIN invn_real as i ON p.code = i.pcode"

                  ' A nonzero SelectMyStore_Opt uses the configured store code, and zero fixes the
                  ' store at code 1; the code is concatenated unquoted, so it has to be numeric.
                  If SelectMyStore_Opt <> 0 Then
                        SQL += " WHERE i.scode = " & SelectMyStoreCode_Opt
                        If SelectInJego_Opt = "True" Then
                              SQL += " AND i.qnt > 0 "
                        End If
                  Else
                        SQL += " WHERE i.scode = 1 "
                  End If

                  SQL += " AND p.hidden = 0 "
                  If SelectCusPro_Opt = True Then
                        SQL += " AND cp.ccode = '" & Replace(cCode, "'", "''") & "'"
                        ' Same price rule as the quick loader: 0 matches buy links, and any other
                        ' value matches sale links.
                        If buysalegu = 0 Then
                              SQL += " AND cp.btype = 0 "
                        Else
                              SQL += " AND cp.btype = 1 "
                        End If
                  End If

                  ' Keeps only rows with a positive quantity, for either store choice; a null
                  ' quantity fails the test.
                  If SelectInJego_Opt = "True" Then
                        SQL += " AND i.qnt > 0 "
                  End If

                  If sChoSung <> "" Then

                        Select Case sChoSung
                              Case "ㄱ"
                                    SQL += " AND p.name >= '가' AND p.name < '나' "
                              Case "ㄴ"
                                    SQL += " AND p.name >= '나' AND p.name < '다' "
                              Case "ㄷ"
                                    SQL += " AND p.name >= '다' AND p.name < '라' "
                              Case "ㄹ"
                                    SQL += " AND p.name >= '라' AND p.name < '마' "
                              Case "ㅁ"
                                    SQL += " AND p.name >= '마' AND p.name < '바' "
                              Case "ㅂ"
                                    SQL += " AND p.name >= '바' AND p.name < '사' "
                              Case "ㅅ"
                                    SQL += " AND p.name >= '사' AND p.name < '아' "
                              Case "ㅇ"
                                    SQL += " AND p.name >= '아' AND p.name < '자' "
                              Case "ㅈ"
                                    SQL += " AND p.name >= '자' AND p.name < '차' "
                              Case "ㅊ"
                                    SQL += " AND p.name >= '차' AND p.name < '카' "
                              Case "ㅋ"
                                    SQL += " AND p.name >= '카' AND p.name < '타' "
                              Case "ㅌ"
                                    SQL += " AND p.name >= '타' AND p.name < '파' "
                              Case "ㅍ"
                                    SQL += " AND p.name >= '파' AND p.name < '하' "
                              Case "ㅎ"
                                    SQL += " AND p.name >= '하' "
                        End Select
                  End If


                  ' The text search is built the same way as in the quick loader and is ANDed
                  ' after the consonant range.
                  If sproduct <> "" Then

                        ssearch = ""
                        sKey = Replace(sproduct, "'", "''")
                        '-------------------------------- p.name
                        If SelectProd_Opt = "True" Then
                              ssearch += " OR p.name like '%" & sKey & "%'"
                        End If
                        '-------------------------------- p.norm
                        If SelectNorm_Opt = "True" Then
                              ssearch += " OR p.norm like '%" & sKey & "%'"
                        End If
                        '-------------------------------- p.bcode
                        If SelectBarcode_Opt = "True" Then
                              ssearch += " OR p.bcode = '" & sKey & "'"
                              If g_bUseBCode6 = True Then ' 철물점)바코드 6개
                                    ssearch += " OR p.bcode2 = '" & sKey & "'"
                                    ssearch += " OR p.bcode3 = '" & sKey & "'"
                                    If g_DBver > "003" Then
                                          ssearch += " OR p.bcode4 = '" & sKey & "'"
                                          ssearch += " OR p.bcode5 = '" & sKey & "'"
                                          ssearch += " OR p.bcode6 = '" & sKey & "'"
                                    End If
                              End If
                        End If

                        '-------------------------------- p.code
                        If SelectPcode_Opt = "True" Then
                              ssearch += " OR p.code like '%" & sKey & "%'"
                        End If
                        '-------------------------------- p.code2
                        If SelectPcode2_Opt = "True" Then
                              ssearch += " OR p.code2 like '%" & sKey & "%'"
                        End If

                        If ssearch <> "" Then
                              SQL += " AND (" & ssearch.Substring(4) & ")"
                        Else
                              MsgBox("상품검색조건이 모두 해제되어 있습니다. [환경설정>상품검색조건]에서 설정바랍니다.")
                        End If

                  End If

                  Select Case iProdLine_Opt
                        Case 0
                              SQL += " ORDER BY p.name "
                        Case 1
                              SQL += " ORDER BY p.code "
                        Case 2
                              SQL += " ORDER BY p.code2 "
                  End Select

                  Call modDBFunc.GetSqlReader(SQL, oRead)
                  If Not oRead Is Nothing Then

                        ' There are six columns for a five-field SELECT; the fields fill the first
                        ' five by position, so 세트여부 stays null in every row.
                        ds.Columns.Add(New DataColumn("코드", GetType(String)))
                        ds.Columns.Add(New DataColumn("상품명", GetType(String)))
                        ds.Columns.Add(New DataColumn("규격", GetType(String)))
                        ds.Columns.Add(New DataColumn("단가", GetType(Double)))
                        ds.Columns.Add(New DataColumn("현재고", GetType(Double)))
                        ds.Columns.Add(New DataColumn("세트여부", GetType(Double)))

                        ' Each field is copied as text and the DataTable converts it to the column
                        ' type, so 단가 and 현재고 become Double, and a non-numeric value raises an
                        ' exception that ends the load with 0. Null fields are skipped and stay
                        ' DBNull, which the style shows as empty text.
                        While oRead.Read
                              dr = ds.NewRow
                              i += 1
                              For n As Integer = 0 To oRead.FieldCount - 1
                                    If Not oRead.IsDBNull(n) Then dr(n) = oRead.Item(n).ToString
                              Next
                              ds.Rows.Add(dr)
                        End While
                        ' The reader is closed as soon as the rows are copied; the Finally block
                        ' closes it again on every path.
                        oRead.Close()

                        ' Binding the table named "product_m" lets the style added afterwards
                        ' apply to it.
                        DG1.DataSource = ds
                        Call modDBGrid.DG_Design(DG1)
                        ' CreateStyleProduct runs last, and its Clear removes whatever table
                        ' styles were present before.
                        Call CreateStyleProduct(DG1)
                        Return ds.Rows.Count

                  Else
                        MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                        Return 0
                  End If

            Catch ex As Exception
                  ' If the exception comes before DataSource is set, the grid keeps its previous
                  ' contents.
                  MessageBox.Show(ex.Message)
                  Return 0
            Finally
                  If Not oRead Is Nothing Then
                        oRead.Close()
                  End If
            End Try

      End Function

      ''' <summary>
      ''' Builds the style for the quick table, with three visible columns after the hidden code:
      ''' widths come from ColWithIni entries 01 to 03 of "Insert_ProducSelect.txt", with defaults
      ''' 120, 40 and 45, each scaled by g_dMulty.
      ''' </summary>
      Private Sub CreateStyleProduct_Quick(ByRef DG1 As DataGrid)
            '--------------------------------------------------------------------------------------++++++++++++++++++++++++++++++++++++++++++

            Dim dgTableStyle As New DataGridTableStyle()
            dgTableStyle.MappingName = "product_m"

            Dim dgTextBoxColumn1 As New DataGridTextBoxColumn
            Dim dgTextBoxColumn2 As New DataGridTextBoxColumn
            Dim dgTextBoxColumn3 As New DataGridTextBoxColumn
            Dim dgTextBoxColumn4 As New DataGridTextBoxColumn

            dgTextBoxColumn1.HeaderText = "코드"
            dgTextBoxColumn1.MappingName = "코드"
            ' Width 0 hides the code, yet the column stays in the table, so
            ' DGProduct_CurrentCellChanged can still read it as column 0.
            dgTextBoxColumn1.Width = CInt(Int(0 * g_dMulty))
            dgTextBoxColumn1.NullText = ""

            dgTextBoxColumn2.HeaderText = "상품명"
            dgTextBoxColumn2.MappingName = "상품명"
            ' Int truncates before CInt: a width of 120 at g_dMulty 1.25 gives 150, and 45 at 1.5
            ' gives 67.5, which becomes 67 rather than a rounded 68.
            dgTextBoxColumn2.Width = CInt(Int(ColWithIni("Insert_ProducSelect.txt", "01", 120) * g_dMulty))
            dgTextBoxColumn2.NullText = ""

            dgTextBoxColumn3.HeaderText = "규격"
            dgTextBoxColumn3.MappingName = "규격"
            dgTextBoxColumn3.Width = CInt((Int(ColWithIni("Insert_ProducSelect.txt", "02", 40) * (g_dMulty))))
            dgTextBoxColumn3.NullText = ""

            dgTextBoxColumn4.HeaderText = "단가"
            dgTextBoxColumn4.MappingName = "단가"
            dgTextBoxColumn4.Width = CInt((Int(ColWithIni("Insert_ProducSelect.txt", "03", 45) * (g_dMulty))))
            dgTextBoxColumn4.NullText = ""

            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn1)
            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn2)
            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn3)
            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn4)

            ' Clearing first replaces any style left by the other loader, so only one "product_m"
            ' style is ever present.
            DG1.TableStyles.Clear()
            DG1.TableStyles.Add(dgTableStyle)
            '--------------------------------------------------------------------------------------++++++++++++++++++++++++++++++++++++++++++

      End Sub

      ''' <summary>
      ''' Builds the style for the full table from ColWithIni entries 01 to 04 of
      ''' "FrmEntry_pnlProduct.txt", with defaults 70, 40, 45 and 50; 세트여부 gets no column style, so
      ''' it is not displayed.
      ''' </summary>
      Private Sub CreateStyleProduct(ByRef DG1 As DataGrid)
            '--------------------------------------------------------------------------------------++++++++++++++++++++++++++++++++++++++++++

            Dim dgTableStyle As New DataGridTableStyle()
            dgTableStyle.MappingName = "product_m"

            Dim dgTextBoxColumn1 As New DataGridTextBoxColumn
            Dim dgTextBoxColumn2 As New DataGridTextBoxColumn
            Dim dgTextBoxColumn3 As New DataGridTextBoxColumn
            Dim dgTextBoxColumn4 As New DataGridTextBoxColumn
            Dim dgTextBoxColumn5 As New DataGridTextBoxColumn

            dgTextBoxColumn1.HeaderText = "코드"
            dgTextBoxColumn1.MappingName = "코드"
            dgTextBoxColumn1.Width = CInt(Int(0 * g_dMulty))
            dgTextBoxColumn1.NullText = ""

            dgTextBoxColumn2.HeaderText = "상품명"
            dgTextBoxColumn2.MappingName = "상품명"
            dgTextBoxColumn2.Width = CInt(Int(ColWithIni("FrmEntry_pnlProduct.txt", "01", 70) * g_dMulty))
            dgTextBoxColumn2.NullText = ""

            dgTextBoxColumn3.HeaderText = "규격"
            dgTextBoxColumn3.MappingName = "규격"
            dgTextBoxColumn3.Width = CInt((Int(ColWithIni("FrmEntry_pnlProduct.txt", "02", 40) * (g_dMulty))))
            dgTextBoxColumn3.NullText = ""

            dgTextBoxColumn4.HeaderText = "단가"
            dgTextBoxColumn4.MappingName = "단가"
            dgTextBoxColumn4.Width = CInt((Int(ColWithIni("FrmEntry_pnlProduct.txt", "03", 45) * (g_dMulty))))
            dgTextBoxColumn4.NullText = ""

            dgTextBoxColumn5.HeaderText = "현재고"
            dgTextBoxColumn5.MappingName = "현재고"
            ' The quantity column exists only in the full table, which is why the quick style
            ' leaves it out.
            dgTextBoxColumn5.Width = CInt((Int(ColWithIni("FrmEntry_pnlProduct.txt", "04", 50) * (g_dMulty))))
            dgTextBoxColumn5.NullText = ""

            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn1)
            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn2)
            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn3)
            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn4)
            dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn5)

            DG1.TableStyles.Clear()
            DG1.TableStyles.Add(dgTableStyle)
            '--------------------------------------------------------------------------------------++++++++++++++++++++++++++++++++++++++++++
      End Sub

      ''' <summary>
      ''' Hides the consonant panel without loading anything.
      ''' </summary>
      Private Sub BtnChosungClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosungClose.Click
            PnlChoSel.Visible = False
      End Sub

      ''' <summary>
      ''' Shared path for the choice-panel buttons: it loads with the letter, places pnlProduct at
      ''' the global origin g_iOSX, g_iOSY and shows it, then hides the choice panel. Both loaders
      ''' catch their own exceptions, so the cursor is always reset.
      ''' </summary>
      Private Sub ChoSungSelect(ByVal sText As String)
            Cursor.Current = Cursors.WaitCursor
            If SelectProdQuc_Opt = "True" Then
                  Load_ProductSell_Quick(DGProduct, txtPName, m_iPricenm, sText)
            Else
                  Load_ProductSell(DGProduct, txtPName, m_iPricenm, sText)
            End If
            pnlProduct.Location = New Point(g_iOSX, g_iOSY)
            pnlProduct.Visible = True
            Cursor.Current = Cursors.Default
            PnlChoSel.Visible = False
      End Sub

      ''' <summary>
      ''' Fourteen choice buttons, one for each consonant in the loaders' range table, each passing
      ''' its letter to ChoSungSelect.
      ''' </summary>
      Private Sub BtnChosung01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung01.Click
            ChoSungSelect("ㄱ")
      End Sub

      Private Sub BtnChosung02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung02.Click
            ChoSungSelect("ㄴ")
      End Sub

      Private Sub BtnChosung03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung03.Click
            ChoSungSelect("ㄷ")
      End Sub

      Private Sub BtnChosung04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung04.Click
            ChoSungSelect("ㄹ")
      End Sub

      Private Sub BtnChosung05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung05.Click
            ChoSungSelect("ㅁ")
      End Sub

      Private Sub BtnChosung06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung06.Click
            ChoSungSelect("ㅂ")
      End Sub

      Private Sub BtnChosung07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung07.Click
            ChoSungSelect("ㅅ")
      End Sub

      Private Sub BtnChosung08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung08.Click
            ChoSungSelect("ㅇ")
      End Sub

      Private Sub BtnChosung09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung09.Click
            ChoSungSelect("ㅈ")
      End Sub

      Private Sub BtnChosung10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung10.Click
            ChoSungSelect("ㅊ")
      End Sub

      Private Sub BtnChosung11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung11.Click
            ChoSungSelect("ㅋ")
      End Sub

      Private Sub BtnChosung12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung12.Click
            ChoSungSelect("ㅌ")
      End Sub

      Private Sub BtnChosung13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung13.Click
            ChoSungSelect("ㅍ")
      End Sub

      Private Sub BtnChosung14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChosung14.Click
            ChoSungSelect("ㅎ")
      End Sub

      ''' <summary>
      ''' FormInit runs first; then the consonant panel is shown at (23, 45) scaled by g_dMulty,
      ''' e.g. (34, 67) at 1.5 after truncation.
      ''' </summary>
      Private Sub FrmInitProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            FormInit(Me)

            PnlChoSel.Location = New Point(CInt(Int(23 * g_dMulty)), CInt(Int(45 * g_dMulty)))
            PnlChoSel.Visible = True

      End Sub

      Private Sub btnPclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPclose.Click
            Me.Close()
      End Sub

      ''' <summary>
      ''' Choosing any cell finishes the dialog: a row with a nonblank code closes the form at once
      ''' with OK, leaving the code and name in selectedPCode and selectedPName.
      ''' </summary>
      Private Sub DGProduct_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGProduct.CurrentCellChanged
            Dim i As Integer = DGProduct.CurrentCell.RowNumber
            ' Guard for a grid that has no current row.
            If i = -1 Then Return
            ' Columns 0 and 1 are the code and name in both table layouts, so this works after
            ' quick and full loads alike.
            selectedPCode = DGProduct.Item(i, 0).ToString
            selectedPName = DGProduct.Item(i, 1).ToString
            ' An empty code, e.g. a DBNull cell whose ToString is "", leaves the form open.
            If selectedPCode <> "" Then
                  Me.DialogResult = DialogResult.OK
                  Me.Close()
            End If
      End Sub

End Class
