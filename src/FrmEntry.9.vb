' Builds SQL Server Compact queries from this form's controls and option flags to fill product
' grids and to set the line price or discount for the product and customer entered on the form.
' Two loaders list products for quick or multi-item selling: one hands the reader to MakeDbGrid,
' the other fills a capped DataTable itself. InsertCusDC turns a customer or product-class rate
' into a discount amount, a rate or a reduced price. Load_MultyPrice and Load_SpecialPrice add
' candidate prices to DdPrice and tag the source in LabDan. Every query is a concatenated string
' whose text values first pass through SqlText.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    'SQL 문자열 값의 따옴표 처리
    Private Shared Function SqlText(ByVal sValue As String) As String
        ' Nothing becomes an empty string; otherwise each single quote is doubled so the value
        ' stays inside a quoted SQL literal, e.g. O'Neil becomes O''Neil.
        If sValue Is Nothing Then Return ""
        Return sValue.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Lists visible products for quick entry, optionally limited to one customer's matched
    ''' products, a Hangul initial-consonant range and a search text, then binds them to DG1 and
    ''' returns the row count, or 0 after showing a message when the reader is Nothing or an
    ''' exception occurs.
    ''' </summary>
    Private Function Load_ProductSell_Quick(ByRef DG1 As DataGrid, ByRef sproduct As String, ByVal buysalegu As Integer, Optional ByVal sChoSung As String = "") As Integer
        Dim sBoxQnt As String       '박스입수
        Dim dBQnt As Double         '박스개수
        Dim dPQnt As Double         '낱개수
        Dim dSumQnt As Double       '박스입수
        Dim sPcode As String        '상품코드
        Dim sPname As String        '상품명
        Dim sPnorm As String        '규격
        Dim prtDanga As String      '단가
        Dim iRow As Integer
        Dim iCount As Integer

        Dim rtable As DataTable = New DataTable("product_m")

        ''---------------------------------------------
        Dim iStorageSelect As Integer, iFind As Integer, sStorage As String
        Dim SqlCmd As String, Dbrd As SqlCeDataReader = Nothing

        Try
            ' The storage number is the text before the first space of the selected item, e.g. "3
            ' Main" gives "3 " and Val gives 3; with no space InStr returns 0, the left part is
            ' empty and the value is 0.
            iFind = InStr(cbStorage.SelectedItem, " ")
            sStorage = Strings.Left(cbStorage.SelectedItem, iFind)
            iStorageSelect = Val(sStorage)

            ''''''''' 원가 설정 '''''''''''''''''''''''''
            Dim sFiled As String
            ' buysalegu 0 selects the buy price column; any other value selects the sale price,
            ' and the same raw value is written into cp.btype below.
            If buysalegu = 0 Then
                sFiled = "buyprice"
            Else
                sFiled = "saleprice"
            End If

            SqlCmd = ""
            SqlCmd = SqlCmd & " SELECT p.code, p.name, p.norm, p." & sFiled & " "
            SqlCmd = SqlCmd & " FROM product_m as p"

            ' With customer matching on, only products linked to the customer code in txtCcode for
            ' this buy/sale type are listed.
            If SelectCusPro_Opt Then '거래처 설정
                SqlCmd = SqlCmd & ", custprodmatch as cp "
                SqlCmd = SqlCmd & " WHERE cp.pcode = p.code "
                SqlCmd = SqlCmd & " AND cp.ccode = '" & SqlText(txtCcode.Text) & "' "
                SqlCmd = SqlCmd & " AND cp.btype = " & buysalegu
                SqlCmd = SqlCmd & " AND p.hidden = 0 "
            Else
                SqlCmd = SqlCmd & " WHERE p.hidden = 0 "

            End If

            '* 상품이름으로 가나다 순 조회인경우 뒷글자 채우기
            If sChoSung <> "" Then
                ' Each initial consonant maps to a name range from its first syllable up to, but
                ' not including, the next consonant's first syllable, e.g. ㄱ gives names at or
                ' after 가 and before 나; an unlisted value adds no condition.
                Select Case sChoSung
                    Case "ㄱ"
                        SqlCmd = SqlCmd & " AND p.name >= '가' AND p.name < '나' "
                    Case "ㄴ"
                        SqlCmd = SqlCmd & " AND p.name >= '나' AND p.name < '다' "
                    Case "ㄷ"
                        SqlCmd = SqlCmd & " AND p.name >= '다' AND p.name < '라' "
                    Case "ㄹ"
                        SqlCmd = SqlCmd & " AND p.name >= '라' AND p.name < '마' "
                    Case "ㅁ"
                        SqlCmd = SqlCmd & " AND p.name >= '마' AND p.name < '바' "
                    Case "ㅂ"
                        SqlCmd = SqlCmd & " AND p.name >= '바' AND p.name < '사' "
                    Case "ㅅ"
                        SqlCmd = SqlCmd & " AND p.name >= '사' AND p.name < '아' "
                    Case "ㅇ"
                        SqlCmd = SqlCmd & " AND p.name >= '아' AND p.name < '자' "
                    Case "ㅈ"
                        SqlCmd = SqlCmd & " AND p.name >= '자' AND p.name < '차' "
                    Case "ㅊ"
                        SqlCmd = SqlCmd & " AND p.name >= '차' AND p.name < '카' "
                    Case "ㅋ"
                        SqlCmd = SqlCmd & " AND p.name >= '카' AND p.name < '타' "
                    Case "ㅌ"
                        SqlCmd = SqlCmd & " AND p.name >= '타' AND p.name < '파' "
                    Case "ㅍ"
                        SqlCmd = SqlCmd & " AND p.name >= '파' AND p.name < '하' "
                    Case "ㅎ"
                        ' ㅎ is the last consonant, so it has only a lower bound.
                        SqlCmd = SqlCmd & " AND p.name >= '하' "
                End Select
            End If

            '* 상품검색 : 코드/이름/규격
            If sproduct <> "" Then       '검색조건
                Dim SqlWhere As String = ""

                If SelectProd_Opt = "True" Then
                    ' Each enabled search option adds an " OR ..." term; name, spec and code use
                    ' substring LIKE matches while barcodes need an exact match.
                    SqlWhere = SqlWhere & " OR p.name like '%" & SqlText(sproduct) & "%'"
                End If
                If SelectNorm_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.norm like '%" & SqlText(sproduct) & "%'"
                End If
                If SelectBarcode_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.bcode = '" & SqlText(sproduct) & "'"
                    If g_bUseBCode6 Then
                        SqlWhere = SqlWhere & " OR p.bcode2 = '" & SqlText(sproduct) & "'"
                        SqlWhere = SqlWhere & " OR p.bcode3 = '" & SqlText(sproduct) & "'"
                        ' This is a string comparison, so a version text such as "004" enables the
                        ' fourth to sixth barcode columns and "003" does not.
                        If g_DBver > "003" Then
                            SqlWhere = SqlWhere & " OR p.bcode4 = '" & SqlText(sproduct) & "'"
                            SqlWhere = SqlWhere & " OR p.bcode5 = '" & SqlText(sproduct) & "'"
                            SqlWhere = SqlWhere & " OR p.bcode6 = '" & SqlText(sproduct) & "'"
                        End If
                    End If
                End If
                If SelectPcode_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.code like '%" & SqlText(sproduct) & "%'"
                End If
                If SelectPcode2_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.code2 like '%" & SqlText(sproduct) & "%'"
                End If

                If SqlWhere <> "" Then
                    ' Substring(4) strips the leading " OR " of the first term, e.g. " OR p.name
                    ' like '%a%' OR p.code like '%a%'" becomes "p.name like '%a%' OR p.code like
                    ' '%a%'" inside the parentheses.
                    SqlCmd = SqlCmd & " AND (" & SqlWhere.Substring(4) & ")"
                Else
                    ' With every search option off, only the message is shown and the query still
                    ' runs with no search-text condition.
                    MsgBox("상품검색조건이 모두 해제되어 있습니다. [환경설정>상품검색조건]에서 설정바랍니다.")
                End If
            End If

            ' Values 0, 1 and 2 sort by name, code and code2; any other value leaves the result
            ' unordered.
            Select Case iProdLine_Opt
                Case 0
                    SqlCmd = SqlCmd & " ORDER BY p.name "
                Case 1
                    SqlCmd = SqlCmd & " ORDER BY p.code "
                Case 2
                    SqlCmd = SqlCmd & " ORDER BY p.code2 "

            End Select

            ' GetSqlReader sets Dbrd through its second argument; a Nothing reader is treated as a
            ' failed fetch below.
            GetSqlReader(SqlCmd, Dbrd)

            If Not Dbrd Is Nothing Then
                ''''' product_m table  '''''''''''''''''''''''''''''''''''''''''

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                rtable.Columns.Add(New DataColumn("코드", GetType(String)))   '상품코드
                rtable.Columns.Add(New DataColumn("상품명", GetType(String))) '상품명
                rtable.Columns.Add(New DataColumn("규격", GetType(String)))   '규격
                rtable.Columns.Add(New DataColumn("단가", GetType(Double)))   '단가
                ' The four columns are added before the reader is handed over, and the returned
                ' count is read from rtable afterwards.
                MakeDbGrid(DG1, rtable, Dbrd, "")
                CreateStyleProduct_Quick(DG1)

                Load_ProductSell_Quick = rtable.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                Load_ProductSell_Quick = 0
            End If

        Catch Exp As Exception
            MessageBox.Show(Exp.Message)
            Load_ProductSell_Quick = 0
        Finally
            ' The reader is closed on every path, including after an exception.
            If Not Dbrd Is Nothing Then
                Dbrd.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Lists products for multi-item selling into a DataTable of code, name, spec, price, box,
    ''' piece and stock columns, binds it to DG1 and returns the row count; without the quick option
    ''' it joins stock rows for the selected storage and can hide items out of stock.
    ''' </summary>
    Private Function Load_MultyProSell(ByRef DG1 As DataGrid, ByRef sproduct As String, ByVal buysalegu As Integer) As Integer
        Dim sBoxQnt As String       '박스입수
        Dim dBQnt As Double         '박스개수
        Dim dPQnt As Double         '낱개수
        Dim dSumQnt As Double       '박스입수
        Dim sPcode As String        '상품코드
        Dim sPname As String        '상품명
        Dim sPnorm As String        '규격
        Dim prtDanga As String      '단가
        Dim iRow As Integer
        Dim iCount As Integer

        Dim rtable As DataTable = New DataTable("product_m")

        ''---------------------------------------------
        Dim iStorageSelect As Integer, iFind As Integer, sStorage As String
        Dim SqlCmd As String, Dbrd As SqlCeDataReader = Nothing

        Dim DS As DataSet = New DataSet()
        Dim DR As DataRow

        iRow = 0
        Try
            iFind = InStr(cbStorage.SelectedItem, " ")
            sStorage = Strings.Left(cbStorage.SelectedItem, iFind)
            iStorageSelect = Val(sStorage)

            ''''''''' 원가 설정 '''''''''''''''''''''''''
            Dim iBuySale As Integer
            Dim sFiled As String
            ' Unlike the quick loader, btype is normalized here, e.g. buysalegu 2 still filters
            ' cp.btype = 1; the bulk button caption also follows the buy/sale mode.
            If buysalegu = 0 Then
                sFiled = "buyprice"
                iBuySale = 0
                BtnAllSale.Text = "매입처리"
            Else
                sFiled = "saleprice"
                iBuySale = 1
                BtnAllSale.Text = "매출처리"
            End If

            Dim SqlWhere As String = ""
            ' With this option on, stock is not read at all and every row gets a constant 0 as
            ' qnt.
            If SelectProdQuc_Opt = "True" Then
                SqlCmd = ""
                SqlCmd = SqlCmd & " SELECT p.code, p.name, p.norm, p." & sFiled & ", 0 as qnt "
                SqlCmd = SqlCmd & " FROM product_m as p"

                If SelectCusPro_Opt Then '거래처 설정 옵션
                    SqlCmd = SqlCmd & ", custprodmatch as cp "
                    ' "WHERE 1 = 1" lets every later condition be appended with a uniform " AND ".
                    SqlCmd = SqlCmd & " WHERE 1 = 1 "
                    SqlCmd = SqlCmd & " AND cp.pcode = p.code "
                    SqlCmd = SqlCmd & " AND cp.ccode = '" & SqlText(txtCcode.Text) & "' "
                    SqlCmd = SqlCmd & " AND cp.btype = " & iBuySale
                Else
                    SqlCmd = SqlCmd & " WHERE 1 = 1 "
                End If


                SqlCmd = SqlCmd & " AND p.hidden = 0 "

                '2009.03.31 박스시리즈 추가 (분류)
                If Trim(TxtLocation.Text) <> "" Then
                    SqlCmd = SqlCmd & " AND p.loadplace = '" & SqlText(TxtLocation.Text) & "' "
                End If
            Else
                SqlCmd = ""
                ' This shape reads qnt from invn_real filtered by the storage number parsed above.
                SqlCmd = SqlCmd & " SELECT p.code, p.name, p.norm, p." & sFiled & ", i.qnt"
                SqlCmd = SqlCmd & " FROM product_m as p"
                If SelectCusPro_Opt Then '거래처 설정 옵션
                    SqlCmd = SqlCmd & " INNER JOIN custprodmatch as cp ON cp.pcode = p.code"
                End If
                SqlCmd = SqlCmd & " LEFT JOIN invn_real as i ON p.code = i.pcode"
                SqlCmd = SqlCmd & " WHERE i.scode = " & iStorageSelect
                SqlCmd = SqlCmd & " AND p.hidden = 0 "
                If SelectCusPro_Opt Then '거래처 설정 옵션
                    SqlCmd = SqlCmd & " AND cp.ccode = '" & SqlText(txtCcode.Text) & "' "
                    SqlCmd = SqlCmd & " AND cp.btype = " & iBuySale
                End If

                '2009.03.31 박스시리즈 추가 (분류)
                If Trim(TxtLocation.Text) <> "" Then
                    SqlCmd = SqlCmd & " AND p.loadplace = '" & SqlText(TxtLocation.Text) & "' "
                End If

                ' The in-stock option keeps only rows whose stock quantity is above zero.
                If SelectInJego_Opt = "True" Then
                    SqlCmd = SqlCmd & " AND i.qnt > 0 "
                End If
            End If


            If sproduct <> "" Then       '검색조건

                SqlWhere = ""
                If SelectProd_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.name like '%" & SqlText(sproduct) & "%'"
                End If
                If SelectNorm_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.norm like '%" & SqlText(sproduct) & "%'"
                End If
                If SelectBarcode_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.bcode = '" & SqlText(sproduct) & "'"
                    If g_bUseBCode6 Then
                        SqlWhere = SqlWhere & " OR p.bcode2 = '" & SqlText(sproduct) & "'"
                        SqlWhere = SqlWhere & " OR p.bcode3 = '" & SqlText(sproduct) & "'"
                        If g_DBver > "003" Then
                            SqlWhere = SqlWhere & " OR p.bcode4 = '" & SqlText(sproduct) & "'"
                            SqlWhere = SqlWhere & " OR p.bcode5 = '" & SqlText(sproduct) & "'"
                            SqlWhere = SqlWhere & " OR p.bcode6 = '" & SqlText(sproduct) & "'"
                        End If
                    End If
                End If
                If SelectPcode_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.code like '%" & SqlText(sproduct) & "%'"
                End If
                If SelectPcode2_Opt = "True" Then
                    SqlWhere = SqlWhere & " OR p.code2 like '%" & SqlText(sproduct) & "%'"
                End If

                If SqlWhere <> "" Then
                    SqlCmd = SqlCmd & " AND (" & SqlWhere.Substring(4) & ")"
                Else
                    MsgBox("상품검색조건이 모두 해제되어 있습니다. [환경설정>상품검색조건]에서 설정바랍니다.")
                End If
            End If

            Select Case iProdLine_Opt
                Case 0
                    SqlCmd = SqlCmd & " ORDER BY p.name "
                Case 1
                    SqlCmd = SqlCmd & " ORDER BY p.code "
                Case 2
                    SqlCmd = SqlCmd & " ORDER BY p.code2 "

            End Select

            ' The same search-text terms and ORDER BY rules as in the quick loader are applied
            ' before this call.
            GetSqlReader(SqlCmd, Dbrd)

            If Not Dbrd Is Nothing Then
                ''''' product_m table  '''''''''''''''''''''''''''''''''''''''''

                rtable.Columns.Add(New DataColumn("코드", GetType(String)))   '상품코드
                rtable.Columns.Add(New DataColumn("상품명", GetType(String))) '상품명
                rtable.Columns.Add(New DataColumn("규격", GetType(String)))   '규격
                rtable.Columns.Add(New DataColumn("단가", GetType(Double)))   '단가
                rtable.Columns.Add(New DataColumn("박스", GetType(String)))   '박스단위
                rtable.Columns.Add(New DataColumn("낱개", GetType(String)))   '낱개단위
                rtable.Columns.Add(New DataColumn("재고", GetType(Double)))   '재고수량

                ' Every value is read through ToString and stored into the typed columns, so price
                ' and stock are converted back to Double by the DataRow.
                While Dbrd.Read()
                    DR = rtable.NewRow()

                    iRow = iRow + 1
                    DR(0) = Dbrd("code").ToString
                    DR(1) = Dbrd("name").ToString
                    DR(2) = Dbrd("norm").ToString
                    ' The price column is read by the name chosen from buysalegu, either buyprice
                    ' or saleprice.
                    DR(3) = Dbrd(sFiled).ToString
                    ' Box and piece quantities start at "0" for the user to fill in on the grid.
                    DR(4) = "0"
                    DR(5) = "0"
                    DR(6) = Dbrd("qnt").ToString
                    rtable.Rows.Add(DR)
                    ' iRow is incremented before the check, so the loop stops right after the
                    ' 501st row has been added, e.g. a 900-row result shows 501 rows.
                    If iRow > 500 Then
                        Exit While
                    End If

                End While

                ' The table joins a DataSet before binding, and DG1 is bound directly to the
                ' table.
                DS.Tables.Add(rtable)

                DG1.DataSource = rtable
                DG_Design(DG1)

                CreateStyleMultyProduct(DG1)

                Load_MultyProSell = rtable.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                Load_MultyProSell = 0
            End If

        Catch Exp As Exception
            MessageBox.Show(Exp.Message)
            Load_MultyProSell = 0
        Finally
            If Not Dbrd Is Nothing Then
                Dbrd.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Works out a discount for the current line from the customer's rate or, failing that, the
    ''' rate for the product's class, then writes it to TxtDC as an amount or a rate, or lowers
    ''' DdPrice by the percentage.
    ''' </summary>
    Private Sub InsertCusDC(ByVal Ccode As String)
        Dim dSaleDC As Double
        Dim dBoxQnt As Double
        Dim dQnt As Double
        Dim dDCRate As Double
        Dim iTaxmode As Integer

        Dim SqlCmd As String
        Dim sClscode As String
        Dim Dbrd As SqlCeDataReader = Nothing

        ' A code whose numeric value is 0, including empty or non-numeric text, exits before
        ' m_bCusDC is reset.
        If Val(Ccode) = 0 Then
            Exit Sub
        End If

        ' m_bCusDC records whether the customer-level rate was applied; it stays False on the
        ' early exits below.
        m_bCusDC = False

        Try
            ' Both discount options are string flags; with both off nothing is changed.
            If SelectCusDC_Opt = "False" And SelectPclDC_Opt = "False" Then
                Exit Sub
            End If

            ' An event price shown in LabDan is never discounted further.
            If LabDan.Text = "행사" Then
                Exit Sub
            End If

            '거래처에 설정된 할인율을 가져옴
            dSaleDC = 0
            iTaxmode = 0
            SqlCmd = ""
            ' When several rows come back, the last one read sets the rate and the tax mode, and
            ' the tax mode is also kept in m_iTaxmode for later use.
            SqlCmd = SqlCmd & "SELECT sale_dc, taxmode "
            SqlCmd = SqlCmd & " FROM customer "
            SqlCmd = SqlCmd & " WHERE code = '" & SqlText(Ccode) & "' "

            GetSqlReader(SqlCmd, Dbrd)

            If Not Dbrd Is Nothing Then
                While Dbrd.Read()
                    dSaleDC = Val(Dbrd("sale_dc"))
                    iTaxmode = Val(Dbrd("taxmode"))      '2009.07.03 부가세 처리기준
                    m_iTaxmode = Val(Dbrd("taxmode"))    '2009.07.03 부가세 처리기준
                End While
                Dbrd.Close()
            End If

            ' A positive customer rate takes precedence and blocks the class lookup, unless the
            ' customer option is off, in which case the rate is zeroed.
            If dSaleDC > 0 Then
                m_bCusDC = True
                If SelectCusDC_Opt = "False" Then
                    m_bCusDC = False
                    dSaleDC = 0
                End If
            End If

            '거래처에 상품의 분류에 대한 할인율 반영 추가
            If SelectPclDC_Opt = "True" AndAlso Not m_bCusDC AndAlso txtPCode.Text <> "" Then
                ' The product's class code is looked up first so pclsdc can be read for this
                ' customer and class pair; with no matching row the rate keeps its earlier value.
                sClscode = GetSqlScalar("product_m", "classcode", "code = '" & SqlText(txtPCode.Text) & "' ")

                SqlCmd = ""
                SqlCmd = SqlCmd & "SELECT dcrate "
                SqlCmd = SqlCmd & " FROM pclsdc "
                SqlCmd = SqlCmd & " WHERE ccode = '" & SqlText(Ccode) & "' "
                SqlCmd = SqlCmd & " AND clscode = '" & SqlText(sClscode) & "' "

                GetSqlReader(SqlCmd, Dbrd)
                If Not Dbrd Is Nothing Then
                    While Dbrd.Read()
                        dSaleDC = Val(Dbrd("dcrate"))
                    End While

                    Dbrd.Close()
                End If
            End If

            '상품의 박스입수를 가져옴
            If Val(TxtBoxQnt.Text.Replace(",", "")) <> 0 Then
                ' The pack quantity is read only when a box count was entered, so dBoxQnt is 0
                ' otherwise.
                dBoxQnt = Val(GetSqlScalar("product_m", "packqnt", "code = '" & SqlText(txtPCode.Text) & "' "))
            Else
                dBoxQnt = 0
            End If

            '낱개수량계산
            If SelectDCKind_Opt = 0 Then
                ' Quantity mode counts pieces, e.g. 2 boxes of 10 plus 3 pieces gives 23; unit
                ' mode uses 1, and any other mode leaves dQnt at 0.
                dQnt = Val(TxtBoxQnt.Text.ToString.Replace(",", "")) * dBoxQnt + Val(txtQty.Text.ToString.Replace(",", ""))
            ElseIf SelectDCKind_Opt = 1 Then
                dQnt = 1
            End If

            '할인금액계산
            If SelectDCKind_Opt = 0 Then
                ' Tax mode 2 applies the 10 percent tax before the rate, e.g. 23 pieces at 1000
                ' with 5 percent gives round(25300 × 0.05) = 1265, while other modes give
                ' round(23000) × 0.05 = 1150.
                If iTaxmode = 2 Then
                    dDCRate = RoundArith((dQnt * Val(DdPrice.Text.ToString.Replace(",", "")) * 1.1) * (dSaleDC / 100), 0)
                Else
                    dDCRate = (RoundArith((Val(DdPrice.Text.ToString.Replace(",", "")) * dQnt), 0)) * (dSaleDC / 100)
                End If
            ElseIf SelectDCKind_Opt = 1 Then
                ' Unit mode rounds the per-piece discount, e.g. 1000 at 5 percent gives 50.
                dDCRate = RoundArith(dQnt * (Val(DdPrice.Text.ToString.Replace(",", "")) * (dSaleDC / 100)), 0)
            End If

            ' Amount-type discounting outside order_m writes either the rounded amount or the raw
            ' rate to TxtDC; otherwise the price itself is reduced, e.g. 1000 at 5 percent becomes
            ' 950.
            If (OPT_PC_iDCType = 0) And (m_sTblnm <> "order_m") Then
                If SelectDCGubun_Opt = 0 Then
                    Me.TxtDC.Text = Val(Decimal.Round(CDec(dDCRate), 0)).ToString
                Else
                    Me.TxtDC.Text = dSaleDC
                End If
            Else
                Me.DdPrice.Text = Val(Me.DdPrice.Text.Replace(",", "")) - (Val(Me.DdPrice.Text.Replace(",", "")) * (dSaleDC / 100))
            End If
        Catch Exp As Exception
            MessageBox.Show(Exp.Message)
        End Try
    End Sub

    '다중단가
    Private Function Load_MultyPrice() As Boolean
        ' Finds the customer's price tier for the current product, derives a price from a base
        ' price chosen by option and the tier's price type, applies the rounding option, then adds
        ' the result to DdPrice and returns True when a tier row was found.
        Dim Price As Double
        Dim MultyNo As Long
        Dim ResultPrice As Double
        Dim strVal As String
        Dim intVal As Long     '옵션체크 판단
        Dim intVal2 As Long    '옵션체크 판단
        Dim Msg As String      '알림메세지
        Dim pcheck As Boolean 'safety return

        Dim SqlCmd As String = "", dbrd As SqlCeDataReader = Nothing

        Try
            '다중단가 표시 안함
            If SelectMeltypNO_Opt = "True" Then
                ' This exit happens before pcheck is set, so the function returns the Boolean
                ' default, False.
                Exit Function
            End If

            pcheck = False
            ' The rounding mode (0 none, 1 round, 2 up, 3 down) and its digit count come from PC
            ' options, as does the base-price choice.
            intVal = CLng(Val(GetOptionValue_PC("원단위처리", 0)))
            intVal2 = CLng(Val(GetOptionValue_PC("원단위자리수", 0)))
            strVal = GetOptionValue_PC("다중단가계산기준", "0")

            'Body상품 단가가 조회되는 값 저장 (매입 : 0 , 매출 : 1, 원가 : 2)
            SqlCmd = ""
            SqlCmd = SqlCmd & "SELECT baseprice, buyprice, saleprice "
            SqlCmd = SqlCmd & " FROM product_m "
            SqlCmd = SqlCmd & " WHERE code = '" & SqlText(txtPCode.Text) & "'"

            GetSqlReader(SqlCmd, dbrd)

            If Not dbrd Is Nothing Then
                While dbrd.Read()
                    ' Option "0" takes buyprice, "1" saleprice and "2" baseprice as the base; any
                    ' other value leaves Price at 0.
                    If strVal = "0" Then
                        Price = CDbl(Val(dbrd(1).ToString))
                    ElseIf strVal = "1" Then
                        Price = CDbl(Val(dbrd(2).ToString))
                    ElseIf strVal = "2" Then
                        Price = CDbl(Val(dbrd(0).ToString))
                    End If
                End While
                dbrd.Close()
            End If

            '다중단가기준 /거래처마다
            SqlCmd = ""
            SqlCmd = SqlCmd & "SELECT multypriceno "
            SqlCmd = SqlCmd & " FROM customer "
            SqlCmd = SqlCmd & " WHERE code = '" & SqlText(txtCcode.Text) & "'"

            GetSqlReader(SqlCmd, dbrd)

            If Not dbrd Is Nothing Then
                While dbrd.Read()
                    ' The customer's tier number picks the pseq row; with no customer row it stays
                    ' 0.
                    MultyNo = CLng(Val(dbrd(0).ToString))
                End While
                dbrd.Close()
            End If

            '조회된값과 다중단가값구하기
            SqlCmd = ""
            SqlCmd = SqlCmd & "SELECT pcode, part, pseq, price, pricetype "
            SqlCmd = SqlCmd & " FROM multy_price "
            SqlCmd = SqlCmd & " WHERE pcode = '" & SqlText(txtPCode.Text) & "'"
            ' Rows are also limited to the current price part m_iPricenm and the value in
            ' g_nOcode.
            SqlCmd = SqlCmd & " AND part = " & m_iPricenm
            SqlCmd = SqlCmd & " AND pseq = " & CStr(MultyNo)
            SqlCmd = SqlCmd & " AND ocode = " & g_nOcode

            GetSqlReader(SqlCmd, dbrd)

            If Not dbrd Is Nothing Then
                While dbrd.Read()
                    ' Price type 0 is a fixed price, 1 adds to the base and 2 is a percentage of
                    ' it, e.g. base 1000 and value 90 give 900.
                    If CDbl(Val(dbrd(4).ToString)) = 0 Then
                        ResultPrice = CDbl(Val(dbrd(3).ToString))
                    ElseIf CDbl(Val(dbrd(4).ToString)) = 1 Then
                        ResultPrice = Price + CDbl(Val(dbrd(3).ToString))
                    ElseIf CDbl(Val(dbrd(4).ToString)) = 2 Then
                        ResultPrice = RoundArith(Price * (CDbl(Val(dbrd(3).ToString)) / 100), 0)
                        ' This second assignment replaces the first, so the percentage price ends
                        ' up rounded to g_iPriDecNum digits.
                        ResultPrice = RoundArith(Price * (CDbl(Val(dbrd(3).ToString)) / 100), g_iPriDecNum)
                    End If

                    ' Rounding is applied after the type calculation, with intVal2 as the digit
                    ' argument to the shared rounding helpers.
                    Select Case intVal
                        Case 0
                            '없음
                        Case 1
                            ResultPrice = RoundArith(ResultPrice, intVal2)
                        Case 2
                            ResultPrice = RoundRaiseArith(ResultPrice, intVal2)
                        Case 3
                            ResultPrice = RoundDownArith(ResultPrice, intVal2)
                    End Select

                    ' Each row adds a list entry and overwrites m_dDanga and the shown price, so
                    ' with several rows the last one wins.
                    DdPrice.Items.Add(ResultPrice)
                    m_dDanga = ResultPrice
                    LabDan.Text = "다중"
                    DdPrice.Text = Me.DdPrice.Items(Me.DdPrice.Items.Count - 1).ToString
                    pcheck = True
                End While

                dbrd.Close()
            End If

        Catch Exp As Exception
            MessageBox.Show(Exp.Message)
        End Try

        ' An exception jumps here after its message and returns pcheck as it stood.
        Load_MultyPrice = pcheck

    End Function

    '특별단가
    Private Function Load_SpecialPrice() As Boolean
        ' Sets the line price from an event price when that option is enabled and one is found,
        ' otherwise from the first customer-specific price in product_d, tagging LabDan with the
        ' source and returning True when either applied.
        Dim SperiodTot() As String
        Dim EperiodTot() As String
        Dim temp, Msg As String
        Dim gtot, Spercnt As Integer, dResorg As Double
        Dim SqlCmd As String = "", dbrd As SqlCeDataReader = Nothing
        Dim pcheck As Boolean      'safety return
        Dim sEgubun As String

        temp = ""
        SperiodTot = Nothing
        EperiodTot = Nothing
        Spercnt = 0
        ' -1 marks "no event price", since any value of zero or more from Load_EventPrice is used.
        dResorg = -1
        pcheck = False

        Try
            ' Event prices are looked up only when this PC option returns exactly that value.
            If GetOptionValue_PC("행사단가 관리", "0") = "2379" Then
                dResorg = Load_EventPrice()
            End If

            ' A found event price returns immediately, so the customer-specific price is not read.
            If dResorg >= 0 Then
                m_dDanga = dResorg
                Me.DdPrice.Items.Add(dResorg)

                LabDan.Text = "행사"
                DdPrice.Text = dResorg.ToString

                pcheck = True
                Load_SpecialPrice = pcheck
                Exit Function
            End If

            SqlCmd = ""
            ' The customer price is keyed by customer code, product code and the current price
            ' part.
            SqlCmd = SqlCmd & "SELECT price FROM product_d "
            SqlCmd = SqlCmd & " WHERE ccode = '" & SqlText(txtCcode.Text) & "' "
            SqlCmd = SqlCmd & " AND pcode = '" & SqlText(txtPCode.Text) & "' "
            SqlCmd = SqlCmd & " AND part = " & m_iPricenm & ""

            GetSqlReader(SqlCmd, dbrd)

            If Not dbrd Is Nothing Then
                While dbrd.Read()
                    pcheck = True
                    m_dDanga = Val(dbrd.Item(0))
                    Me.DdPrice.Items.Add(dbrd.Item(0))

                    LabDan.Text = "특별"
                    DdPrice.Text = dbrd.Item(0).ToString

                    ' Only the first row is used, even when several match.
                    Exit While
                End While
                dbrd.Close()
            End If
        Catch Exp As Exception
            MessageBox.Show(Exp.Message)
            ' The reader is closed here only on the error path, since the normal path closes it
            ' above.
            If Not dbrd Is Nothing Then
                dbrd.Close()
            End If
        End Try

        ' Returns True only when an event or customer-specific price was set.
        Load_SpecialPrice = pcheck

    End Function

End Class
