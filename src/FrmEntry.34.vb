' Bulk-saves the product rows picked in DGMultyPro as transaction lines, expanding set products
' into their components, and manages the payment panel and clicks on the trade grid for the
' customer in txtCcode. Each row is not saved directly. BtnAllSale_Click and SellBuy_SetSave copy
' its values into the single-item entry controls, run the same special, multi and
' customer-discount pricing steps, then call SellBuy_MultySave, so those controls are overwritten
' for every saved line. Saving or deleting a payment reloads the grid through Refresh_Payment,
' Load_Payment and CreateStylePayment, where the table and column names must equal the style's
' mapping names. DGTrade_MouseDown must record the pointer height before DGTrade_Click reads it.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region "거래내역"
    ''' <summary>
    ''' Walks rows 0 to m_RowCount-1 of DGMultyPro, where column 0 is the code, 1 the name, 2 the
    ''' norm, 3 the base price, 4 the box quantity and 5 the piece quantity.
    ''' </summary>
    Private Sub BtnAllSale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAllSale.Click
        Dim i As Integer = 0
        Dim sCode As String = ""
        Dim skey As String = ""
        Dim dBoxQnt As Double = 0 '수량
        Dim dPiceQnt As Double = 0 '수량
        Dim dPrice As Double = 0
        Dim dDC As Double = 0
        Dim sName As String = ""
        Dim sNorm As String = ""
        Dim bOK As Boolean = False
        '--------------------------------------------------------------------------------------------------------------------------------
        sCode = txtCcode.Text
        Try
            Cursor.Current = Cursors.WaitCursor
            For i = 0 To m_RowCount - 1
                bOK = False
                ' A row is skipped only when both quantities give 0 through Val, which also turns
                ' blank or non-numeric cells into 0.
                If Val(DGMultyPro(i, 4)) <> 0 Or Val(DGMultyPro(i, 5)) <> 0 Then '수량 및 거래 수량이 0이 아니면
                    '세트 데이터 처리
                    If modMain.g_DBver >= "007" And GetOptionValue_PC("세트상품처리방식", "0") = "0" And m_sTblnm = "sale" Then '세트상품
                        ' g_DBver is compared as a string, so the three-digit, zero-padded
                        ' versions order as numbers ("008" >= "007"). Passing the row index lets
                        ' SellBuy_SetSave read the parent code from column 0.
                        bOK = SellBuy_SetSave(Val(DGMultyPro(i, 4)), Val(DGMultyPro(i, 5)), i)
                    End If
                    '세트상품 제외 
                    If bOK = False Then
                        skey = DGMultyPro(i, 0)
                        dBoxQnt = DGMultyPro(i, 4) '수량
                        dPiceQnt = DGMultyPro(i, 5) '수량
                        dPrice = Val(DGMultyPro(i, 3))
                        sName = DGMultyPro(i, 1)
                        sNorm = DGMultyPro(i, 2)
                        '-----------------------------------------------
                        DdPrice.Items.Clear()
                        '-----------------------------------------------

                        txtPCode.Text = skey
                        txtPName.Text = sName
                        txtPNorm.Text = sNorm
                        TxtBoxQnt.Text = dBoxQnt
                        txtQty.Text = dPiceQnt
                        ' The list was cleared just above, so this base price is its first item.
                        ' When neither loader reports a price, the last list item is shown as the
                        ' price.
                        DdPrice.Items.Add(dPrice)
                        LabDan.Text = "기본"
                        TxtDC.Text = ""

                        '--------------------------------------------------------------
                        If Load_SpecialPrice() Then '특별단가
                            '이전에 여기안에서 모든처리가 되어있었음.. 여기서 전부하고 리턴시켜버렸으나,
                            '특별단가 구분에따른 박스수량 차감 수량 기억을위해 후단 특별단가가 있어도 기본단가 표현하는 부분까지
                            '실행다되고 리턴되도록 수정합니다
                        Else
                            '멀티단가 확인
                            '----------------------------------------------------------------------------------------
                            If Not Load_MultyPrice() Then
                                '----------------------------------------------------------------------------------------
                                DdPrice.Text = DdPrice.Items(DdPrice.Items.Count - 1).ToString
                            End If
                        End If
                        ' The customer discount is skipped for a special price unless
                        ' m_bSpPriceAddCustDC lets both apply.
                        If LabDan.Text <> "특별" OrElse m_bSpPriceAddCustDC Then
                            InsertCusDC(txtCcode.Text) '업체 할인
                        End If
                        ' The save reads the controls filled above, so every fill and pricing step
                        ' must finish before this call.
                        SellBuy_MultySave()
                        '----------------------------------------------------------------------------------------

                    End If
                End If
            Next
            ' These steps run only when no row threw. After an exception the message is shown, the
            ' panel stays open and no save message appears.
            Cursor.Current = Cursors.Default
            PnlMultyPro.Visible = False
            MesaageSave()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Saves each component of a set product as its own sale line. Returns True once at least one
    ''' component row is read. A False result makes the caller save the row as a plain product.
    ''' An exception is shown, and the result keeps the last value assigned.
    ''' </summary>
    Private Function SellBuy_SetSave(ByVal _dBoxQnt As Double, ByVal _dPiceQnt As Double, Optional ByVal iRow As Double = -1) As Boolean
        Dim reader As SqlCeDataReader = Nothing
        Dim dt As New DataTable("prodset")
        Dim sCode As String = "",
            skey As String = ""

        Dim dBoxQnt As Double = 0,
            dPiceQnt As Double = 0
        Dim dPrice As Double = 0
        Dim sName As String = "",
            sNorm As String = ""

        Try

            ' With the default -1, the parent code is whatever txtPCode already holds.
            If iRow <> -1 Then
                txtPCode.Text = DGMultyPro(iRow, 0)
            End If

            SellBuy_SetSave = False
            Dim sql As String = ""
            ' Lists the component products of the parent set. pm is the parent matched through
            ' ps.pcode, and m is each component matched through ps.pscode, with its own sale price
            ' and its per-set quantity qnt.
            sql &= "SELECT m.code, m.name, m.norm, m.saleprice, ps.qnt"
            sql &= " FROM prodset AS ps"
            sql &= " INNER JOIN product_m AS pm ON pm.code = ps.pcode"
            sql &= " INNER JOIN product_m AS m ON m.code = ps.pscode"
            ' Single quotes in the code are doubled so the value stays inside the SQL string
            ' literal.
            sql &= " WHERE pm.code = '" & Replace(txtPCode.Text, "'", "''") & "'"
            sql &= " ORDER BY ps.seq DESC "
            ' GetSqlReader fills reader by reference. When it stays Nothing, the function returns
            ' False and the caller saves the row as a plain product.
            GetSqlReader(sql, reader)

            If reader IsNot Nothing Then
                SellBuy_SetSave = False
                While reader.Read
                    SellBuy_SetSave = True

                    ' txtPCode is overwritten with each component code below. The parent code was
                    ' only needed for the query, which has already run.
                    skey = reader("code").ToString
                    dBoxQnt = _dBoxQnt '수량
                    ' The box quantity passes through unchanged, and the piece quantity scales by
                    ' the component count. With qnt 3 and 2 pieces ordered, the line gets 6
                    ' pieces.
                    dPiceQnt = Val(reader("qnt").ToString()) * _dPiceQnt '수량
                    dPrice = Val(reader("saleprice").ToString)
                    sName = reader("name").ToString
                    sNorm = reader("norm").ToString
                    '-----------------------------------------------
                    DdPrice.Items.Clear()
                    '-----------------------------------------------

                    txtPCode.Text = skey
                    txtPName.Text = sName
                    txtPNorm.Text = sNorm
                    TxtBoxQnt.Text = dBoxQnt
                    txtQty.Text = dPiceQnt
                    DdPrice.Items.Add(dPrice)
                    LabDan.Text = "기본"
                    TxtDC.Text = ""

                    '--------------------------------------------------------------
                    If Load_SpecialPrice() Then '특별단가
                        '이전에 여기안에서 모든처리가 되어있었음.. 여기서 전부하고 리턴시켜버렸으나,
                        '특별단가 구분에따른 박스수량 차감 수량 기억을위해 후단 특별단가가 있어도 기본단가 표현하는 부분까지
                        '실행다되고 리턴되도록 수정합니다
                    Else
                        '멀티단가 확인
                        '----------------------------------------------------------------------------------------
                        If Not Load_MultyPrice() Then
                            '----------------------------------------------------------------------------------------
                            DdPrice.Text = DdPrice.Items(DdPrice.Items.Count - 1).ToString
                        End If
                    End If
                    If LabDan.Text <> "특별" OrElse m_bSpPriceAddCustDC Then
                        InsertCusDC(txtCcode.Text) '업체 할인
                    End If
                    ' Each component becomes its own saved line, priced and discounted exactly as
                    ' a plain product row is.
                    SellBuy_MultySave()

                    '----------------------------------------------------------------------------------------
                End While
            Else
                SellBuy_SetSave = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The reader is closed on success and on error.
            If reader IsNot Nothing Then reader.Close()
        End Try

    End Function
    Private Sub BtnAllSale2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs the same bulk save as BtnAllSale.
        BtnAllSale_Click(sender, e)
    End Sub
#End Region
#Region "출금처리"
    Private Sub BtnPayClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPayClose.Click
        PnlPayment.Visible = False
    End Sub
    Private Sub BtnPayDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPayDel.Click
        Try
            ' Deleting is only tried when the grid shows at least one payment row.
            If DGPayment.VisibleRowCount > 0 Then '기록이존재 
                Dim sSql As String = ""
                sSql &= "DELETE FROM payment "
                ' Column 0 is the numeric payment code in the zero-width column, so it goes into
                ' the SQL without quotes.
                sSql &= " WHERE code = " & DGPayment.Item(DGPayment.CurrentRowIndex, 0)

                If SqlExecute(sSql) Then

                    ' The grid is reloaded only after a successful delete, so a failed delete
                    ' leaves it unchanged.
                    Refresh_Payment()
                    MessageDel()
                End If
            Else
                MessageBox.Show("삭제할 내용이 없습니다.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Refresh_Payment()

        Cursor.Current = Cursors.WaitCursor


        With Me
            m_RowCount2 = 0
            ' m_RowCount2 receives the number of rows loaded, or 0 when loading fails.
            m_RowCount2 = .Load_Payment(.DGPayment, txtCcode.Text)
        End With

        Cursor.Current = Cursors.Default
    End Sub
    Private Function Load_Payment(ByRef DG1 As DataGrid, ByVal sccode As String) As Integer
        Dim reader As SqlCeDataReader = Nothing
        Dim dt As New DataTable("Payment")

        Dim dr As DataRow

        Dim i As Integer = 0

        Try

            Dim sql As String = ""

            sql &= "SELECT code, dealdate, price, dc, type "
            sql &= " FROM payment "
            sql &= " WHERE ccode = '" & Replace(sccode, "'", "''") & "'"

            GetSqlReader(sql, reader)

            If reader IsNot Nothing Then
                ' The table name "Payment" and these column names must equal the MappingName
                ' values in CreateStylePayment, or the grid won't apply the style.
                dt.Columns.Add(New DataColumn("코드", GetType(Integer)))
                dt.Columns.Add(New DataColumn("출금일자", GetType(String)))
                dt.Columns.Add(New DataColumn("출금액", GetType(Double)))
                dt.Columns.Add(New DataColumn("할인액", GetType(Double)))
                dt.Columns.Add(New DataColumn("결제방법", GetType(String)))
                '-----------------------------------------------------------------------
                While reader.Read
                    dr = dt.NewRow
                    i = i + 1
                    dr.Item(0) = Val(reader(0).ToString)
                    dr.Item(1) = reader(1).ToString
                    dr.Item(2) = Val(reader(2).ToString)
                    dr.Item(3) = Val(reader(3).ToString)
                    ' The type codes 1, 5 and 6 are the ones BtnPaySave_Click writes for cash,
                    ' card and bank. Any other value leaves the cell null, which shows as blank.
                    If Val(reader(4).ToString) = 1 Then
                        dr.Item(4) = "현금"
                    ElseIf Val(reader(4).ToString) = 5 Then
                        dr.Item(4) = "카드"
                    ElseIf Val(reader(4).ToString) = 6 Then
                        dr.Item(4) = "통장"
                    End If
                    dt.Rows.Add(dr)
                    ' The counter rises before the check, so the row that makes it 501 is added
                    ' first and then the loop stops. At most 501 payments are shown.
                    If i > 500 Then
                        Exit While
                    End If
                End While
                DG1.DataSource = dt
                DG_Design(DG1)
                CreateStylePayment(DG1)
                Return dt.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                Return 0
            End If

        Catch ex As Exception
            ' Load errors are not shown to the user. The caller just gets a count of 0.
            Return 0
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try

    End Function
    Private Sub CreateStylePayment(ByRef DG1 As DataGrid)
        Dim ts1 As New DataGridTableStyle
        ' This must equal the DataTable name set in Load_Payment.
        ts1.MappingName = "Payment"
        Dim csNo As New DataGridTextBoxColumn
        With csNo
            .HeaderText = "코드"
            .MappingName = "코드"
            ' Width 0 hides the code while keeping it at column 0, where BtnPayDel_Click reads it.
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With
        Dim csCode As New DataGridTextBoxColumn
        With csCode
            .HeaderText = "출금일자"
            .MappingName = "출금일자"
            ' Widths scale by g_dMulty and Int drops the fraction. For example, 70 × 1.25 = 87.5
            ' becomes 87.
            .Width = Int(70 * g_dMulty)
            .NullText = ""
        End With
        Dim csName As New DataGridTextBoxColumn
        With csName
            .HeaderText = "출금액"
            .MappingName = "출금액"
            .Width = Int(70 * g_dMulty)
            .NullText = ""
        End With
        Dim csSize As New DataGridTextBoxColumn
        With csSize
            .HeaderText = "할인액"
            .MappingName = "할인액"
            .Width = Int(60 * g_dMulty)
            .NullText = ""
        End With
        Dim csPrice As New DataGridTextBoxColumn
        With csPrice
            .HeaderText = "결제방법"
            .MappingName = "결제방법"
            .Width = Int(60 * g_dMulty)
            .NullText = ""
        End With

        ts1.GridColumnStyles.Add(csNo)
        ts1.GridColumnStyles.Add(csCode)
        ts1.GridColumnStyles.Add(csName)
        ts1.GridColumnStyles.Add(csSize)
        ts1.GridColumnStyles.Add(csPrice)

        ' Clearing first makes each reload replace the style rather than add another one.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts1)

    End Sub
    Private Sub BtnPayClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BtnPayClose_Click(sender, e)
    End Sub
    Private Sub BtnPayDel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BtnPayDel_Click(sender, e)
    End Sub
    Private Sub BtnPaySave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPaySave.Click
        Dim sSql As String = ""
        Dim iVal1, iVal2 As Integer
        Dim iVal1_str As String
        Dim iVal2_str As String
        Dim sMsg As String
        Dim iVal3 As Integer

        Const ix = 1 '거래금액/할인등에 곱해진 최소이동 단위
        Try
            ' Only an empty amount is refused. A non-numeric amount passes Val and is stored as 0.
            If TxtPayPrice.Text = "" Then
                MessageBox.Show("금액을 입력하세요")
                Exit Sub
            End If
            sSql = ""
            sSql &= " INSERT INTO payment (ccode, cname, price, dealdate, dealtime, dc, type, subcode, submemo, fee"
            ' Both version checks use the same test, so the createdate column and its value at the
            ' end are added together or not at all.
            If modMain.g_DBver >= "008" Then
                sSql = sSql & ", createdate"
            End If
            sSql = sSql & ")"
            sSql = sSql & " VALUES ("

            sSql = sSql & "  '" & Replace(txtCcode.Text, "'", "''") & "' "
            sSql = sSql & ", '" & Replace(txtCName.Text, "'", "''") & "' "
            ' Thousands separators are removed before Val, so "1,500" is stored as 1500.
            sSql = sSql & ", " & Val(TxtPayPrice.Text.Replace(",", ""))
            sSql = sSql & ", '" & Format(Now, "yyyy-MM-dd") & "' "
            ' The time is stored as hours and minutes with no separator. 14:05 becomes "1405".
            sSql = sSql & ", '" & Format(Now, "HHmm") & "' "
            sSql = sSql & ", " & Val(TxtPayDC.Text.Replace(",", ""))

            If CmbCashType2.SelectedIndex = 0 Then
                sSql = sSql & ", 1 "
                sSql = sSql & ", ''"
                sSql = sSql & ", ''"
                sSql = sSql & ", 0"
            ElseIf CmbCashType2.SelectedIndex = 1 Then
                sSql = sSql & ", 5 "
                ' Card items are read as "<code> <name>". For "12 Visa", InStr gives 3, Left gives
                ' "12 " so Val gives 12, and Mid from 4 gives "Visa".
                iVal1 = InStr(CmbCard2.SelectedItem, " ")
                iVal2 = Val(Strings.Left(CmbCard2.SelectedItem, iVal1))
                iVal2_str = Mid(CmbCard2.SelectedItem, iVal1 + 1).ToString
                sSql = sSql & ", " & Val(iVal2)
                sSql = sSql & ", '" & Replace(iVal2_str, "'", "''") & "' "
                ' The card's fee is looked up in crcard by that code. The bank branch always
                ' stores a fee of 0.
                sSql = sSql & ", " & Val(GetSqlScalar("crcard", "fee", "code = " & Val(iVal2)))
            ElseIf CmbCashType2.SelectedIndex = 2 Then
                sSql = sSql & ", 6 "
                iVal1 = InStr(CmbBank2.SelectedItem, " ")
                iVal2 = Val(Strings.Left(CmbBank2.SelectedItem, iVal1))
                iVal2_str = Mid(CmbBank2.SelectedItem, iVal1 + 1).ToString
                sSql = sSql & ", " & Val(iVal2)
                sSql = sSql & ", '" & Replace(iVal2_str, "'", "''") & "' "
                sSql = sSql & ", " & 0
            End If
            If modMain.g_DBver >= "008" Then
                sSql = sSql & ", '" & Format(Now, "yyyy-MM-dd") & "' "
            End If
            sSql = sSql & ")"
            If SqlExecute(sSql) = False Then
                MessageBox.Show(modMain.g_sSaveErrorMsg)
                Exit Sub
            Else
                ' The inputs are cleared only after a successful insert. On failure they are kept
                ' for another try.
                TxtPayPrice.Text = ""
                TxtPayDC.Text = ""
                Refresh_Payment()
                Pay_Money()
                MesaageSave()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub TxtPayPrice_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPayPrice.GotFocus
        ' The Static flag lasts across calls. While the number pad dialog is open, a repeated
        ' GotFocus returns at once, and Finally clears the flag.
        Static bPayPriceFocus As Boolean = False

        If bPayPriceFocus Then Exit Sub
        bPayPriceFocus = True
        Try
            If KeyBoardView_Opt = "True" Then
                Me.InputPanel1.Enabled = True '입력판
            End If

            If KeyNumView_Opt = "True" Then

                ' The current amount, without commas, seeds the number pad through g_sNum, and the
                ' pad's result comes back the same way.
                If modMain.g_bNumView Then
                    modMain.g_sNum = TxtPayPrice.Text.Replace(",", "")
                    My.Forms.FrmNum.ShowDialog()
                End If
                ' The text is replaced by g_sNum even when the pad was not shown, because
                ' g_bNumView was False.
                TxtPayPrice.Text = modMain.g_sNum

                ' Moving focus away means the next tap on the amount box raises GotFocus again and
                ' reopens the pad.
                DGTrade.Focus()

                ' The pad is turned back on after each focus, so setting g_bNumView to False skips
                ' it only once.
                modMain.g_bNumView = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            bPayPriceFocus = False
        End Try
    End Sub
#End Region
#Region "이벤트"
    ''' <summary>
    ''' Click events carry no coordinates, so the Y position is stored here for DGTrade_Click.
    ''' </summary>
    Private Sub DGTrade_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGTrade.MouseDown
        '------------------------------------
        m_y = e.Y
    End Sub

    Private Sub DGTrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGTrade.Click
        Dim i As Integer
        Dim j As Integer
        Dim iCimsi As Integer

        ' Clicks do nothing until a customer code is entered.
        If txtCcode.Text = "" Then Exit Sub

        ' Clicks within 18 pixels of the top of the grid are ignored.
        If m_y < 18 Then Exit Sub '동적으로 바낌

        i = DGTrade.CurrentCell.RowNumber
        j = DGTrade.CurrentCell.ColumnNumber
        '------------------------------------------------
        iCimsi = 0
        ' This picks the total-quantity column for the current view: 12 for views 0 and 1, 13 for
        ' view 2. With no view selected, iCimsi stays 0 and the check-mark column is tested, which
        ' gives 0 through Val, so the click is ignored.
        Select Case cbWhere.SelectedIndex
            Case 0
                iCimsi = 12
            Case 1
                iCimsi = 12
            Case 2
                iCimsi = 13
        End Select
        '12 - 전수량
        '------------------------------------------------
        If Val(DGTrade.Item(i, iCimsi).ToString) = 0 Then
            Exit Sub
        End If

        Try
            If i > -1 Then
                Select Case j
                    Case 0
                        ' Clicking column 0 toggles the "√" mark on that row.
                        If DGTrade.Item(i, 0).ToString = "" Then
                            DGTrade.Item(i, 0) = "√"
                        Else
                            DGTrade.Item(i, 0) = ""
                        End If
                    Case 1
                        ' Clicking column 1 reloads the grid with the lines of that sale sequence,
                        ' but only for the sale table and DB version "002" or later. This resets
                        ' m_RowCount.
                        If m_sTblnm = "sale" And modMain.g_DBver >= "002" Then
                            m_seq = Val(DGTrade.Item(i, 1))
                            m_RowCount = 0
                            With Me
                                m_RowCount = .Load_Trader_saleSeq(.DGTrade, m_sTblnm, txtCcode.Text, m_seq)
                            End With
                        End If
                End Select
            Else
                Select Case j
                    Case 0
                        ' This inverts the marks on rows 0 to m_RowCount-2 and leaves the last row
                        ' alone. With m_RowCount 5, rows 0 to 3 change.
                        For i = 0 To m_RowCount - 2
                            If DGTrade.Item(i, 0) = "√" Then
                                DGTrade.Item(i, 0) = ""
                            Else
                                DGTrade.Item(i, 0) = "√"
                            End If
                        Next
                End Select
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
#End Region
End Class
