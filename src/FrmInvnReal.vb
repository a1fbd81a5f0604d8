' Shows the current stock of one storehouse as a grid of product name, full boxes and loose units,
' read from a local SQL CE database. On load it fills the storehouse and category combos and the
' search-mode combo. A search starts from the button, the Enter key or the product picker. It
' builds a query from those three selections plus the find text, splits each quantity by pack
' size, and binds the rows to the grid. A notice panel then shows until a timer hides it.
' Load_Main reads codes back out of the combo item text, so both combos must be filled before any
' search runs.
Imports System.Data.SqlServerCe

Public Class FrmInvnReal


    ''' <summary>
    ''' Column indexes into the rows Load_Main builds; they must follow the order of its
    ''' dt.Columns.Add calls.
    ''' </summary>
    Const COL_상품명 As Integer = 0
    Const COL_박스 As Integer = 1
    Const COL_낱개 As Integer = 2

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

#Region " Me Functions "
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If Me.InputPanel1.Enabled Then
            Me.InputPanel1.Enabled = False
        Else
            Me.InputPanel1.Enabled = True
        End If
    End Sub
    Private Sub FrmInvnReal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)

        ' These combos must be filled first, because Load_Main reads SelectedItem from both of
        ' them.
        Call Load_Storage_Move() ' 창고
        Call Load_Bunru()
        CmbGubun.Items.Clear()
        CmbGubun.Items.Add("상품명")
        CmbGubun.Items.Add("바코드")
        CmbGubun.Items.Add("관리코드")
        ' Indexes 0, 1 and 2 select the name, barcode and code2 branches in Load_Main, so the
        ' order of these Adds must not change.
        CmbGubun.SelectedIndex = 0

        Me.Show()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Load_Storage_Move()
        Dim rs As SqlCeDataReader = Nothing
        Try
            CmbStore.Items.Clear()

            Dim sSql As String = ""
            sSql &= "SELECT code, name FROM storehouse "
            Call GetSqlReader(sSql, rs)

            If rs IsNot Nothing Then
                Do While rs.Read
                    ' Item text is "code name"; Load_Main takes everything before the first space
                    ' as the storehouse code.
                    CmbStore.Items.Add(rs(0).ToString & " " & rs(1).ToString)
                Loop
            End If
            ' With no storehouse rows this line raises, and the empty Catch absorbs it, so the
            ' combo is left with no selection.
            CmbStore.SelectedIndex = 0

        Catch ex As Exception
        Finally
            If rs IsNot Nothing Then rs.Close()
        End Try
    End Sub

    Private Sub Load_Bunru()
        Dim rs As SqlCeDataReader = Nothing
        Try
            CmbBunru.Items.Clear()

            Dim sSql As String = ""
            sSql &= "SELECT fullpath, name "
            sSql &= " FROM pclass "
            sSql &= " WHERE plevel = 2 "
            Call GetSqlReader(sSql, rs)

            If Not rs Is Nothing Then
                ' "0000" stands for all categories; Load_Main adds no classcode filter when it
                ' sees it.
                CmbBunru.Items.Add("0000 전체분류".ToString)
                Do While rs.Read
                    ' The category code is the last four characters of fullpath, so a fullpath
                    ' ending in 0102 gives the item "0102 name", which Load_Main compares with
                    ' p.classcode.
                    CmbBunru.Items.Add(Strings.Right(rs(0).ToString, 4).ToString & " " & rs(1).ToString.ToString)
                Loop
            End If
            CmbBunru.SelectedIndex = 0

        Catch ex As Exception
            MessageBox.Show("분류(소분류) 삽입 오류")
        Finally
            If rs IsNot Nothing Then rs.Close()
        End Try
    End Sub
#End Region

#Region " Btn Functions "

#End Region

