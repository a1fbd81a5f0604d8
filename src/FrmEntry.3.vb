' Runs an entry screen with three modes: order, purchase and sale registration, chosen in cbWhere.
' Load reads PC and general options to set up the discount unit, the date-type and mode combos,
' the remark choices, the storehouse list and whether prices may be edited. Setting cbWhere's
' index fires its change handler, which clears the inputs and sets m_iPricenm, m_sTranBuySale,
' m_sTblnm and the layout for that mode. The chosen mode is saved as an option when the form is
' disposed, and the cbDate choice is saved to the registry on each change.
Imports System.Drawing.Color
Imports System.Data.SqlServerCe
Imports System.Math
Imports System.Windows.Forms.DataGridTableStyle
Imports TORLAREX.modDBFunc
Imports TORLAREX.modMain

Partial Public Class FrmEntry

    Inherits System.Windows.Forms.Form

#Region " Windows Form 디자이너에서 생성한 코드 "

#End Region

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        '닫기
        Me.Close()

    End Sub

    ''' <summary>
    ''' Stores the mode index as "inputopenpage", which Load reads back with default "2" (sale
    ''' registration), so the form reopens in the last mode used.
    ''' </summary>
    Private Sub FrmEntry_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        '2016-11-01: 디자인변경에 따른 수정
        SetOptionValue("inputopenpage", CStr(cbWhere.SelectedIndex))

    End Sub

    Private Sub FrmEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sSpPriceAddDCFlag As String


        PnlTrade.Location = New Point(g_iOSX, g_iOSY)

        Call FormInit(Me)

        ' 특별단가에 거래처할인을 강제 적용할 것이냐 안할것이냐
        sSpPriceAddDCFlag = GetOptionValue_PC("특별단가거래처할인", "0")
        ' Only a value that Val reads as exactly 1 turns this on, so "1" gives True while "0" or a
        ' non-numeric string gives False.
        m_bSpPriceAddCustDC = (Val(sSpPriceAddDCFlag) = 1)

        ' Formatting to a date string and converting back drops the time part, leaving today at
        ' midnight.
        dtPDate.Value = CDate(Format(Now, "yyyy-MM-dd"))


        ' An option value of 0 shows the discount as an amount in won, and any other value shows
        ' it as a percent.
        If SelectDCGubun_Opt = 0 Then
            LabDCGubun.Text = "원"
        Else
            LabDCGubun.Text = "%"
        End If

        cbDate.Items.Clear()
        cbDate.Items.Add("수주")
        cbDate.Items.Add("발주")
        cbDate.SelectedIndex = CInt(Val(GetRegeditValue("FrmEntry_cbDate", "0")))

        cbWhere.Items.Clear()
        cbWhere.Items.Add("주문등록")
        cbWhere.Items.Add("매입등록")
        cbWhere.Items.Add("매출등록")
        ' Filled after cbDate so that the handler fired here can read cbDate.SelectedIndex in
        ' order mode. The index moves from -1 after Clear, so the change handler always runs once
        ' during Load.
        cbWhere.SelectedIndex = CInt(Val(GetOptionValue("inputopenpage", "2")))

        '' CmbBigo
        CmbBigo.Items.Clear()
        ' Item positions depend on which options are on, e.g. with chkSysBigo1 off, "(교환)" sits at
        ' index 1 instead of 2.
        CmbBigo.Items.Add("")            ' 1번째 선택시
        If CBool(GetOptionValue("chkSysBigo1", "True")) = True Then  ' 2번째 선택시 (폐기)
            CmbBigo.Items.Add("(폐기)")
        End If
        If CBool(GetOptionValue("chkSysBigo2", "True")) = True Then   ' 3번째 선택시(교환)
            CmbBigo.Items.Add("(교환)")
        End If
        If CBool(GetOptionValue("chkUsrBigo1", "False")) = True Then
            CmbBigo.Items.Add(GetOptionValue("txtUsrBigo1", ""))
        End If
        If CBool(GetOptionValue("chkUsrBigo2", "False")) = True Then
            CmbBigo.Items.Add(GetOptionValue("txtUsrBigo2", ""))
        End If
        If CBool(GetOptionValue("chkUsrBigo3", "False")) = True Then
            CmbBigo.Items.Add(GetOptionValue("txtUsrBigo3", ""))
        End If
        CmbBigo.SelectedIndex = 0

        Load_Storage()

        ' Option values 0 and 1 both select the first storehouse, and a value n above 0 selects
        ' entry n-1, e.g. 3 selects index 2; a negative value keeps the index 0 that Load_Storage
        ' set.
        If cbStorage.Items.Count > 0 AndAlso SelectMyStore_Opt = 0 Then
            cbStorage.SelectedIndex = SelectMyStore_Opt
        ElseIf cbStorage.Items.Count > 0 AndAlso SelectMyStore_Opt > 0 Then
            cbStorage.SelectedIndex = SelectMyStore_Opt - 1
        End If

        ' When price change is not allowed, the price list and discount box are both locked.
        If g_bPriceChang = False Then
            DdPrice.Enabled = False
            TxtDC.Enabled = False
        End If

        m_seq = 0

        BtnIpDCP.Enabled = False
        '수주관리에서 입력이 완료될때까지 못움직이게 한다.


        If GetOptionValue("SelectBoxUse", "True") <> "True" Then
            Label22.Visible = False
            TxtBoxQnt.Visible = False

            Label4.Location = Label22.Location
            ' <- 위의 보이는 값들이 보이지 않게 되면 수량이 보이지 않는 상황이 발생할 수 있으므로 처리

            txtQty.Width = txtQty.Right - TxtBoxQnt.Left
            txtQty.Left = TxtBoxQnt.Left
        End If

        '20160510 단가 사용하지 않을때. 단가에 포커스가 있으면 거래명조회 되지 않음
        txtCName.Focus()

        ' Versions are compared as strings, which orders correctly only because they are three
        ' zero-padded digits, e.g. "005" < "006". Older databases lose the memo button, and the
        ' customer name box is widened into its space.
        If g_DBver < "006" Then
            BtnMemo.Visible = False
            TxtCusName.Size = New Size(162, 21)

        End If

        Me.Show()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Fills cbStorage with "code name" entries from the storehouse table and selects the first.
    ''' The reader is closed in Finally whether or not reading fails, and any error is shown in a
    ''' message box.
    ''' </summary>
    Private Sub Load_Storage()
        Dim DR As SqlCeDataReader = Nothing
        Try

            cbStorage.Items.Clear()
            Dim Query As String
            Query = ""
            Query += "SELECT code, name "
            Query += " FROM storehouse "

            Call GetSqlReader(Query, DR)

            If Not DR Is Nothing Then
                While DR.Read
                    cbStorage.Items.Add(DR(0).ToString + " " + DR(1).ToString)
                End While
            End If
            ' With no storehouse rows this throws, and the Catch reports it.
            cbStorage.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not DR Is Nothing Then
                DR.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Clears the product entry fields. With allclear it also clears the customer and the trade
    ''' grid and puts focus on the customer name; otherwise focus goes to the product name.
    ''' </summary>
    Private Sub Inputcleartext(Optional ByVal allclear As Boolean = False)

        Try
            If allclear = True Then

                txtCcode.Text = ""
                txtCName.Text = ""
                If Not Traderdt.DataSet Is Nothing Then
                    Traderdt.DataSet.Clear()
                End If
                DGTrade.DataSource = Nothing

                txtCName.Focus()

                '0013420: 발주등록화면에서 [전체 클리어] 시, [전체 클리어] 이후 cursor가 거래처명에서 멀어지는 건
            Else
                txtPName.Focus()
            End If

            txtPCode.Text = ""
            txtPName.Text = ""
            txtPNorm.Text = ""

            TxtBoxQnt.Text = ""   ' 박스수량 입력 textbox
            ' A nonzero BasicNum_Opt pre-fills the quantity and selects it, so typing a number
            ' replaces the default.
            If BasicNum_Opt = 0 Then
                txtQty.Text = "" ' 수량
            Else
                txtQty.Text = BasicNum_Opt.ToString
                txtQty.SelectAll()
            End If
            TxtDC.Text = ""
            DdPrice.Items.Clear()
            DdPrice.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Each mode sets the price column (m_iPricenm), the transaction kind (m_sTranBuySale), the
    ''' table name (m_sTblnm) and the layout, after clearing all inputs.
    ''' </summary>
    Private Sub cbWhere_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbWhere.SelectedIndexChanged
        '2016-11-01: 디자인변경에 따른 수정
        Inputcleartext(True)

        Select Case cbWhere.SelectedIndex

            ' Order mode shows the date-type combo and order date, and hides the storehouse,
            ' payment button and discount.
            Case 0 ' 주문등록
                PnlTrade.BackColor = Color.FromArgb(255, 255, 192)
                m_iPricenm = 1
                m_sTblnm = "order_m"

                ' Copied here because the cbDate handler only runs when cbDate itself changes, so
                ' re-entering order mode would otherwise keep the value set by purchase or sale
                ' mode.
                Select Case cbDate.SelectedIndex
                    Case 0
                        m_sTranBuySale = 0
                    Case 1
                        m_sTranBuySale = 1
                End Select

                cbDate.Visible = True
                dtPDate.Visible = True
                dtODate.Visible = False

                cbStorage.Visible = False
                btnPrice.Visible = False
                TxtDC.Visible = False
                LabDC.Visible = False

                CmbBigo.Visible = False
                DdPrice.Size = New Size(87, 23)
                LabDan.Location = New Point(118, 119)
                LabDC.Location = New Point(135, 119)
                TxtDC.Location = New Point(149, 120)
                TxtDC.Size = New Size(71, 23)
                LabDCGubun.Location = New Point(220, 124)

                txtCName.Focus()

                BtnNew.Visible = False
                BtnSave.Size = New Size(56, 21)
                BtnDel.Size = New Size(56, 21)
                BtnPrint.Size = New Size(56, 21)
                BtnClose.Size = New Size(57, 21)
                BtnDel.Location = New Point(63, 272)
                BtnPrint.Location = New Point(120, 272)
                BtnClose.Location = New Point(178, 272)

            ' Purchase mode uses price column 0, kind 2 and the buy table, sets g_sBuySale to "0"
            ' and labels the payment button for outgoing payment.
            Case 1 ' 매입등록
                PnlTrade.BackColor = Color.FromArgb(247, 219, 215)
                m_iPricenm = 0
                m_sTranBuySale = 2
                m_sTblnm = "buy"
                g_sBuySale = "0"
                btnPrice.Text = "출금"

                cbDate.Visible = False
                dtPDate.Visible = False
                dtODate.Visible = False

                cbStorage.Visible = True
                btnPrice.Visible = True
                TxtDC.Visible = True
                LabDC.Visible = True

                CmbBigo.Visible = False

                DdPrice.Size = New Size(87, 23)
                LabDan.Location = New Point(118, 119)
                LabDC.Location = New Point(135, 119)
                TxtDC.Location = New Point(149, 120)
                TxtDC.Size = New Size(71, 23)
                LabDCGubun.Location = New Point(220, 124)

                txtCName.Focus()

                BtnNew.Visible = False
                BtnSave.Size = New Size(56, 21)
                BtnDel.Size = New Size(56, 21)
                BtnPrint.Size = New Size(56, 21)
                BtnClose.Size = New Size(57, 21)
                BtnDel.Location = New Point(63, 272)
                BtnPrint.Location = New Point(120, 272)
                BtnClose.Location = New Point(178, 272)


            ' Sale mode uses price column 1, kind 3 and the sale table, sets g_sBuySale to "1" and
            ' labels the payment button for incoming payment.
            Case 2 ' 매출등록
                PnlTrade.BackColor = Color.FromArgb(199, 230, 199)
                m_iPricenm = 1
                m_sTranBuySale = 3
                m_sTblnm = "sale"
                g_sBuySale = "1"
                btnPrice.Text = "입금"

                cbDate.Visible = False
                dtPDate.Visible = False
                dtODate.Visible = False

                cbStorage.Visible = True
                btnPrice.Visible = True
                TxtDC.Visible = True
                LabDC.Visible = True

                ' The remark combo appears only when this PC option matches the set code. The
                ' price list and discount box are then narrowed and shifted left to make room.
                If GetOptionValue_PC("폐기등록관리", "0") = "6342" Then
                    CmbBigo.Visible = True
                    DdPrice.Size = New Size(66, 23)

                    LabDan.Location = New Point(97, 119)
                    LabDC.Location = New Point(111, 119)
                    TxtDC.Location = New Point(127, 120)
                    TxtDC.Size = New Size(50, 23)
                    LabDCGubun.Location = New Point(175, 124)
                Else
                    CmbBigo.Visible = False

                    DdPrice.Size = New Size(87, 23)
                    LabDan.Location = New Point(118, 119)
                    LabDC.Location = New Point(135, 119)
                    TxtDC.Location = New Point(149, 120)
                    TxtDC.Size = New Size(71, 23)
                    LabDCGubun.Location = New Point(220, 124)
                End If
                txtCName.Focus()


                ' The New button appears only for database version "002" or later with the hide
                ' option off, and the other buttons shrink to fit five across. Below "002", BtnNew
                ' and the button layout stay as the previous mode left them.
                If g_DBver >= "002" Then
                    If GetOptionValue("chkHidebtnNew", "False") = "False" Then
                        BtnNew.Visible = True
                        BtnSave.Size = New Size(46, 21)
                        BtnDel.Size = New Size(46, 21)
                        BtnPrint.Size = New Size(47, 21)
                        BtnClose.Size = New Size(44, 21)
                        BtnDel.Location = New Point(51, 272)
                        BtnPrint.Location = New Point(144, 272)
                        BtnClose.Location = New Point(190, 272)
                    Else
                        BtnNew.Visible = False
                        BtnSave.Size = New Size(56, 21)
                        BtnDel.Size = New Size(56, 21)
                        BtnPrint.Size = New Size(56, 21)
                        BtnClose.Size = New Size(57, 21)
                        BtnDel.Location = New Point(63, 272)
                        BtnPrint.Location = New Point(120, 272)
                        BtnClose.Location = New Point(178, 272)

                    End If
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Keeps m_sTranBuySale in step with the date type (0 or 1) and saves the choice to the
    ''' registry for the next Load.
    ''' </summary>
    Private Sub cbDate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDate.SelectedIndexChanged
        Select Case cbDate.SelectedIndex
            Case 0
                m_sTranBuySale = 0
            Case 1
                m_sTranBuySale = 1
        End Select
        SetRegeditValue("FrmEntry_cbDate", CStr(cbDate.SelectedIndex))
    End Sub

    Private Sub BtnTxtClear4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear4.Click
        txtCName.Text = ""
        txtCName.Focus()
    End Sub

    Private Sub BtnTxtClear5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear5.Click
        txtPName.Text = ""
        txtPName.Focus()
    End Sub

    ''' <summary>
    ''' Runs the customer search, then sets column 1's width to 0 and back to force the grid header
    ''' to redraw. Any exception is swallowed without a message, including when the grid has no
    ''' table style.
    ''' </summary>
    Private Sub BtnCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCustom.Click

        Try

            Cust_Search()

            '보이지않는 것이 있는데 Grid 헤더 이상하게 보이는 건 강제로 크기줬다 없애서 그려주기..
            Dim w As Integer = 0

            w = DGCustomer.TableStyles.Item(0).GridColumnStyles(1).Width

            DGCustomer.TableStyles.Item(0).GridColumnStyles(1).Width = 0
            DGCustomer.TableStyles.Item(0).GridColumnStyles(1).Width = w



        Catch ex As Exception

        End Try
    End Sub


End Class
