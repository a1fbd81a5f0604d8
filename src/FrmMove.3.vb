' Runs the stock-transfer screen: it looks up a product entered in txtMovePro, records a move of a
' quantity from one warehouse to another in the invn_move table of a SQL Server Compact database,
' and lists the current user's moves in DGMove. A successful lookup fills the product code and
' name, may preset box and piece counts, and calls Save_Move when auto-save is checked. Save_Move
' validates the input, reads the buy price and pack quantity from product_m, inserts a row or adds
' onto an existing one, adjusts stock through UpdateMoveInvnQnt, then calls Refresh_Move.
' Refresh_Move rebuilds the grid through Load_Move and CreateStyleMove, whose table and column
' mapping names must agree. Codes and names placed in SQL string literals are escaped through
' SqlText.
Imports System.Data.SqlServerCe

Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

#Region "Grid Coumn Index"
#End Region

#Region "품목 수량 금액"
#End Region

#Region "       : DB 변수 ###"
#End Region

#Region "       : 상품 찾기 "
    ''' <summary>
    ''' Resolves the typed product text to one product row. Load_Product fills DGProductMove and
    ''' returns a count. The branches below pick the outcome: show a selection panel, report no
    ''' match, reject an empty result, or take row 0 as the chosen product.
    ''' </summary>
    Private Sub btnMoveProSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveProSel.Click

        Dim rtn As Integer

        If Trim(txtMovePro.Text) <> "" Then                     '상품명이 있을 경우
            ' Presetting quantities only happens when the box-entry option is on. The second check
            ' runs after the first. If the text matches bcode and also bcode2 or bcode3, it ends
            ' with 1 box and 0 pieces.
            If SelectBoxUse_Opt = "True" Then
                ' A match on the main barcode presets a single loose piece, for example box "0"
                ' and pieces "1".
                If Val(GetSQLCount("product_m", "hidden = 0 AND bcode = '" & SqlText(txtMovePro.Text) & "' ")) > 0 Then
                    TxtBox.Text = "0"
                    txtMoveNum.Text = "1"
                End If
                ' A match on either secondary barcode presets one whole box and no loose pieces.
                If Val(GetSQLCount("product_m", "hidden = 0 AND (bcode2 = '" & SqlText(txtMovePro.Text) & "' OR bcode3 = '" & SqlText(txtMovePro.Text) & "')")) > 0 Then
                    TxtBox.Text = "1"
                    txtMoveNum.Text = "0"
                End If
            End If
        End If

        '--- 상품 찾기
        rtn = Load_Product(DGProductMove, txtMovePro.Text, 0, "")
        ' With several matches, the user picks from the grid panel shown at the global offset.
        ' Save_Move is not reached on this path.
        If rtn > 1 Then                                                                     '2개 이상 이면 그리드 출력 선택
            pnlProductMove.Location = New Point(g_iOSX, g_iOSY)
            pnlProductMove.Visible = True
        ElseIf rtn = 0 Then                                                                 '등록 안된 상품일 경우
            MessageBox.Show("검색된 상품이 없습니다")
        ElseIf DGProductMove(0, 0).ToString = "" Then                                       '상품이 없을 경우
            MessageBox.Show("상품를 입력해 주십시요")
            txtMovePro.Text = ""
            txtMovePro.Focus()
        Else
            ' Column 0 of the lookup grid holds the product code and column 1 its display name.
            ' Save_Move later reads both text boxes back.
            txtMoveProCode.Text = DGProductMove(0, 0).ToString
            txtMovePro.Text = DGProductMove(0, 1).ToString
            ' Focus moves only when the on-screen number pad option is "False". It goes to the box
            ' field when box entry is enabled, otherwise to the piece field.
            If KeyNumView_Opt = "False" Then
                If SelectBoxUse_Opt = "True" Then
                    TxtBox.Focus()
                Else
                    txtMoveNum.Focus()
                End If
            End If
            ' Auto-save records the move at once with whatever quantities are in the boxes,
            ' including the presets set above.
            If ChkMoveAutSave.Checked Then                      '자동 저장일 경우
                Save_Move()
            End If
        End If
    End Sub
#End Region

#Region "       : DB 저장 "
    ''' <summary>
    ''' Writes one warehouse move for the selected product and updates stock. Any validation failure
    ''' or failed SQL statement exits before UpdateMoveInvnQnt, so stock changes only after the
    ''' invn_move row is written. Exceptions are shown as a message box.
    ''' </summary>
    Private Sub Save_Move()

        Dim sSQL As String
        Dim lSeqNum As Integer
        Dim pQutSum As Double                           '총수량
        Dim pInCode As Integer                          'out-> in Cnage
        Dim pOutCode As Integer                         'out-> in Cnage
        Dim pMoveDate As String
        Dim pProductCode As String                      '상품코드
        Dim pProductStr As String
        Dim pBoxNum As Double                           '박스
        Dim pPiceNum As Double                          '낱개
        Dim pPackQut As Double                          '입수량
        Dim pInStore As String
        Dim pOutStore As String
        Dim pBuyPrice As Double                         '매입가

        Try

            ' Source and target must differ. The combo items are compared directly, so two
            ' different items that name the same warehouse would still pass.
            If CmbOutStore.SelectedItem = CmbInStore.SelectedItem Then
                MessageBox.Show("같은 창고로는 이동 할 수 없습니다.")
                Exit Sub
            End If

            If (txtMovePro.Text = "") Or (txtMoveProCode.Text = "") Then
                MessageBox.Show("상품을 선택하세요.")
                Exit Sub
            End If

            ' At least one of pieces or boxes must be nonzero. Val turns non-numeric text into 0,
            ' so "abc" in both fields is rejected here.
            If (Val(txtMoveNum.Text) = 0) And (Val(TxtBox.Text) = 0) Then
                MessageBox.Show("수량을 정확히 입력하세요.")
                Exit Sub
            End If

            Dim iPos As Integer

            ' Combo items are read as "code name". InStr gives the 1-based position of the first
            ' space. Left takes the code digits plus that space for Val, and Mid keeps the text
            ' from the space on, so the stored name starts with a space. For example, "3 Main"
            ' gives code 3 and name " Main".
            iPos = InStr(CmbOutStore.SelectedItem, " ")                             '코드 분리작업
            pOutCode = CInt(Val(Strings.Left(CmbOutStore.SelectedItem, iPos)))      '출고창고
            pOutStore = Mid(CmbOutStore.SelectedItem, iPos).ToString
            iPos = InStr(CmbInStore.SelectedItem, " ")                              '코드 분리작업
            pInCode = CInt(Val(Strings.Left(CmbInStore.SelectedItem, iPos)))        '입고창고
            pInStore = Mid(CmbInStore.SelectedItem, iPos).ToString
            ' The move date is today's date in the yyyy-MM-dd form. The accumulate lookup and
            ' update below match rows on this exact string.
            pMoveDate = Format(Now, "yyyy-MM-dd")                                   '이동일자 
            pProductCode = txtMoveProCode.Text                                      '상품코드
            ' Price and pack quantity come from product_m for the selected code. A missing value
            ' becomes 0 through Val.
            pBuyPrice = Val(GetSqlScalar("product_m", "buyprice", " code = '" & SqlText(txtMoveProCode.Text) & "' "))    '매입가 상품테이블에서
            pProductStr = txtMovePro.Text                                           '상품명
            pBoxNum = Val(TxtBox.Text)                                              '박스
            pPiceNum = Val(txtMoveNum.Text)                                         '낱개
            pPackQut = Val(GetSqlScalar("product_m", "packqnt", "code = '" & SqlText(pProductCode) & "' ")) ' 입수량
            ' Total units equal boxes times units per box plus loose pieces. For example, 2 boxes
            ' of 12 plus 5 pieces gives 29.
            pQutSum = pBoxNum * pPackQut + pPiceNum                                 '전체 수량
            ' With auto-calc on and a positive pack quantity, the counts are normalized so that
            ' pieces stay below one box. For example, 1 box of 12 plus 30 pieces gives total 42,
            ' then 42 \ 12 = 3 boxes and 42 Mod 12 = 6 pieces. The total itself is unchanged.
            If CBool(SelectBoxAutoCalc_Opt) AndAlso pPackQut > 0 Then
                pBoxNum = CLng(pQutSum) \ CLng(pPackQut)
                pPiceNum = pQutSum Mod pPackQut
            End If

            ' When accumulation is checked, Move_Gubun decides between adding a new row (result 1)
            ' and merging into an existing row. Otherwise the else branch always inserts.
            If ChkAcc.Checked Then                                                  '기존 상품 수량에 더해줄 경우
                ' The inserted row stores both warehouse codes and names, the product, the
                ' normalized box and piece counts, the total, the buy price, the date and the user
                ' code.
                If Move_Gubun(pOutCode, pInCode, pProductCode, pMoveDate) = 1 Then
                    sSQL = ""
                    sSQL = sSQL & "INSERT INTO invn_move "
                    sSQL = sSQL & " ( scode_o, scode_o_name, scode_i, scode_i_name, pcode, pname, boxqnt, piceqnt, qnt, price, dealdate, ucode ) "
                    sSQL = sSQL & " VALUES ( "
                    sSQL = sSQL & " " & pOutCode
                    sSQL = sSQL & ", '" & SqlText(pOutStore) & "' "
                    sSQL = sSQL & ", " & pInCode
                    sSQL = sSQL & ", '" & SqlText(pInStore) & "' "
                    sSQL = sSQL & ", '" & SqlText(pProductCode) & "' "
                    sSQL = sSQL & ", '" & SqlText(pProductStr) & "' "
                    sSQL = sSQL & ", " & pBoxNum
                    sSQL = sSQL & ", " & pPiceNum
                    sSQL = sSQL & ", " & pQutSum
                    sSQL = sSQL & ", " & pBuyPrice
                    sSQL = sSQL & ", '" & pMoveDate & "' "
                    sSQL = sSQL & ", '" & SqlText(g_sUsercode) & "' "
                    sSQL = sSQL & " ) "

                    If SqlExecute(sSQL) = False Then
                        MessageBox.Show("저장실패!!!")
                        Exit Sub
                    End If
                Else                                                                 '기존 자료에 수량 합하기
                    ' Finds the existing row's code for the same source, target, product, date and
                    ' user. It is used as an extra key so the UPDATE touches only that row. If
                    ' none is found, Val yields 0, and Load_Move never lists code 0 rows.
                    lSeqNum = CInt(Val(GetSqlScalar("invn_move", "code", "scode_o = " & pOutCode & " AND scode_i = " & pInCode & " AND pcode = '" & SqlText(pProductCode) & "' AND dealdate = '" & pMoveDate & "' AND ucode = '" & SqlText(g_sUsercode) & "' ")))   '코드
                    sSQL = ""
                    sSQL = sSQL & "UPDATE invn_move SET "
                    sSQL = sSQL & " scode_o = " & pOutCode
                    sSQL = sSQL & ", scode_o_name = '" & SqlText(pOutStore) & "' "
                    sSQL = sSQL & ", scode_i = " & pInCode
                    sSQL = sSQL & ", scode_i_name = '" & SqlText(pInStore) & "' "
                    sSQL = sSQL & ", pcode = '" & SqlText(pProductCode) & "' "
                    sSQL = sSQL & ", pname = '" & SqlText(pProductStr) & "' "
                    ' The + is evaluated before &, so each stored count becomes the new amount
                    ' plus the matching g_pMove value, not a concatenated string. For example, 2
                    ' plus 3 stores 5.
                    sSQL = sSQL & ", boxqnt = " & pBoxNum + g_pMoveBoxQut
                    sSQL = sSQL & ", piceqnt = " & pPiceNum + g_pMovePiceQut
                    sSQL = sSQL & ", qnt = " & pQutSum + g_pMoveQut
                    sSQL = sSQL & ", price = " & pBuyPrice
                    sSQL = sSQL & ", dealdate = '" & pMoveDate & "'"
                    sSQL = sSQL & " WHERE scode_o = " & pOutCode
                    sSQL = sSQL & " AND scode_i = " & pInCode
                    sSQL = sSQL & " AND pcode = '" & SqlText(pProductCode) & "'"
                    sSQL = sSQL & " AND dealdate = '" & pMoveDate & "'"
                    sSQL = sSQL & " AND code = " & lSeqNum
                    sSQL = sSQL & " AND ucode = '" & SqlText(g_sUsercode) & "' "

                    If SqlExecute(sSQL) = False Then
                        MessageBox.Show("저장실패!!!")
                        Exit Sub
                    End If
                End If
            Else

                ' Same insert as the accumulate path, used when every save should create its own
                ' row.
                sSQL = ""
                sSQL = sSQL & "INSERT INTO invn_move "
                sSQL = sSQL & " ( scode_o, scode_o_name, scode_i, scode_i_name, pcode, pname, boxqnt, piceqnt, qnt, price, dealdate, ucode ) "
                sSQL = sSQL & " VALUES ( "
                sSQL = sSQL & " " & pOutCode
                sSQL = sSQL & ", '" & SqlText(pOutStore) & "' "
                sSQL = sSQL & ", " & pInCode
                sSQL = sSQL & ", '" & SqlText(pInStore) & "' "
                sSQL = sSQL & ", '" & SqlText(pProductCode) & "' "
                sSQL = sSQL & ", '" & SqlText(pProductStr) & "' "
                sSQL = sSQL & ", " & pBoxNum
                sSQL = sSQL & ", " & pPiceNum
                sSQL = sSQL & ", " & pQutSum
                sSQL = sSQL & ", " & pBuyPrice
                sSQL = sSQL & ", '" & pMoveDate & "' "
                sSQL = sSQL & ", '" & SqlText(g_sUsercode) & "' "
                sSQL = sSQL & " ) "

                If SqlExecute(sSQL) = False Then
                    MessageBox.Show("저장실패!!!")
                    Exit Sub
                End If
            End If

            ' Stock moves by the total unit count, not by boxes, so both warehouses see the
            ' combined quantity. For example, 29 units from the earlier example.
            UpdateMoveInvnQnt(pOutCode, pInCode, pQutSum, pProductCode)             '재고 테이블 수량 변경
            Refresh_Move()                                                          'grid refresh

            ' Resets the inputs for the next entry. Pieces default to "1" and boxes to blank,
            ' matching a single-piece scan.
            txtMovePro.Text = ""
            txtMoveProCode.Text = ""
            txtMoveNum.Text = "1"
            TxtBox.Text = ""
            txtMovePro.Focus()

            MesaageSave()                                                           '저장 메시지 출력
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
#End Region