#Region " PnlMain "

    Private Sub btnMoveProSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveProSel.Click
        SearchMain()
        ' The find box is cleared after each search so the next entry starts empty.
        BtnTxtClear6_Click(sender, e)
    End Sub

    Private Sub SearchMain()
        Dim iSelCtn As Integer = 0
        Cursor.Current = Cursors.WaitCursor

        iSelCtn = Load_Main(Me.DGMain, TxtFind.Text)

        Cursor.Current = Cursors.Default
        MessageSelect()
    End Sub

    Private Function Load_Main(ByVal DG1 As DataGrid, Optional ByRef sTxtFind As String = "") As Integer

        Dim rs As SqlCeDataReader = Nothing

        Dim dt As DataTable = New DataTable("Product")
        Dim MyRow As DataRow
        Dim SumQnt As Integer = 0
        Dim dSumQnt As Double = 0
        Dim dSumBoxQnt As Double = 0
        Dim dSumPackQnt As Double = 0
        Dim ClassCode As String
        Dim iStoreCode As Integer
        Dim iPos As Integer
        Dim sTempStore As String

        ' Takes the first four characters of the category item, which is the code written by
        ' Load_Bunru.
        ClassCode = Strings.Left(CmbBunru.SelectedItem, 4).ToString

        Try
            ' InStr is 1-based, so for "12 Main" iPos is 3 and Left gives "12 ". Val ignores the
            ' trailing space and yields 12.
            iPos = InStr(CmbStore.SelectedItem, " ")
            iStoreCode = Val(Strings.Left(CmbStore.SelectedItem, iPos))
            sTempStore = Mid(CmbStore.SelectedItem, iPos).ToString

            Dim sSql As String = ""
            sSql &= "SELECT p.name, i.qnt, p.packqnt "
            sSql &= " FROM product_m as p, invn_real as i "
            sSql &= " WHERE p.code = i.pcode "
            sSql &= " AND i.scode = " & iStoreCode
            sSql &= " AND p.hidden = 0 "

            If ClassCode <> "0000" Then
                sSql &= " AND p.classcode = '" & Replace(ClassCode, "'", "''") & "' "
            End If
            ' Single quotes are doubled because the find text is joined straight into SQL string
            ' literals.
            Dim sFind As String = Replace(sTxtFind, "'", "''")
            If Trim(sTxtFind) <> "" Then
                If CmbGubun.SelectedIndex = 0 Then
                    sSql &= " AND p.name LIKE '%" & sFind & "%' "
                ElseIf CmbGubun.SelectedIndex = 1 Then
                    sSql &= " AND (p.bcode = '" & sFind & "' "
                    If g_bUseBCode6 Then ' 바코드6개
                        sSql &= " OR p.bcode2 = '" & sFind & "' "
                        sSql &= " OR p.bcode3 = '" & sFind & "' "
                        ' g_DBver is compared as text. The bcode4 to bcode6 columns are only
                        ' searched when it sorts after "003".
                        If g_DBver > "003" Then
                            sSql &= " OR p.bcode4 = '" & sFind & "'"
                            sSql &= " OR p.bcode5 = '" & sFind & "'"
                            sSql &= " OR p.bcode6 = '" & sFind & "'"
                        End If
                    End If
                    sSql &= ")"
                ElseIf CmbGubun.SelectedIndex = 2 Then
                    sSql &= " AND p.code2 = '" & sFind & "' "
                End If
            End If
            GetSqlReader(sSql, rs)

            If rs IsNot Nothing Then
                dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New DataColumn("박스", GetType(String)))
                dt.Columns.Add(New DataColumn("낱개", GetType(String)))

                Do While rs.Read
                    MyRow = dt.NewRow
                    SumQnt = SumQnt + 1

                    MyRow(COL_상품명) = rs(0).ToString
                    ' When the pack size is positive, boxes are the floor of qnt/pack and loose
                    ' units are the remainder; for example qnt 25 and pack 12 give 2 boxes and 1
                    ' loose. Otherwise the whole quantity is shown as loose, which also avoids
                    ' dividing by zero.
                    If Val(rs(2)) > 0 Then
                        MyRow(COL_박스) = Val(Int(Val(rs(1)) / Val(rs(2)))).ToString
                        MyRow(COL_낱개) = (Val(rs(1)) Mod Val(rs(2))).ToString
                    Else
                        MyRow(COL_박스) = "0"
                        MyRow(COL_낱개) = rs(1).ToString
                    End If

                    dt.Rows.Add(MyRow)
                    ' The check runs after the row is added, so at most g_nMaxLine + 1 rows are
                    ' loaded.
                    If SumQnt > g_nMaxLine Then Exit Do
                Loop

                ' The table name "Product" must match the MappingName in CreateStyleMain, or the
                ' column styles are not applied.
                DG1.DataSource = dt
                DG_Design(DG1)
                Call CreateStyleMain(DG1)

                ' Returns the number of rows shown. A null reader or an exception shows a message
                ' and returns 0.
                Return dt.Rows.Count
            Else
                MessageBox.Show("전송데이터에 문제가 발생했습니다.")
                Return 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return 0
        Finally
            If rs IsNot Nothing Then rs.Close()
        End Try
    End Function

    Private Sub CreateStyleMain(ByRef DG1 As DataGrid)

        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "Product"


        Dim 상품명 As New DataGridTextBoxColumn
        상품명.HeaderText = "상품명"
        상품명.MappingName = "상품명"
        상품명.Width = Int(120 * g_dMulty)
        상품명.NullText = ""

        Dim 박스 As New DataGridTextBoxColumn
        박스.HeaderText = "박스"
        박스.MappingName = "박스"
        박스.Width = Int(35 * g_dMulty)
        박스.NullText = ""

        Dim 낱개 As New DataGridTextBoxColumn
        낱개.HeaderText = "낱개"
        낱개.MappingName = "낱개"
        낱개.Width = Int(35 * g_dMulty)
        낱개.NullText = ""

        TableStyle.GridColumnStyles.Add(상품명)
        TableStyle.GridColumnStyles.Add(박스)
        TableStyle.GridColumnStyles.Add(낱개)

        ' Styles are cleared first so that repeated searches do not stack up duplicate table
        ' styles.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyle)
    End Sub

    Private Sub MessageSelect()
        Try
            ' The panel stays visible until Timer1_Tick hides it, g_nTimerTime milliseconds later.
            Me.PnlSelect.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            Me.PnlSelect.Visible = True

            Me.Timer1.Interval = g_nTimerTime
            Me.Timer1.Enabled = True

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Try
            Me.PnlSelect.Visible = False
            ' Turning the timer off here makes it fire only once per search.
            Me.Timer1.Enabled = False

        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtnTxtClear6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTxtClear6.Click
        Me.TxtFind.Text = ""
        Me.TxtFind.Focus()
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()

    End Sub

    Private Sub TxtFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFind.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter takes the same path as the search button, so the find box is cleared after the
            ' search too.
            btnMoveProSel_Click(sender, e)
        End If
    End Sub

    Private Sub BtnChoSel01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChoSel01.Click
        Dim frmProduct As New FrmInitProduct

        If frmProduct.ShowDialog = DialogResult.OK Then
            ' An empty selectedPCode means the dialog returned OK without a product.
            If frmProduct.selectedPCode <> "" Then
                Me.TxtFind.Text = frmProduct.selectedPName

                ' Searches with the picked name as find text under the current CmbGubun mode.
                ' Unlike the button path, the text is not cleared afterwards.
                SearchMain()
            Else
                MessageBox.Show("검색된 상품이 없습니다", g_sProjectName)
            End If
        End If
        ' The dialog form is disposed whichever way the dialog closed.
        frmProduct.Dispose()

    End Sub
#End Region
End Class