#Region "       : 메세지 출력 "
    ''' <summary>
    ''' Shows the save notice panel at a position scaled by the display multiplier and starts Timer1
    ''' with the configured interval. Any exception here is swallowed, so a display problem never
    ''' interrupts a save that already succeeded.
    ''' </summary>
    Private Sub MesaageSave()
        Try
            PnlSave.Location = New Point(CInt(Int(50 * g_dMulty)), CInt(Int(114 * g_dMulty)))
            PnlSave.Visible = True
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "       : GRID "
    Private Sub Refresh_Move()

        Cursor.Current = Cursors.WaitCursor

        ' m_RowCount receives Load_Move's count, which includes the totals row whenever the query
        ' ran.
        m_RowCount = 0
        m_RowCount = Load_Move(DGMove)

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Fills DG1 with the current user's moves plus a trailing totals row and returns the row
    ''' count. It returns 0 when no reader was obtained or an exception occurred. With zero matching
    ''' rows, it returns 1 for the totals row alone.
    ''' </summary>
    Private Function Load_Move(ByRef DG1 As DataGrid) As Integer

        Dim oRS As SqlCeDataReader = Nothing
        Dim oRow As DataRow         '행 Row를 선언한다.
        ' The table name must equal the MappingName in CreateStyleMove, or the column widths and
        ' headers there are not applied.
        Dim oTable As DataTable = New DataTable("Invn_move")        ' table명 제목
        Dim k As Integer = 0       'msg 카운트
        Dim rtnCount As Integer = 0
        Dim BoxSum As Double = 0                                   ' 박스수 합
        Dim PiceSum As Double = 0                                   ' 낱개수 합
        Dim QutSum As Double = 0                                  ' 수량 합

        Try
            Dim SQL As String = ""
            SQL = SQL & "SELECT pname, boxqnt, piceqnt, qnt, scode_o_name, scode_i_name "
            SQL = SQL & ", dealdate, pcode, scode_o, scode_i, code "
            SQL = SQL & ", price "
            SQL = SQL & " FROM invn_move "
            ' Only rows with a positive code belonging to the logged-in user are listed. The sort
            ' is newest first when iCmbArrInput_Opt is 1.
            SQL = SQL & " WHERE code > 0 "
            SQL = SQL & " AND ucode = '" & SqlText(g_sUsercode) & "' "

            If iCmbArrInput_Opt = 1 Then
                SQL = SQL & " ORDER BY code DESC "
            Else
                SQL = SQL & " ORDER BY code "
            End If
            GetSqlReader(SQL, oRS)

            ' The columns are added in the same order as the style columns, and the mapping names
            ' in CreateStyleMove must match these headers exactly.
            If Not (oRS Is Nothing) Then

                oTable.Columns.Add(New DataColumn("S", GetType(String)))                'column 항목 추가
                oTable.Columns.Add(New DataColumn("상품명", GetType(String)))
                oTable.Columns.Add(New DataColumn("박스", GetType(String)))
                oTable.Columns.Add(New DataColumn("낱개", GetType(String)))
                oTable.Columns.Add(New DataColumn("수량", GetType(String)))
                oTable.Columns.Add(New DataColumn("출고창고", GetType(String)))
                oTable.Columns.Add(New DataColumn("입고창고", GetType(String)))
                oTable.Columns.Add(New DataColumn("일자", GetType(String)))
                oTable.Columns.Add(New DataColumn("상품코드", GetType(String)))
                oTable.Columns.Add(New DataColumn("출고창고코드", GetType(String)))
                oTable.Columns.Add(New DataColumn("입고창고코드", GetType(String)))
                oTable.Columns.Add(New DataColumn("코드", GetType(String)))
                oTable.Columns.Add(New DataColumn("단가", GetType(String)))
                oTable.Columns.Add(New DataColumn("금액", GetType(String)))

                Do While oRS.Read()                                                     'table에 넣을 data
                    oRow = oTable.NewRow()                                              '행에다 가 새로 추가된 것을 넣는다.

                    ' k counts rows read so far and drives the row cap below.
                    k = k + 1
                    oRow(0) = "√"                                                     'colmn 순서별로 data 입력
                    oRow(1) = oRS(0).ToString
                    oRow(2) = oRS(1).ToString
                    oRow(3) = oRS(2).ToString
                    oRow(4) = oRS(3).ToString
                    oRow(5) = oRS(4).ToString
                    oRow(6) = oRS(5).ToString
                    oRow(7) = oRS(6).ToString
                    oRow(8) = oRS(7).ToString
                    oRow(9) = oRS(8).ToString
                    ' From here the COL_ constants index both the DataTable and the reader. Reader
                    ' fields code and price therefore land in the table's 코드 and 단가 columns only
                    ' while both column orders stay aligned.
                    oRow(COL_입고창고코드) = oRS(9).ToString
                    oRow(COL_코드) = oRS(COL_입고창고코드).ToString
                    oRow(COL_단가) = Format(Val(oRS(COL_코드).ToString), "#,##0.###")
                    ' The amount is quantity times unit price. For example, 10 units at 1500 shows
                    ' "15,000". The pattern adds group separators and keeps up to three decimals.
                    oRow(COL_금액) = Format((Val(oRS(3).ToString) * Val(oRS(COL_코드).ToString)), "#,##0.###")
                    BoxSum += Val(oRS(1).ToString)
                    PiceSum += Val(oRS(2).ToString)
                    QutSum += Val(oRS(3).ToString)

                    oTable.Rows.Add(oRow)                                               'table에 행 추가
                    ' The check runs after the row is added, so at most g_nMaxLine + 1 data rows
                    ' appear. For example, a limit of 100 shows 101 rows. The totals cover only
                    ' the rows shown.
                    If k > g_nMaxLine Then
                        Exit Do
                    End If
                Loop

                ' The totals row shows the sums of boxes, pieces and quantity. It has no check
                ' mark and no codes, price or amount.
                oRow = oTable.NewRow()                                              '행에다 가 새로 추가된 것을 넣는다.
                oRow(0) = ""
                oRow(1) = "합계"
                oRow(2) = BoxSum.ToString
                oRow(3) = PiceSum.ToString
                oRow(4) = QutSum.ToString
                oRow(5) = ""
                oRow(6) = ""
                oRow(7) = ""
                oRow(8) = ""
                oRow(9) = ""
                oRow(COL_입고창고코드) = ""
                oRow(COL_코드) = ""
                oRow(COL_단가) = ""
                oRow(COL_금액) = ""
                oTable.Rows.Add(oRow)                                               'table에 행 추가

                ' DG_Design runs before CreateStyleMove, so the table style set there is the one
                ' left on the grid.
                DG1.DataSource = oTable                                             'datagrid에 data source          
                DG_Design(DG1)
                CreateStyleMove(DG1)

                ' The count includes the totals row, so the caller gets data rows plus one.
                rtnCount = oTable.Rows.Count
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The reader is closed on every path, including after an exception in the loop.
            If Not (oRS Is Nothing) Then
                oRS.Close()
            End If
        End Try
        Return rtnCount

    End Function
    ''' <summary>
    ''' Builds the grid's single table style. Each width is read from the FrmMove_DGMove.txt
    ''' settings through ColWithIni under a two-digit key, with a default, then scaled by g_dMulty
    ''' and truncated.
    ''' </summary>
    Private Sub CreateStyleMove(ByRef DG1 As DataGrid)

        Dim ts As New DataGridTableStyle()
        ' This must equal the DataTable name set in Load_Move for the style to bind.
        ts.MappingName = "Invn_move"

        Dim Col00S As New DataGridTextBoxColumn
        With Col00S
            .HeaderText = "S"
            .MappingName = "S"
            ' The check-mark column has a fixed width and is not read from the settings file.
            .Width = CInt(Int(12 * g_dMulty))
            .NullText = ""
        End With

        Dim Col01상품명 As New DataGridTextBoxColumn
        With Col01상품명
            .HeaderText = "상품명"
            .MappingName = "상품명"
            ' Widths are truncated after scaling. For example, 100 at a multiplier of 1.5 gives
            ' 150, and 35 at 1.3 gives 45.
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "01", 100) * g_dMulty))
            .NullText = ""
        End With
        Dim Col02박스 As New DataGridTextBoxColumn
        With Col02박스
            .HeaderText = "박스"
            .MappingName = "박스"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "02", 35) * g_dMulty))
            .NullText = ""
        End With
        Dim Col03낱개 As New DataGridTextBoxColumn
        With Col03낱개
            .HeaderText = "낱개"
            .MappingName = "낱개"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "03", 35) * g_dMulty))
            .NullText = ""
        End With
        Dim Col04수량 As New DataGridTextBoxColumn
        With Col04수량
            .HeaderText = "수량"
            .MappingName = "수량"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "04", 35) * g_dMulty))
            .NullText = ""
        End With
        Dim Col05출고창고 As New DataGridTextBoxColumn
        With Col05출고창고
            .HeaderText = "출고창고"
            .MappingName = "출고창고"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "05", 100) * g_dMulty))
            .NullText = ""
        End With
        Dim Col06입고창고 As New DataGridTextBoxColumn
        With Col06입고창고
            .HeaderText = "입고창고"
            .MappingName = "입고창고"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "06", 100) * g_dMulty))
            .NullText = ""
        End With
        Dim Col07일자 As New DataGridTextBoxColumn
        With Col07일자
            .HeaderText = "일자"
            .MappingName = "일자"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "07", 80) * g_dMulty))
            .NullText = ""
        End With
        Dim Col08상품코드 As New DataGridTextBoxColumn
        With Col08상품코드
            .HeaderText = "상품코드"
            .MappingName = "상품코드"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "08", 70) * g_dMulty))
            .NullText = ""
        End With
        Dim Col11출고창고코드 As New DataGridTextBoxColumn
        With Col11출고창고코드
            .HeaderText = "출고창고코드"
            .MappingName = "출고창고코드"
            ' The code columns default to width 0, which keeps them out of view unless the
            ' settings file gives a width. The settings keys follow display position, not the
            ' numbers in the variable names.
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "09", 0) * g_dMulty))
            .NullText = ""
        End With
        Dim Col10입고창고코드 As New DataGridTextBoxColumn
        With Col10입고창고코드
            .HeaderText = "입고창고코드"
            .MappingName = "입고창고코드"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "10", 0) * g_dMulty))
            .NullText = ""
        End With

        Dim Col09코드 As New DataGridTextBoxColumn
        With Col09코드
            .HeaderText = "코드"
            .MappingName = "코드"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "11", 0) * g_dMulty))
            .NullText = ""
        End With
        Dim Col12단가 As New DataGridTextBoxColumn
        With Col12단가
            .HeaderText = "단가"
            .MappingName = "단가"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "12", 50) * g_dMulty))
            .NullText = ""
        End With
        Dim Col13금액 As New DataGridTextBoxColumn
        With Col13금액
            .HeaderText = "금액"
            .MappingName = "금액"
            .Width = CInt(Int(ColWithIni("FrmMove_DGMove.txt", "13", 50) * g_dMulty))
            .NullText = ""
        End With
        ' The style columns are added in the DataTable's column order, so they display in that
        ' order.
        ts.GridColumnStyles.Add(Col00S)
        ts.GridColumnStyles.Add(Col01상품명)
        ts.GridColumnStyles.Add(Col02박스)
        ts.GridColumnStyles.Add(Col03낱개)
        ts.GridColumnStyles.Add(Col04수량)
        ts.GridColumnStyles.Add(Col05출고창고)
        ts.GridColumnStyles.Add(Col06입고창고)
        ts.GridColumnStyles.Add(Col07일자)
        ts.GridColumnStyles.Add(Col08상품코드)
        ts.GridColumnStyles.Add(Col11출고창고코드)
        ts.GridColumnStyles.Add(Col10입고창고코드)
        ts.GridColumnStyles.Add(Col09코드)
        ts.GridColumnStyles.Add(Col12단가)
        ts.GridColumnStyles.Add(Col13금액)

        ' Existing styles are cleared first, so each refresh replaces the style rather than adding
        ' a second one with the same mapping name.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts)

    End Sub
#End Region

#Region "       : SQL 문자열 "
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal. For example,
    ''' it's becomes it''s. Null and empty input pass through Replace unchanged.
    ''' </summary>
    Private Shared Function SqlText(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function
#End Region

End Class
