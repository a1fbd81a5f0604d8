Partial Class FrmEntry
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows Form デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEntry))
		Me.mainMenu1 = New System.Windows.Forms.MainMenu
		Me.MenuItem1 = New System.Windows.Forms.MenuItem
		Me.MenuItem4 = New System.Windows.Forms.MenuItem
		Me.MenuItem11 = New System.Windows.Forms.MenuItem
		Me.MenuItem12 = New System.Windows.Forms.MenuItem
		Me.MenuItem13 = New System.Windows.Forms.MenuItem
		Me.MenuItem5 = New System.Windows.Forms.MenuItem
		Me.MenuItem6 = New System.Windows.Forms.MenuItem
		Me.MenuItem7 = New System.Windows.Forms.MenuItem
		Me.MenuItem8 = New System.Windows.Forms.MenuItem
		Me.MenuItem9 = New System.Windows.Forms.MenuItem
		Me.MenuItem10 = New System.Windows.Forms.MenuItem
		Me.MenuItem14 = New System.Windows.Forms.MenuItem
		Me.MenuItem15 = New System.Windows.Forms.MenuItem
		Me.MenuItem2 = New System.Windows.Forms.MenuItem
		Me.MenuItem3 = New System.Windows.Forms.MenuItem
		Me.PnlTrade = New System.Windows.Forms.Panel
		Me.Button1 = New System.Windows.Forms.Button
		Me.BtnNew = New System.Windows.Forms.Button
		Me.CmbBigo = New System.Windows.Forms.ComboBox
		Me.BtnChk = New System.Windows.Forms.Button
		Me.BtnBig = New System.Windows.Forms.Button
		Me.DGTrade = New System.Windows.Forms.DataGrid
		Me.TxtDC = New System.Windows.Forms.TextBox
		Me.LabDC = New System.Windows.Forms.Label
		Me.BtnPrint = New System.Windows.Forms.Button
		Me.BtnDel = New System.Windows.Forms.Button
		Me.BtnSave = New System.Windows.Forms.Button
		Me.BtnClose = New System.Windows.Forms.Button
		Me.dtPDate = New System.Windows.Forms.DateTimePicker
		Me.cbStorage = New System.Windows.Forms.ComboBox
		Me.dtODate = New System.Windows.Forms.DateTimePicker
		Me.cbDate = New System.Windows.Forms.ComboBox
		Me.cbWhere = New System.Windows.Forms.ComboBox
		Me.lblWhere = New System.Windows.Forms.Label
		Me.txtCcode = New System.Windows.Forms.TextBox
		Me.txtCName = New System.Windows.Forms.TextBox
		Me.lblCname = New System.Windows.Forms.Label
		Me.txtPCode = New System.Windows.Forms.TextBox
		Me.txtQty = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtPNorm = New System.Windows.Forms.TextBox
		Me.txtPName = New System.Windows.Forms.TextBox
		Me.lblPname = New System.Windows.Forms.Label
		Me.DdPrice = New System.Windows.Forms.DomainUpDown
		Me.btnPrice = New System.Windows.Forms.Button
		Me.LabDan = New System.Windows.Forms.Label
		Me.BtnTxtClear5 = New System.Windows.Forms.Button
		Me.BtnTxtClear4 = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me.BtnMinus = New System.Windows.Forms.Button
		Me.BtnPlus = New System.Windows.Forms.Button
		Me.BtnProduct = New System.Windows.Forms.Button
		Me.BtnCustom = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.TxtBoxQnt = New System.Windows.Forms.TextBox
		Me.Label22 = New System.Windows.Forms.Label
		Me.LabDCGubun = New System.Windows.Forms.Label
		Me.BtnChoSel02 = New System.Windows.Forms.Button
		Me.BtnChoSel01 = New System.Windows.Forms.Button
		Me.pnlPreveiw = New System.Windows.Forms.Panel
		Me.Panel84 = New System.Windows.Forms.Panel
		Me.txtPreview = New System.Windows.Forms.TextBox
		Me.btnPrints = New System.Windows.Forms.Button
		Me.btnPreClose = New System.Windows.Forms.Button
		Me.pnlReceive = New System.Windows.Forms.Panel
		Me.pnlMemo = New System.Windows.Forms.Panel
		Me.Panel45 = New System.Windows.Forms.Panel
		Me.Panel46 = New System.Windows.Forms.Panel
		Me.Label17 = New System.Windows.Forms.Label
		Me.btnMemoCancel = New System.Windows.Forms.Button
		Me.btnMemoOk = New System.Windows.Forms.Button
		Me.txtMemo = New System.Windows.Forms.TextBox
		Me.BtnMemo = New System.Windows.Forms.Button
		Me.TxtIpDCP = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.BtnIpDCP = New System.Windows.Forms.Button
		Me.CmbBank = New System.Windows.Forms.ComboBox
		Me.CmbCard = New System.Windows.Forms.ComboBox
		Me.Panel28 = New System.Windows.Forms.Panel
		Me.Panel29 = New System.Windows.Forms.Panel
		Me.Label24 = New System.Windows.Forms.Label
		Me.Panel26 = New System.Windows.Forms.Panel
		Me.Panel27 = New System.Windows.Forms.Panel
		Me.Label23 = New System.Windows.Forms.Label
		Me.Panel7 = New System.Windows.Forms.Panel
		Me.Panel8 = New System.Windows.Forms.Panel
		Me.Label21 = New System.Windows.Forms.Label
		Me.Panel5 = New System.Windows.Forms.Panel
		Me.Panel6 = New System.Windows.Forms.Panel
		Me.Label20 = New System.Windows.Forms.Label
		Me.Panel21 = New System.Windows.Forms.Panel
		Me.Panel22 = New System.Windows.Forms.Panel
		Me.Label18 = New System.Windows.Forms.Label
		Me.Panel10 = New System.Windows.Forms.Panel
		Me.Panel11 = New System.Windows.Forms.Panel
		Me.Label9 = New System.Windows.Forms.Label
		Me.Panel24 = New System.Windows.Forms.Panel
		Me.Panel25 = New System.Windows.Forms.Panel
		Me.Label25 = New System.Windows.Forms.Label
		Me.CmbCashType = New System.Windows.Forms.ComboBox
		Me.Panel9 = New System.Windows.Forms.Panel
		Me.Panel23 = New System.Windows.Forms.Panel
		Me.Label7 = New System.Windows.Forms.Label
		Me.txtOldM = New System.Windows.Forms.TextBox
		Me.TxtIPDC = New System.Windows.Forms.TextBox
		Me.BtnRecPrt = New System.Windows.Forms.Button
		Me.TxtCusName = New System.Windows.Forms.TextBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.DGReceive = New System.Windows.Forms.DataGrid
		Me.BtnipDel = New System.Windows.Forms.Button
		Me.BtnipSave = New System.Windows.Forms.Button
		Me.BtnipClose = New System.Windows.Forms.Button
		Me.txtNowM = New System.Windows.Forms.TextBox
		Me.txtTodayM = New System.Windows.Forms.TextBox
		Me.txtTotalm = New System.Windows.Forms.TextBox
		Me.txtInprice = New System.Windows.Forms.TextBox
		Me.pnlProduct = New System.Windows.Forms.Panel
		Me.Label74 = New System.Windows.Forms.Label
		Me.Panel82 = New System.Windows.Forms.Panel
		Me.DGProduct = New System.Windows.Forms.DataGrid
		Me.btnPclose = New System.Windows.Forms.Button
		Me.PnlChoSungPro = New System.Windows.Forms.Panel
		Me.BtnStrPro14 = New System.Windows.Forms.Button
		Me.BtnStrPro13 = New System.Windows.Forms.Button
		Me.BtnStrPro12 = New System.Windows.Forms.Button
		Me.BtnStrPro11 = New System.Windows.Forms.Button
		Me.BtnStrPro10 = New System.Windows.Forms.Button
		Me.BtnStrPro09 = New System.Windows.Forms.Button
		Me.BtnStrPro08 = New System.Windows.Forms.Button
		Me.BtnStrPro07 = New System.Windows.Forms.Button
		Me.BtnStrPro06 = New System.Windows.Forms.Button
		Me.BtnStrPro05 = New System.Windows.Forms.Button
		Me.BtnStrPro04 = New System.Windows.Forms.Button
		Me.BtnStrPro03 = New System.Windows.Forms.Button
		Me.BtnStrPro02 = New System.Windows.Forms.Button
		Me.BtnStrPro01 = New System.Windows.Forms.Button
		Me.pnlCustomer = New System.Windows.Forms.Panel
		Me.chkAlias = New System.Windows.Forms.CheckBox
		Me.Label73 = New System.Windows.Forms.Label
		Me.Panel80 = New System.Windows.Forms.Panel
		Me.DGCustomer = New System.Windows.Forms.DataGrid
		Me.btnCclose = New System.Windows.Forms.Button
		Me.PnlChoSung = New System.Windows.Forms.Panel
		Me.BtnStrCus14 = New System.Windows.Forms.Button
		Me.BtnStrCus13 = New System.Windows.Forms.Button
		Me.BtnStrCus12 = New System.Windows.Forms.Button
		Me.BtnStrCus11 = New System.Windows.Forms.Button
		Me.BtnStrCus10 = New System.Windows.Forms.Button
		Me.BtnStrCus09 = New System.Windows.Forms.Button
		Me.BtnStrCus08 = New System.Windows.Forms.Button
		Me.BtnStrCus07 = New System.Windows.Forms.Button
		Me.BtnStrCus06 = New System.Windows.Forms.Button
		Me.BtnStrCus05 = New System.Windows.Forms.Button
		Me.BtnStrCus04 = New System.Windows.Forms.Button
		Me.BtnStrCus03 = New System.Windows.Forms.Button
		Me.BtnStrCus02 = New System.Windows.Forms.Button
		Me.BtnStrCus01 = New System.Windows.Forms.Button
		Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
		Me.PnlDel = New System.Windows.Forms.Panel
		Me.PicDel = New System.Windows.Forms.PictureBox
		Me.PnlSave = New System.Windows.Forms.Panel
		Me.PicSave = New System.Windows.Forms.PictureBox
		Me.Timer1 = New System.Windows.Forms.Timer
		Me.PnlMultyPro = New System.Windows.Forms.Panel
		Me.BtnTxtClear6 = New System.Windows.Forms.Button
		Me.BtnSelMul = New System.Windows.Forms.Button
		Me.TxtLocation = New System.Windows.Forms.TextBox
		Me.Label27 = New System.Windows.Forms.Label
		Me.BtnAllSale = New System.Windows.Forms.Button
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.DGMultyPro = New System.Windows.Forms.DataGrid
		Me.BtnMultyClose = New System.Windows.Forms.Button
		Me.PnlPayment = New System.Windows.Forms.Panel
		Me.CmbBank2 = New System.Windows.Forms.ComboBox
		Me.Panel12 = New System.Windows.Forms.Panel
		Me.Panel13 = New System.Windows.Forms.Panel
		Me.Label10 = New System.Windows.Forms.Label
		Me.Panel20 = New System.Windows.Forms.Panel
		Me.Panel34 = New System.Windows.Forms.Panel
		Me.Label11 = New System.Windows.Forms.Label
		Me.Panel35 = New System.Windows.Forms.Panel
		Me.Panel36 = New System.Windows.Forms.Panel
		Me.Label19 = New System.Windows.Forms.Label
		Me.Panel37 = New System.Windows.Forms.Panel
		Me.Panel38 = New System.Windows.Forms.Panel
		Me.Label26 = New System.Windows.Forms.Label
		Me.CmbCard2 = New System.Windows.Forms.ComboBox
		Me.CmbCashType2 = New System.Windows.Forms.ComboBox
		Me.Panel16 = New System.Windows.Forms.Panel
		Me.Panel17 = New System.Windows.Forms.Panel
		Me.Label13 = New System.Windows.Forms.Label
		Me.Panel18 = New System.Windows.Forms.Panel
		Me.Panel19 = New System.Windows.Forms.Panel
		Me.Label14 = New System.Windows.Forms.Label
		Me.Panel30 = New System.Windows.Forms.Panel
		Me.Panel31 = New System.Windows.Forms.Panel
		Me.Label15 = New System.Windows.Forms.Label
		Me.Panel32 = New System.Windows.Forms.Panel
		Me.Panel33 = New System.Windows.Forms.Panel
		Me.Label16 = New System.Windows.Forms.Label
		Me.TxtMibulM = New System.Windows.Forms.TextBox
		Me.TxtPayDC = New System.Windows.Forms.TextBox
		Me.TxtPayCus = New System.Windows.Forms.TextBox
		Me.Panel14 = New System.Windows.Forms.Panel
		Me.DGPayment = New System.Windows.Forms.DataGrid
		Me.BtnPayDel = New System.Windows.Forms.Button
		Me.BtnPaySave = New System.Windows.Forms.Button
		Me.BtnPayClose = New System.Windows.Forms.Button
		Me.TxtTodayMibul = New System.Windows.Forms.TextBox
		Me.TxtTodayPay = New System.Windows.Forms.TextBox
		Me.TxtTotalPay = New System.Windows.Forms.TextBox
		Me.TxtPayPrice = New System.Windows.Forms.TextBox
		Me.PnlChoSel = New System.Windows.Forms.Panel
		Me.BtnChosung12 = New System.Windows.Forms.Button
		Me.BtnChosung08 = New System.Windows.Forms.Button
		Me.BtnChosung04 = New System.Windows.Forms.Button
		Me.BtnChosungClose = New System.Windows.Forms.Button
		Me.BtnChosung14 = New System.Windows.Forms.Button
		Me.BtnChosung13 = New System.Windows.Forms.Button
		Me.BtnChosung11 = New System.Windows.Forms.Button
		Me.BtnChosung10 = New System.Windows.Forms.Button
		Me.BtnChosung09 = New System.Windows.Forms.Button
		Me.BtnChosung07 = New System.Windows.Forms.Button
		Me.BtnChosung06 = New System.Windows.Forms.Button
		Me.BtnChosung05 = New System.Windows.Forms.Button
		Me.BtnChosung03 = New System.Windows.Forms.Button
		Me.BtnChosung02 = New System.Windows.Forms.Button
		Me.BtnChosung01 = New System.Windows.Forms.Button
		Me.PnlTrade.SuspendLayout()
		Me.pnlPreveiw.SuspendLayout()
		Me.Panel84.SuspendLayout()
		Me.pnlReceive.SuspendLayout()
		Me.pnlMemo.SuspendLayout()
		Me.Panel45.SuspendLayout()
		Me.Panel46.SuspendLayout()
		Me.Panel28.SuspendLayout()
		Me.Panel29.SuspendLayout()
		Me.Panel26.SuspendLayout()
		Me.Panel27.SuspendLayout()
		Me.Panel7.SuspendLayout()
		Me.Panel8.SuspendLayout()
		Me.Panel5.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.Panel21.SuspendLayout()
		Me.Panel22.SuspendLayout()
		Me.Panel10.SuspendLayout()
		Me.Panel11.SuspendLayout()
		Me.Panel24.SuspendLayout()
		Me.Panel25.SuspendLayout()
		Me.Panel9.SuspendLayout()
		Me.Panel23.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.pnlProduct.SuspendLayout()
		Me.Panel82.SuspendLayout()
		Me.PnlChoSungPro.SuspendLayout()
		Me.pnlCustomer.SuspendLayout()
		Me.Panel80.SuspendLayout()
		Me.PnlChoSung.SuspendLayout()
		Me.PnlDel.SuspendLayout()
		Me.PnlSave.SuspendLayout()
		Me.PnlMultyPro.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.PnlPayment.SuspendLayout()
		Me.Panel12.SuspendLayout()
		Me.Panel13.SuspendLayout()
		Me.Panel20.SuspendLayout()
		Me.Panel34.SuspendLayout()
		Me.Panel35.SuspendLayout()
		Me.Panel36.SuspendLayout()
		Me.Panel37.SuspendLayout()
		Me.Panel38.SuspendLayout()
		Me.Panel16.SuspendLayout()
		Me.Panel17.SuspendLayout()
		Me.Panel18.SuspendLayout()
		Me.Panel19.SuspendLayout()
		Me.Panel30.SuspendLayout()
		Me.Panel31.SuspendLayout()
		Me.Panel32.SuspendLayout()
		Me.Panel33.SuspendLayout()
		Me.Panel14.SuspendLayout()
		Me.PnlChoSel.SuspendLayout()
		Me.SuspendLayout()
		'
		'mainMenu1
		'
		Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
		Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
		Me.mainMenu1.MenuItems.Add(Me.MenuItem3)
		'
		'MenuItem1
		'
		Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem11)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem10)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem14)
		Me.MenuItem1.MenuItems.Add(Me.MenuItem15)
		Me.MenuItem1.Text = "등록관리"
		'
		'MenuItem4
		'
		Me.MenuItem4.Text = "기초관리"
		'
		'MenuItem11
		'
		Me.MenuItem11.MenuItems.Add(Me.MenuItem12)
		Me.MenuItem11.MenuItems.Add(Me.MenuItem13)
		Me.MenuItem11.Text = "기초등록"
		'
		'MenuItem12
		'
		Me.MenuItem12.Text = "거래처등록"
		'
		'MenuItem13
		'
		Me.MenuItem13.Text = "상품등록"
		'
		'MenuItem5
		'
		Me.MenuItem5.Text = "처리내역"
		'
		'MenuItem6
		'
		Me.MenuItem6.Text = "-"
		'
		'MenuItem7
		'
		Me.MenuItem7.Text = "재고실사"
		'
		'MenuItem8
		'
		Me.MenuItem8.Text = "창고이동"
		'
		'MenuItem9
		'
		Me.MenuItem9.Text = "-"
		'
		'MenuItem10
		'
		Me.MenuItem10.Text = "현황출력"
		'
		'MenuItem14
		'
		Me.MenuItem14.Text = "그리드저장"
		'
		'MenuItem15
		'
		Me.MenuItem15.Text = "그리드초기화"
		'
		'MenuItem2
		'
		Me.MenuItem2.Text = "키보드"
		'
		'MenuItem3
		'
		Me.MenuItem3.Text = "닫기"
		'
		'PnlTrade
		'
		Me.PnlTrade.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.PnlTrade.Controls.Add(Me.Button1)
		Me.PnlTrade.Controls.Add(Me.BtnNew)
		Me.PnlTrade.Controls.Add(Me.CmbBigo)
		Me.PnlTrade.Controls.Add(Me.BtnChk)
		Me.PnlTrade.Controls.Add(Me.BtnBig)
		Me.PnlTrade.Controls.Add(Me.DGTrade)
		Me.PnlTrade.Controls.Add(Me.TxtDC)
		Me.PnlTrade.Controls.Add(Me.LabDC)
		Me.PnlTrade.Controls.Add(Me.BtnPrint)
		Me.PnlTrade.Controls.Add(Me.BtnDel)
		Me.PnlTrade.Controls.Add(Me.BtnSave)
		Me.PnlTrade.Controls.Add(Me.BtnClose)
		Me.PnlTrade.Controls.Add(Me.dtPDate)
		Me.PnlTrade.Controls.Add(Me.cbStorage)
		Me.PnlTrade.Controls.Add(Me.dtODate)
		Me.PnlTrade.Controls.Add(Me.cbDate)
		Me.PnlTrade.Controls.Add(Me.cbWhere)
		Me.PnlTrade.Controls.Add(Me.lblWhere)
		Me.PnlTrade.Controls.Add(Me.txtCcode)
		Me.PnlTrade.Controls.Add(Me.txtCName)
		Me.PnlTrade.Controls.Add(Me.lblCname)
		Me.PnlTrade.Controls.Add(Me.txtPCode)
		Me.PnlTrade.Controls.Add(Me.txtQty)
		Me.PnlTrade.Controls.Add(Me.Label4)
		Me.PnlTrade.Controls.Add(Me.txtPNorm)
		Me.PnlTrade.Controls.Add(Me.txtPName)
		Me.PnlTrade.Controls.Add(Me.lblPname)
		Me.PnlTrade.Controls.Add(Me.DdPrice)
		Me.PnlTrade.Controls.Add(Me.btnPrice)
		Me.PnlTrade.Controls.Add(Me.LabDan)
		Me.PnlTrade.Controls.Add(Me.BtnTxtClear5)
		Me.PnlTrade.Controls.Add(Me.BtnTxtClear4)
		Me.PnlTrade.Controls.Add(Me.Label5)
		Me.PnlTrade.Controls.Add(Me.BtnMinus)
		Me.PnlTrade.Controls.Add(Me.BtnPlus)
		Me.PnlTrade.Controls.Add(Me.BtnProduct)
		Me.PnlTrade.Controls.Add(Me.BtnCustom)
		Me.PnlTrade.Controls.Add(Me.Label3)
		Me.PnlTrade.Controls.Add(Me.TxtBoxQnt)
		Me.PnlTrade.Controls.Add(Me.Label22)
		Me.PnlTrade.Controls.Add(Me.LabDCGubun)
		Me.PnlTrade.Controls.Add(Me.BtnChoSel02)
		Me.PnlTrade.Controls.Add(Me.BtnChoSel01)
		Me.PnlTrade.Location = New System.Drawing.Point(0, 0)
		Me.PnlTrade.Name = "PnlTrade"
		Me.PnlTrade.Size = New System.Drawing.Size(240, 298)
		'
		'Button1
		'
		Me.Button1.BackColor = System.Drawing.Color.LightSteelBlue
		Me.Button1.ForeColor = System.Drawing.Color.Black
		Me.Button1.Location = New System.Drawing.Point(175, 174)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(44, 21)
		Me.Button1.TabIndex = 263
		Me.Button1.Text = "닫기"
		Me.Button1.Visible = False
		'
		'BtnNew
		'
		Me.BtnNew.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnNew.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.BtnNew.ForeColor = System.Drawing.Color.Black
		Me.BtnNew.Location = New System.Drawing.Point(97, 272)
		Me.BtnNew.Name = "BtnNew"
		Me.BtnNew.Size = New System.Drawing.Size(47, 21)
		Me.BtnNew.TabIndex = 252
		Me.BtnNew.Text = "새전표"
		'
		'CmbBigo
		'
		Me.CmbBigo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.CmbBigo.ForeColor = System.Drawing.Color.Blue
		Me.CmbBigo.Location = New System.Drawing.Point(190, 120)
		Me.CmbBigo.Name = "CmbBigo"
		Me.CmbBigo.Size = New System.Drawing.Size(47, 23)
		Me.CmbBigo.TabIndex = 241
		'
		'BtnChk
		'
		Me.BtnChk.Location = New System.Drawing.Point(27, 145)
		Me.BtnChk.Name = "BtnChk"
		Me.BtnChk.Size = New System.Drawing.Size(13, 18)
		Me.BtnChk.TabIndex = 162
		Me.BtnChk.Text = "C"
		'
		'BtnBig
		'
		Me.BtnBig.Location = New System.Drawing.Point(5, 145)
		Me.BtnBig.Name = "BtnBig"
		Me.BtnBig.Size = New System.Drawing.Size(22, 18)
		Me.BtnBig.TabIndex = 103
		Me.BtnBig.Text = "B"
		'
		'DGTrade
		'
		Me.DGTrade.BackgroundColor = System.Drawing.Color.White
		Me.DGTrade.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
		Me.DGTrade.Location = New System.Drawing.Point(4, 145)
		Me.DGTrade.Name = "DGTrade"
		Me.DGTrade.SelectionForeColor = System.Drawing.Color.Black
		Me.DGTrade.Size = New System.Drawing.Size(231, 125)
		Me.DGTrade.TabIndex = 95
		'
		'TxtDC
		'
		Me.TxtDC.BackColor = System.Drawing.Color.White
		Me.TxtDC.ForeColor = System.Drawing.Color.Black
		Me.TxtDC.Location = New System.Drawing.Point(127, 120)
		Me.TxtDC.Multiline = True
		Me.TxtDC.Name = "TxtDC"
		Me.TxtDC.Size = New System.Drawing.Size(50, 23)
		Me.TxtDC.TabIndex = 135
		Me.TxtDC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'LabDC
		'
		Me.LabDC.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
		Me.LabDC.ForeColor = System.Drawing.Color.Black
		Me.LabDC.Location = New System.Drawing.Point(111, 119)
		Me.LabDC.Name = "LabDC"
		Me.LabDC.Size = New System.Drawing.Size(15, 25)
		Me.LabDC.Text = "할인"
		'
		'BtnPrint
		'
		Me.BtnPrint.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnPrint.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.BtnPrint.ForeColor = System.Drawing.Color.Black
		Me.BtnPrint.Location = New System.Drawing.Point(144, 272)
		Me.BtnPrint.Name = "BtnPrint"
		Me.BtnPrint.Size = New System.Drawing.Size(47, 21)
		Me.BtnPrint.TabIndex = 120
		Me.BtnPrint.Text = "영수증"
		'
		'BtnDel
		'
		Me.BtnDel.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnDel.ForeColor = System.Drawing.Color.Black
		Me.BtnDel.Location = New System.Drawing.Point(51, 272)
		Me.BtnDel.Name = "BtnDel"
		Me.BtnDel.Size = New System.Drawing.Size(46, 21)
		Me.BtnDel.TabIndex = 119
		Me.BtnDel.Text = "삭제"
		'
		'BtnSave
		'
		Me.BtnSave.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnSave.ForeColor = System.Drawing.Color.Black
		Me.BtnSave.Location = New System.Drawing.Point(5, 272)
		Me.BtnSave.Name = "BtnSave"
		Me.BtnSave.Size = New System.Drawing.Size(46, 21)
		Me.BtnSave.TabIndex = 118
		Me.BtnSave.Text = "저장"
		'
		'BtnClose
		'
		Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnClose.ForeColor = System.Drawing.Color.Black
		Me.BtnClose.Location = New System.Drawing.Point(190, 272)
		Me.BtnClose.Name = "BtnClose"
		Me.BtnClose.Size = New System.Drawing.Size(44, 21)
		Me.BtnClose.TabIndex = 114
		Me.BtnClose.Text = "닫기"
		'
		'dtPDate
		'
		Me.dtPDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.dtPDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.dtPDate.Location = New System.Drawing.Point(133, 29)
		Me.dtPDate.Name = "dtPDate"
		Me.dtPDate.Size = New System.Drawing.Size(102, 22)
		Me.dtPDate.TabIndex = 97
		Me.dtPDate.Value = New Date(2008, 3, 27, 0, 0, 0, 0)
		'
		'cbStorage
		'
		Me.cbStorage.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.cbStorage.Location = New System.Drawing.Point(133, 29)
		Me.cbStorage.Name = "cbStorage"
		Me.cbStorage.Size = New System.Drawing.Size(102, 21)
		Me.cbStorage.TabIndex = 96
		Me.cbStorage.Visible = False
		'
		'dtODate
		'
		Me.dtODate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.dtODate.Location = New System.Drawing.Point(133, 29)
		Me.dtODate.Name = "dtODate"
		Me.dtODate.Size = New System.Drawing.Size(102, 22)
		Me.dtODate.TabIndex = 94
		'
		'cbDate
		'
		Me.cbDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.cbDate.Location = New System.Drawing.Point(185, 74)
		Me.cbDate.Name = "cbDate"
		Me.cbDate.Size = New System.Drawing.Size(50, 21)
		Me.cbDate.TabIndex = 85
		'
		'cbWhere
		'
		Me.cbWhere.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.cbWhere.Location = New System.Drawing.Point(32, 29)
		Me.cbWhere.Name = "cbWhere"
		Me.cbWhere.Size = New System.Drawing.Size(100, 21)
		Me.cbWhere.TabIndex = 86
		'
		'lblWhere
		'
		Me.lblWhere.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.lblWhere.ForeColor = System.Drawing.Color.Black
		Me.lblWhere.Location = New System.Drawing.Point(4, 34)
		Me.lblWhere.Name = "lblWhere"
		Me.lblWhere.Size = New System.Drawing.Size(32, 16)
		Me.lblWhere.Text = "구분"
		'
		'txtCcode
		'
		Me.txtCcode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtCcode.Location = New System.Drawing.Point(97, 52)
		Me.txtCcode.Name = "txtCcode"
		Me.txtCcode.Size = New System.Drawing.Size(24, 21)
		Me.txtCcode.TabIndex = 87
		Me.txtCcode.Visible = False
		'
		'txtCName
		'
		Me.txtCName.BackColor = System.Drawing.Color.White
		Me.txtCName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtCName.ForeColor = System.Drawing.Color.Black
		Me.txtCName.Location = New System.Drawing.Point(32, 52)
		Me.txtCName.Name = "txtCName"
		Me.txtCName.Size = New System.Drawing.Size(89, 21)
		Me.txtCName.TabIndex = 88
		'
		'lblCname
		'
		Me.lblCname.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.lblCname.ForeColor = System.Drawing.Color.Black
		Me.lblCname.Location = New System.Drawing.Point(4, 56)
		Me.lblCname.Name = "lblCname"
		Me.lblCname.Size = New System.Drawing.Size(32, 16)
		Me.lblCname.Text = "상호"
		'
		'txtPCode
		'
		Me.txtPCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtPCode.Location = New System.Drawing.Point(97, 74)
		Me.txtPCode.Name = "txtPCode"
		Me.txtPCode.Size = New System.Drawing.Size(24, 21)
		Me.txtPCode.TabIndex = 89
		Me.txtPCode.Visible = False
		'
		'txtQty
		'
		Me.txtQty.BackColor = System.Drawing.Color.White
		Me.txtQty.ForeColor = System.Drawing.Color.Black
		Me.txtQty.HideSelection = False
		Me.txtQty.Location = New System.Drawing.Point(90, 96)
		Me.txtQty.MaxLength = 12
		Me.txtQty.Multiline = True
		Me.txtQty.Name = "txtQty"
		Me.txtQty.Size = New System.Drawing.Size(29, 23)
		Me.txtQty.TabIndex = 90
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(62, 100)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(34, 18)
		Me.Label4.Text = "낱개"
		'
		'txtPNorm
		'
		Me.txtPNorm.BackColor = System.Drawing.Color.White
		Me.txtPNorm.ForeColor = System.Drawing.Color.Black
		Me.txtPNorm.Location = New System.Drawing.Point(149, 96)
		Me.txtPNorm.Name = "txtPNorm"
		Me.txtPNorm.Size = New System.Drawing.Size(86, 23)
		Me.txtPNorm.TabIndex = 91
		'
		'txtPName
		'
		Me.txtPName.BackColor = System.Drawing.Color.White
		Me.txtPName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtPName.ForeColor = System.Drawing.Color.Black
		Me.txtPName.Location = New System.Drawing.Point(32, 74)
		Me.txtPName.Name = "txtPName"
		Me.txtPName.Size = New System.Drawing.Size(89, 21)
		Me.txtPName.TabIndex = 92
		'
		'lblPname
		'
		Me.lblPname.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.lblPname.ForeColor = System.Drawing.Color.Black
		Me.lblPname.Location = New System.Drawing.Point(4, 77)
		Me.lblPname.Name = "lblPname"
		Me.lblPname.Size = New System.Drawing.Size(32, 16)
		Me.lblPname.Text = "상품"
		'
		'DdPrice
		'
		Me.DdPrice.BackColor = System.Drawing.Color.White
		Me.DdPrice.Font = New System.Drawing.Font("Tahoma", 9.5!, System.Drawing.FontStyle.Regular)
		Me.DdPrice.ForeColor = System.Drawing.Color.Black
		Me.DdPrice.Location = New System.Drawing.Point(32, 120)
		Me.DdPrice.Name = "DdPrice"
		Me.DdPrice.Size = New System.Drawing.Size(66, 23)
		Me.DdPrice.TabIndex = 93
		'
		'btnPrice
		'
		Me.btnPrice.BackColor = System.Drawing.Color.PeachPuff
		Me.btnPrice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.btnPrice.ForeColor = System.Drawing.Color.Black
		Me.btnPrice.Location = New System.Drawing.Point(185, 52)
		Me.btnPrice.Name = "btnPrice"
		Me.btnPrice.Size = New System.Drawing.Size(50, 43)
		Me.btnPrice.TabIndex = 98
		Me.btnPrice.Text = "입금"
		Me.btnPrice.Visible = False
		'
		'LabDan
		'
		Me.LabDan.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
		Me.LabDan.ForeColor = System.Drawing.Color.Blue
		Me.LabDan.Location = New System.Drawing.Point(97, 119)
		Me.LabDan.Name = "LabDan"
		Me.LabDan.Size = New System.Drawing.Size(16, 26)
		Me.LabDan.Text = "기본"
		'
		'BtnTxtClear5
		'
		Me.BtnTxtClear5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.BtnTxtClear5.ForeColor = System.Drawing.Color.Red
		Me.BtnTxtClear5.Location = New System.Drawing.Point(122, 74)
		Me.BtnTxtClear5.Name = "BtnTxtClear5"
		Me.BtnTxtClear5.Size = New System.Drawing.Size(13, 21)
		Me.BtnTxtClear5.TabIndex = 100
		Me.BtnTxtClear5.Text = "C"
		'
		'BtnTxtClear4
		'
		Me.BtnTxtClear4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.BtnTxtClear4.ForeColor = System.Drawing.Color.Red
		Me.BtnTxtClear4.Location = New System.Drawing.Point(122, 52)
		Me.BtnTxtClear4.Name = "BtnTxtClear4"
		Me.BtnTxtClear4.Size = New System.Drawing.Size(13, 21)
		Me.BtnTxtClear4.TabIndex = 99
		Me.BtnTxtClear4.Text = "C"
		'
		'Label5
		'
		Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(4, 125)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(32, 16)
		Me.Label5.Text = "단가"
		'
		'BtnMinus
		'
		Me.BtnMinus.BackColor = System.Drawing.Color.LightSalmon
		Me.BtnMinus.Location = New System.Drawing.Point(120, 108)
		Me.BtnMinus.Name = "BtnMinus"
		Me.BtnMinus.Size = New System.Drawing.Size(12, 11)
		Me.BtnMinus.TabIndex = 102
		Me.BtnMinus.Text = "-"
		'
		'BtnPlus
		'
		Me.BtnPlus.BackColor = System.Drawing.Color.LightSalmon
		Me.BtnPlus.Location = New System.Drawing.Point(120, 96)
		Me.BtnPlus.Name = "BtnPlus"
		Me.BtnPlus.Size = New System.Drawing.Size(12, 11)
		Me.BtnPlus.TabIndex = 101
		Me.BtnPlus.Text = "+"
		'
		'BtnProduct
		'
		Me.BtnProduct.BackColor = System.Drawing.Color.SkyBlue
		Me.BtnProduct.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.BtnProduct.ForeColor = System.Drawing.Color.Black
		Me.BtnProduct.Location = New System.Drawing.Point(156, 74)
		Me.BtnProduct.Name = "BtnProduct"
		Me.BtnProduct.Size = New System.Drawing.Size(28, 21)
		Me.BtnProduct.TabIndex = 132
		Me.BtnProduct.Text = "..."
		'
		'BtnCustom
		'
		Me.BtnCustom.BackColor = System.Drawing.Color.SkyBlue
		Me.BtnCustom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.BtnCustom.ForeColor = System.Drawing.Color.Black
		Me.BtnCustom.Location = New System.Drawing.Point(156, 52)
		Me.BtnCustom.Name = "BtnCustom"
		Me.BtnCustom.Size = New System.Drawing.Size(28, 21)
		Me.BtnCustom.TabIndex = 121
		Me.BtnCustom.Text = "..."
		'
		'Label3
		'
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(135, 95)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(16, 25)
		Me.Label3.Text = "규격"
		'
		'TxtBoxQnt
		'
		Me.TxtBoxQnt.BackColor = System.Drawing.Color.White
		Me.TxtBoxQnt.ForeColor = System.Drawing.Color.Black
		Me.TxtBoxQnt.HideSelection = False
		Me.TxtBoxQnt.Location = New System.Drawing.Point(32, 96)
		Me.TxtBoxQnt.MaxLength = 12
		Me.TxtBoxQnt.Name = "TxtBoxQnt"
		Me.TxtBoxQnt.Size = New System.Drawing.Size(29, 23)
		Me.TxtBoxQnt.TabIndex = 149
		'
		'Label22
		'
		Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.Label22.ForeColor = System.Drawing.Color.Black
		Me.Label22.Location = New System.Drawing.Point(4, 101)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(32, 16)
		Me.Label22.Text = "박스"
		'
		'LabDCGubun
		'
		Me.LabDCGubun.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.LabDCGubun.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.LabDCGubun.Location = New System.Drawing.Point(175, 124)
		Me.LabDCGubun.Name = "LabDCGubun"
		Me.LabDCGubun.Size = New System.Drawing.Size(16, 16)
		Me.LabDCGubun.Text = "원"
		'
		'BtnChoSel02
		'
		Me.BtnChoSel02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.BtnChoSel02.ForeColor = System.Drawing.Color.Red
		Me.BtnChoSel02.Location = New System.Drawing.Point(136, 74)
		Me.BtnChoSel02.Name = "BtnChoSel02"
		Me.BtnChoSel02.Size = New System.Drawing.Size(19, 21)
		Me.BtnChoSel02.TabIndex = 174
		Me.BtnChoSel02.Text = "ㄱ"
		'
		'BtnChoSel01
		'
		Me.BtnChoSel01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.BtnChoSel01.ForeColor = System.Drawing.Color.Red
		Me.BtnChoSel01.Location = New System.Drawing.Point(136, 52)
		Me.BtnChoSel01.Name = "BtnChoSel01"
		Me.BtnChoSel01.Size = New System.Drawing.Size(19, 21)
		Me.BtnChoSel01.TabIndex = 173
		Me.BtnChoSel01.Text = "ㄱ"
		'
		'pnlPreveiw
		'
		Me.pnlPreveiw.BackColor = System.Drawing.Color.White
		Me.pnlPreveiw.Controls.Add(Me.Panel84)
		Me.pnlPreveiw.Controls.Add(Me.btnPrints)
		Me.pnlPreveiw.Controls.Add(Me.btnPreClose)
		Me.pnlPreveiw.Location = New System.Drawing.Point(492, 0)
		Me.pnlPreveiw.Name = "pnlPreveiw"
		Me.pnlPreveiw.Size = New System.Drawing.Size(240, 298)
		Me.pnlPreveiw.Visible = False
		'
		'Panel84
		'
		Me.Panel84.BackColor = System.Drawing.Color.Teal
		Me.Panel84.Controls.Add(Me.txtPreview)
		Me.Panel84.Location = New System.Drawing.Point(4, 28)
		Me.Panel84.Name = "Panel84"
		Me.Panel84.Size = New System.Drawing.Size(232, 241)
		'
		'txtPreview
		'
		Me.txtPreview.Location = New System.Drawing.Point(2, 3)
		Me.txtPreview.Multiline = True
		Me.txtPreview.Name = "txtPreview"
		Me.txtPreview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtPreview.Size = New System.Drawing.Size(228, 236)
		Me.txtPreview.TabIndex = 8
		'
		'btnPrints
		'
		Me.btnPrints.BackColor = System.Drawing.Color.LightSteelBlue
		Me.btnPrints.ForeColor = System.Drawing.Color.Black
		Me.btnPrints.Location = New System.Drawing.Point(125, 272)
		Me.btnPrints.Name = "btnPrints"
		Me.btnPrints.Size = New System.Drawing.Size(54, 21)
		Me.btnPrints.TabIndex = 6
		Me.btnPrints.Text = "인쇄"
		'
		'btnPreClose
		'
		Me.btnPreClose.BackColor = System.Drawing.Color.LightSteelBlue
		Me.btnPreClose.ForeColor = System.Drawing.Color.Black
		Me.btnPreClose.Location = New System.Drawing.Point(181, 272)
		Me.btnPreClose.Name = "btnPreClose"
		Me.btnPreClose.Size = New System.Drawing.Size(54, 21)
		Me.btnPreClose.TabIndex = 3
		Me.btnPreClose.Text = "취소"
		'
		'pnlReceive
		'
		Me.pnlReceive.BackColor = System.Drawing.Color.White
		Me.pnlReceive.Controls.Add(Me.pnlMemo)
		Me.pnlReceive.Controls.Add(Me.BtnMemo)
		Me.pnlReceive.Controls.Add(Me.TxtIpDCP)
		Me.pnlReceive.Controls.Add(Me.Label2)
		Me.pnlReceive.Controls.Add(Me.BtnIpDCP)
		Me.pnlReceive.Controls.Add(Me.CmbBank)
		Me.pnlReceive.Controls.Add(Me.CmbCard)
		Me.pnlReceive.Controls.Add(Me.Panel28)
		Me.pnlReceive.Controls.Add(Me.Panel26)
		Me.pnlReceive.Controls.Add(Me.Panel7)
		Me.pnlReceive.Controls.Add(Me.Panel5)
		Me.pnlReceive.Controls.Add(Me.Panel21)
		Me.pnlReceive.Controls.Add(Me.Panel10)
		Me.pnlReceive.Controls.Add(Me.Panel24)
		Me.pnlReceive.Controls.Add(Me.CmbCashType)
		Me.pnlReceive.Controls.Add(Me.Panel9)
		Me.pnlReceive.Controls.Add(Me.txtOldM)
		Me.pnlReceive.Controls.Add(Me.TxtIPDC)
		Me.pnlReceive.Controls.Add(Me.BtnRecPrt)
		Me.pnlReceive.Controls.Add(Me.TxtCusName)
		Me.pnlReceive.Controls.Add(Me.Panel1)
		Me.pnlReceive.Controls.Add(Me.BtnipDel)
		Me.pnlReceive.Controls.Add(Me.BtnipSave)
		Me.pnlReceive.Controls.Add(Me.BtnipClose)
		Me.pnlReceive.Controls.Add(Me.txtNowM)
		Me.pnlReceive.Controls.Add(Me.txtTodayM)
		Me.pnlReceive.Controls.Add(Me.txtTotalm)
		Me.pnlReceive.Controls.Add(Me.txtInprice)
		Me.pnlReceive.Location = New System.Drawing.Point(247, 302)
		Me.pnlReceive.Name = "pnlReceive"
		Me.pnlReceive.Size = New System.Drawing.Size(240, 298)
		Me.pnlReceive.Visible = False
		'
		'pnlMemo
		'
		Me.pnlMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.pnlMemo.Controls.Add(Me.Panel45)
		Me.pnlMemo.Location = New System.Drawing.Point(19, 101)
		Me.pnlMemo.Name = "pnlMemo"
		Me.pnlMemo.Size = New System.Drawing.Size(216, 66)
		Me.pnlMemo.Visible = False
		'
		'Panel45
		'
		Me.Panel45.BackColor = System.Drawing.Color.White
		Me.Panel45.Controls.Add(Me.Panel46)
		Me.Panel45.Controls.Add(Me.btnMemoCancel)
		Me.Panel45.Controls.Add(Me.btnMemoOk)
		Me.Panel45.Controls.Add(Me.txtMemo)
		Me.Panel45.Location = New System.Drawing.Point(3, 3)
		Me.Panel45.Name = "Panel45"
		Me.Panel45.Size = New System.Drawing.Size(210, 60)
		'
		'Panel46
		'
		Me.Panel46.BackColor = System.Drawing.Color.White
		Me.Panel46.Controls.Add(Me.Label17)
		Me.Panel46.Location = New System.Drawing.Point(3, 3)
		Me.Panel46.Name = "Panel46"
		Me.Panel46.Size = New System.Drawing.Size(65, 21)
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.White
		Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label17.Location = New System.Drawing.Point(2, 3)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(60, 15)
		Me.Label17.Text = "메모"
		'
		'btnMemoCancel
		'
		Me.btnMemoCancel.BackColor = System.Drawing.Color.SkyBlue
		Me.btnMemoCancel.ForeColor = System.Drawing.Color.Black
		Me.btnMemoCancel.Location = New System.Drawing.Point(157, 30)
		Me.btnMemoCancel.Name = "btnMemoCancel"
		Me.btnMemoCancel.Size = New System.Drawing.Size(50, 20)
		Me.btnMemoCancel.TabIndex = 241
		Me.btnMemoCancel.Text = "취소"
		'
		'btnMemoOk
		'
		Me.btnMemoOk.BackColor = System.Drawing.Color.SkyBlue
		Me.btnMemoOk.ForeColor = System.Drawing.Color.Black
		Me.btnMemoOk.Location = New System.Drawing.Point(157, 4)
		Me.btnMemoOk.Name = "btnMemoOk"
		Me.btnMemoOk.Size = New System.Drawing.Size(50, 20)
		Me.btnMemoOk.TabIndex = 240
		Me.btnMemoOk.Text = "확인"
		'
		'txtMemo
		'
		Me.txtMemo.Location = New System.Drawing.Point(3, 27)
		Me.txtMemo.Name = "txtMemo"
		Me.txtMemo.Size = New System.Drawing.Size(148, 23)
		Me.txtMemo.TabIndex = 0
		'
		'BtnMemo
		'
		Me.BtnMemo.BackColor = System.Drawing.Color.SkyBlue
		Me.BtnMemo.ForeColor = System.Drawing.Color.Black
		Me.BtnMemo.Location = New System.Drawing.Point(185, 52)
		Me.BtnMemo.Name = "BtnMemo"
		Me.BtnMemo.Size = New System.Drawing.Size(50, 20)
		Me.BtnMemo.TabIndex = 239
		Me.BtnMemo.Text = "메모"
		'
		'TxtIpDCP
		'
		Me.TxtIpDCP.BackColor = System.Drawing.Color.White
		Me.TxtIpDCP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.TxtIpDCP.ForeColor = System.Drawing.Color.Black
		Me.TxtIpDCP.Location = New System.Drawing.Point(147, 96)
		Me.TxtIpDCP.Multiline = True
		Me.TxtIpDCP.Name = "TxtIpDCP"
		Me.TxtIpDCP.Size = New System.Drawing.Size(37, 21)
		Me.TxtIpDCP.TabIndex = 228
		Me.TxtIpDCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label2
		'
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(185, 98)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(15, 18)
		Me.Label2.Text = "%"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'BtnIpDCP
		'
		Me.BtnIpDCP.BackColor = System.Drawing.Color.SkyBlue
		Me.BtnIpDCP.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
		Me.BtnIpDCP.ForeColor = System.Drawing.Color.Black
		Me.BtnIpDCP.Location = New System.Drawing.Point(202, 97)
		Me.BtnIpDCP.Name = "BtnIpDCP"
		Me.BtnIpDCP.Size = New System.Drawing.Size(33, 20)
		Me.BtnIpDCP.TabIndex = 182
		Me.BtnIpDCP.Text = "적용"
		'
		'CmbBank
		'
		Me.CmbBank.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.CmbBank.Location = New System.Drawing.Point(133, 30)
		Me.CmbBank.Name = "CmbBank"
		Me.CmbBank.Size = New System.Drawing.Size(104, 21)
		Me.CmbBank.TabIndex = 172
		Me.CmbBank.Visible = False
		'
		'CmbCard
		'
		Me.CmbCard.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.CmbCard.Location = New System.Drawing.Point(133, 30)
		Me.CmbCard.Name = "CmbCard"
		Me.CmbCard.Size = New System.Drawing.Size(104, 21)
		Me.CmbCard.TabIndex = 161
		Me.CmbCard.Visible = False
		'
		'Panel28
		'
		Me.Panel28.BackColor = System.Drawing.Color.Black
		Me.Panel28.Controls.Add(Me.Panel29)
		Me.Panel28.Location = New System.Drawing.Point(4, 248)
		Me.Panel28.Name = "Panel28"
		Me.Panel28.Size = New System.Drawing.Size(76, 21)
		'
		'Panel29
		'
		Me.Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Panel29.Controls.Add(Me.Label24)
		Me.Panel29.Location = New System.Drawing.Point(1, 1)
		Me.Panel29.Name = "Panel29"
		Me.Panel29.Size = New System.Drawing.Size(74, 19)
		'
		'Label24
		'
		Me.Label24.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Label24.ForeColor = System.Drawing.Color.Black
		Me.Label24.Location = New System.Drawing.Point(8, 2)
		Me.Label24.Name = "Label24"
		Me.Label24.Size = New System.Drawing.Size(66, 14)
		Me.Label24.Text = "현미수액"
		'
		'Panel26
		'
		Me.Panel26.BackColor = System.Drawing.Color.Black
		Me.Panel26.Controls.Add(Me.Panel27)
		Me.Panel26.Location = New System.Drawing.Point(4, 204)
		Me.Panel26.Name = "Panel26"
		Me.Panel26.Size = New System.Drawing.Size(76, 21)
		'
		'Panel27
		'
		Me.Panel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Panel27.Controls.Add(Me.Label23)
		Me.Panel27.Location = New System.Drawing.Point(1, 1)
		Me.Panel27.Name = "Panel27"
		Me.Panel27.Size = New System.Drawing.Size(74, 19)
		'
		'Label23
		'
		Me.Label23.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Label23.ForeColor = System.Drawing.Color.Black
		Me.Label23.Location = New System.Drawing.Point(8, 2)
		Me.Label23.Name = "Label23"
		Me.Label23.Size = New System.Drawing.Size(66, 14)
		Me.Label23.Text = "당일입금"
		'
		'Panel7
		'
		Me.Panel7.BackColor = System.Drawing.Color.Black
		Me.Panel7.Controls.Add(Me.Panel8)
		Me.Panel7.Location = New System.Drawing.Point(4, 226)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Size = New System.Drawing.Size(76, 21)
		'
		'Panel8
		'
		Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Panel8.Controls.Add(Me.Label21)
		Me.Panel8.Location = New System.Drawing.Point(1, 1)
		Me.Panel8.Name = "Panel8"
		Me.Panel8.Size = New System.Drawing.Size(74, 19)
		'
		'Label21
		'
		Me.Label21.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Label21.ForeColor = System.Drawing.Color.Black
		Me.Label21.Location = New System.Drawing.Point(8, 2)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(66, 14)
		Me.Label21.Text = "전미수액"
		'
		'Panel5
		'
		Me.Panel5.BackColor = System.Drawing.Color.Black
		Me.Panel5.Controls.Add(Me.Panel6)
		Me.Panel5.Location = New System.Drawing.Point(4, 182)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Size = New System.Drawing.Size(76, 21)
		'
		'Panel6
		'
		Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Panel6.Controls.Add(Me.Label20)
		Me.Panel6.Location = New System.Drawing.Point(1, 1)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size(74, 19)
		'
		'Label20
		'
		Me.Label20.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Label20.ForeColor = System.Drawing.Color.Black
		Me.Label20.Location = New System.Drawing.Point(8, 2)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(66, 14)
		Me.Label20.Text = "총합계액"
		'
		'Panel21
		'
		Me.Panel21.BackColor = System.Drawing.Color.Black
		Me.Panel21.Controls.Add(Me.Panel22)
		Me.Panel21.Location = New System.Drawing.Point(5, 96)
		Me.Panel21.Name = "Panel21"
		Me.Panel21.Size = New System.Drawing.Size(66, 21)
		'
		'Panel22
		'
		Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel22.Controls.Add(Me.Label18)
		Me.Panel22.Location = New System.Drawing.Point(1, 1)
		Me.Panel22.Name = "Panel22"
		Me.Panel22.Size = New System.Drawing.Size(64, 19)
		'
		'Label18
		'
		Me.Label18.ForeColor = System.Drawing.Color.Black
		Me.Label18.Location = New System.Drawing.Point(2, 2)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(58, 14)
		Me.Label18.Text = "할인액"
		'
		'Panel10
		'
		Me.Panel10.BackColor = System.Drawing.Color.Black
		Me.Panel10.Controls.Add(Me.Panel11)
		Me.Panel10.Location = New System.Drawing.Point(5, 74)
		Me.Panel10.Name = "Panel10"
		Me.Panel10.Size = New System.Drawing.Size(66, 21)
		'
		'Panel11
		'
		Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel11.Controls.Add(Me.Label9)
		Me.Panel11.Location = New System.Drawing.Point(1, 1)
		Me.Panel11.Name = "Panel11"
		Me.Panel11.Size = New System.Drawing.Size(64, 19)
		'
		'Label9
		'
		Me.Label9.ForeColor = System.Drawing.Color.Black
		Me.Label9.Location = New System.Drawing.Point(2, 2)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(58, 14)
		Me.Label9.Text = "입금액"
		'
		'Panel24
		'
		Me.Panel24.BackColor = System.Drawing.Color.Black
		Me.Panel24.Controls.Add(Me.Panel25)
		Me.Panel24.Location = New System.Drawing.Point(5, 52)
		Me.Panel24.Name = "Panel24"
		Me.Panel24.Size = New System.Drawing.Size(66, 21)
		'
		'Panel25
		'
		Me.Panel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel25.Controls.Add(Me.Label25)
		Me.Panel25.Location = New System.Drawing.Point(1, 1)
		Me.Panel25.Name = "Panel25"
		Me.Panel25.Size = New System.Drawing.Size(64, 19)
		'
		'Label25
		'
		Me.Label25.ForeColor = System.Drawing.Color.Black
		Me.Label25.Location = New System.Drawing.Point(2, 2)
		Me.Label25.Name = "Label25"
		Me.Label25.Size = New System.Drawing.Size(58, 14)
		Me.Label25.Text = "거래처명"
		'
		'CmbCashType
		'
		Me.CmbCashType.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.CmbCashType.Location = New System.Drawing.Point(73, 30)
		Me.CmbCashType.Name = "CmbCashType"
		Me.CmbCashType.Size = New System.Drawing.Size(60, 21)
		Me.CmbCashType.TabIndex = 146
		'
		'Panel9
		'
		Me.Panel9.BackColor = System.Drawing.Color.Black
		Me.Panel9.Controls.Add(Me.Panel23)
		Me.Panel9.Location = New System.Drawing.Point(5, 30)
		Me.Panel9.Name = "Panel9"
		Me.Panel9.Size = New System.Drawing.Size(66, 21)
		'
		'Panel23
		'
		Me.Panel23.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel23.Controls.Add(Me.Label7)
		Me.Panel23.Location = New System.Drawing.Point(1, 1)
		Me.Panel23.Name = "Panel23"
		Me.Panel23.Size = New System.Drawing.Size(64, 19)
		'
		'Label7
		'
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(2, 2)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(58, 14)
		Me.Label7.Text = "결제방법"
		'
		'txtOldM
		'
		Me.txtOldM.BackColor = System.Drawing.Color.White
		Me.txtOldM.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtOldM.ForeColor = System.Drawing.Color.Black
		Me.txtOldM.Location = New System.Drawing.Point(82, 226)
		Me.txtOldM.Multiline = True
		Me.txtOldM.Name = "txtOldM"
		Me.txtOldM.Size = New System.Drawing.Size(154, 21)
		Me.txtOldM.TabIndex = 20
		Me.txtOldM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TxtIPDC
		'
		Me.TxtIPDC.BackColor = System.Drawing.Color.White
		Me.TxtIPDC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtIPDC.ForeColor = System.Drawing.Color.Black
		Me.TxtIPDC.Location = New System.Drawing.Point(73, 96)
		Me.TxtIPDC.Multiline = True
		Me.TxtIPDC.Name = "TxtIPDC"
		Me.TxtIPDC.Size = New System.Drawing.Size(72, 21)
		Me.TxtIPDC.TabIndex = 131
		Me.TxtIPDC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'BtnRecPrt
		'
		Me.BtnRecPrt.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnRecPrt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.BtnRecPrt.ForeColor = System.Drawing.Color.Black
		Me.BtnRecPrt.Location = New System.Drawing.Point(69, 272)
		Me.BtnRecPrt.Name = "BtnRecPrt"
		Me.BtnRecPrt.Size = New System.Drawing.Size(54, 21)
		Me.BtnRecPrt.TabIndex = 121
		Me.BtnRecPrt.Text = "영수증"
		'
		'TxtCusName
		'
		Me.TxtCusName.BackColor = System.Drawing.Color.White
		Me.TxtCusName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtCusName.ForeColor = System.Drawing.Color.Black
		Me.TxtCusName.Location = New System.Drawing.Point(73, 52)
		Me.TxtCusName.Name = "TxtCusName"
		Me.TxtCusName.Size = New System.Drawing.Size(111, 21)
		Me.TxtCusName.TabIndex = 52
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.Teal
		Me.Panel1.Controls.Add(Me.DGReceive)
		Me.Panel1.Location = New System.Drawing.Point(4, 119)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(232, 61)
		'
		'DGReceive
		'
		Me.DGReceive.BackgroundColor = System.Drawing.Color.White
		Me.DGReceive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
		Me.DGReceive.Location = New System.Drawing.Point(2, 2)
		Me.DGReceive.Name = "DGReceive"
		Me.DGReceive.Size = New System.Drawing.Size(228, 57)
		Me.DGReceive.TabIndex = 3
		'
		'BtnipDel
		'
		Me.BtnipDel.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnipDel.ForeColor = System.Drawing.Color.Black
		Me.BtnipDel.Location = New System.Drawing.Point(125, 272)
		Me.BtnipDel.Name = "BtnipDel"
		Me.BtnipDel.Size = New System.Drawing.Size(54, 21)
		Me.BtnipDel.TabIndex = 43
		Me.BtnipDel.Text = "삭제"
		'
		'BtnipSave
		'
		Me.BtnipSave.BackColor = System.Drawing.Color.SkyBlue
		Me.BtnipSave.ForeColor = System.Drawing.Color.Black
		Me.BtnipSave.Location = New System.Drawing.Point(185, 74)
		Me.BtnipSave.Name = "BtnipSave"
		Me.BtnipSave.Size = New System.Drawing.Size(50, 20)
		Me.BtnipSave.TabIndex = 36
		Me.BtnipSave.Text = "입금"
		'
		'BtnipClose
		'
		Me.BtnipClose.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnipClose.ForeColor = System.Drawing.Color.Black
		Me.BtnipClose.Location = New System.Drawing.Point(181, 272)
		Me.BtnipClose.Name = "BtnipClose"
		Me.BtnipClose.Size = New System.Drawing.Size(54, 21)
		Me.BtnipClose.TabIndex = 35
		Me.BtnipClose.Text = "닫기"
		'
		'txtNowM
		'
		Me.txtNowM.BackColor = System.Drawing.Color.White
		Me.txtNowM.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtNowM.ForeColor = System.Drawing.Color.Black
		Me.txtNowM.Location = New System.Drawing.Point(82, 248)
		Me.txtNowM.Multiline = True
		Me.txtNowM.Name = "txtNowM"
		Me.txtNowM.Size = New System.Drawing.Size(154, 21)
		Me.txtNowM.TabIndex = 22
		Me.txtNowM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtTodayM
		'
		Me.txtTodayM.BackColor = System.Drawing.Color.White
		Me.txtTodayM.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtTodayM.ForeColor = System.Drawing.Color.Black
		Me.txtTodayM.Location = New System.Drawing.Point(82, 204)
		Me.txtTodayM.Multiline = True
		Me.txtTodayM.Name = "txtTodayM"
		Me.txtTodayM.Size = New System.Drawing.Size(154, 21)
		Me.txtTodayM.TabIndex = 21
		Me.txtTodayM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtTotalm
		'
		Me.txtTotalm.BackColor = System.Drawing.Color.White
		Me.txtTotalm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtTotalm.ForeColor = System.Drawing.Color.Black
		Me.txtTotalm.Location = New System.Drawing.Point(82, 182)
		Me.txtTotalm.Multiline = True
		Me.txtTotalm.Name = "txtTotalm"
		Me.txtTotalm.Size = New System.Drawing.Size(154, 21)
		Me.txtTotalm.TabIndex = 19
		Me.txtTotalm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtInprice
		'
		Me.txtInprice.BackColor = System.Drawing.Color.White
		Me.txtInprice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtInprice.ForeColor = System.Drawing.Color.Black
		Me.txtInprice.Location = New System.Drawing.Point(73, 74)
		Me.txtInprice.Multiline = True
		Me.txtInprice.Name = "txtInprice"
		Me.txtInprice.Size = New System.Drawing.Size(111, 21)
		Me.txtInprice.TabIndex = 5
		Me.txtInprice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'pnlProduct
		'
		Me.pnlProduct.BackColor = System.Drawing.Color.White
		Me.pnlProduct.Controls.Add(Me.Label74)
		Me.pnlProduct.Controls.Add(Me.Panel82)
		Me.pnlProduct.Controls.Add(Me.btnPclose)
		Me.pnlProduct.Controls.Add(Me.PnlChoSungPro)
		Me.pnlProduct.Location = New System.Drawing.Point(734, 302)
		Me.pnlProduct.Name = "pnlProduct"
		Me.pnlProduct.Size = New System.Drawing.Size(240, 298)
		Me.pnlProduct.Visible = False
		'
		'Label74
		'
		Me.Label74.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.Label74.ForeColor = System.Drawing.Color.Blue
		Me.Label74.Location = New System.Drawing.Point(9, 275)
		Me.Label74.Name = "Label74"
		Me.Label74.Size = New System.Drawing.Size(156, 17)
		Me.Label74.Text = "*검색된 내역 선택[클릭]"
		'
		'Panel82
		'
		Me.Panel82.BackColor = System.Drawing.Color.Teal
		Me.Panel82.Controls.Add(Me.DGProduct)
		Me.Panel82.Location = New System.Drawing.Point(4, 47)
		Me.Panel82.Name = "Panel82"
		Me.Panel82.Size = New System.Drawing.Size(232, 223)
		'
		'DGProduct
		'
		Me.DGProduct.BackgroundColor = System.Drawing.Color.White
		Me.DGProduct.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
		Me.DGProduct.Location = New System.Drawing.Point(2, 2)
		Me.DGProduct.Name = "DGProduct"
		Me.DGProduct.RowHeadersVisible = False
		Me.DGProduct.Size = New System.Drawing.Size(228, 219)
		Me.DGProduct.TabIndex = 1
		'
		'btnPclose
		'
		Me.btnPclose.BackColor = System.Drawing.Color.LightSteelBlue
		Me.btnPclose.ForeColor = System.Drawing.Color.Black
		Me.btnPclose.Location = New System.Drawing.Point(181, 272)
		Me.btnPclose.Name = "btnPclose"
		Me.btnPclose.Size = New System.Drawing.Size(54, 21)
		Me.btnPclose.TabIndex = 1
		Me.btnPclose.Text = "닫기"
		'
		'PnlChoSungPro
		'
		Me.PnlChoSungPro.BackColor = System.Drawing.Color.White
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro14)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro13)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro12)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro11)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro10)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro09)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro08)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro07)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro06)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro05)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro04)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro03)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro02)
		Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro01)
		Me.PnlChoSungPro.Location = New System.Drawing.Point(4, 26)
		Me.PnlChoSungPro.Name = "PnlChoSungPro"
		Me.PnlChoSungPro.Size = New System.Drawing.Size(232, 22)
		'
		'BtnStrPro14
		'
		Me.BtnStrPro14.Location = New System.Drawing.Point(212, 2)
		Me.BtnStrPro14.Name = "BtnStrPro14"
		Me.BtnStrPro14.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro14.TabIndex = 36
		Me.BtnStrPro14.Text = "ㅎ"
		'
		'BtnStrPro13
		'
		Me.BtnStrPro13.Location = New System.Drawing.Point(196, 2)
		Me.BtnStrPro13.Name = "BtnStrPro13"
		Me.BtnStrPro13.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro13.TabIndex = 35
		Me.BtnStrPro13.Text = "ㅍ"
		'
		'BtnStrPro12
		'
		Me.BtnStrPro12.Location = New System.Drawing.Point(180, 2)
		Me.BtnStrPro12.Name = "BtnStrPro12"
		Me.BtnStrPro12.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro12.TabIndex = 34
		Me.BtnStrPro12.Text = "ㅌ"
		'
		'BtnStrPro11
		'
		Me.BtnStrPro11.Location = New System.Drawing.Point(164, 2)
		Me.BtnStrPro11.Name = "BtnStrPro11"
		Me.BtnStrPro11.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro11.TabIndex = 33
		Me.BtnStrPro11.Text = "ㅋ"
		'
		'BtnStrPro10
		'
		Me.BtnStrPro10.Location = New System.Drawing.Point(148, 2)
		Me.BtnStrPro10.Name = "BtnStrPro10"
		Me.BtnStrPro10.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro10.TabIndex = 32
		Me.BtnStrPro10.Text = "ㅊ"
		'
		'BtnStrPro09
		'
		Me.BtnStrPro09.Location = New System.Drawing.Point(132, 2)
		Me.BtnStrPro09.Name = "BtnStrPro09"
		Me.BtnStrPro09.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro09.TabIndex = 31
		Me.BtnStrPro09.Text = "ㅈ"
		'
		'BtnStrPro08
		'
		Me.BtnStrPro08.Location = New System.Drawing.Point(116, 2)
		Me.BtnStrPro08.Name = "BtnStrPro08"
		Me.BtnStrPro08.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro08.TabIndex = 30
		Me.BtnStrPro08.Text = "ㅇ"
		'
		'BtnStrPro07
		'
		Me.BtnStrPro07.Location = New System.Drawing.Point(100, 2)
		Me.BtnStrPro07.Name = "BtnStrPro07"
		Me.BtnStrPro07.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro07.TabIndex = 29
		Me.BtnStrPro07.Text = "ㅅ"
		'
		'BtnStrPro06
		'
		Me.BtnStrPro06.Location = New System.Drawing.Point(84, 2)
		Me.BtnStrPro06.Name = "BtnStrPro06"
		Me.BtnStrPro06.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro06.TabIndex = 28
		Me.BtnStrPro06.Text = "ㅂ"
		'
		'BtnStrPro05
		'
		Me.BtnStrPro05.Location = New System.Drawing.Point(68, 2)
		Me.BtnStrPro05.Name = "BtnStrPro05"
		Me.BtnStrPro05.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro05.TabIndex = 27
		Me.BtnStrPro05.Text = "ㅁ"
		'
		'BtnStrPro04
		'
		Me.BtnStrPro04.Location = New System.Drawing.Point(52, 2)
		Me.BtnStrPro04.Name = "BtnStrPro04"
		Me.BtnStrPro04.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro04.TabIndex = 26
		Me.BtnStrPro04.Text = "ㄹ"
		'
		'BtnStrPro03
		'
		Me.BtnStrPro03.Location = New System.Drawing.Point(36, 2)
		Me.BtnStrPro03.Name = "BtnStrPro03"
		Me.BtnStrPro03.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro03.TabIndex = 25
		Me.BtnStrPro03.Text = "ㄷ"
		'
		'BtnStrPro02
		'
		Me.BtnStrPro02.Location = New System.Drawing.Point(20, 2)
		Me.BtnStrPro02.Name = "BtnStrPro02"
		Me.BtnStrPro02.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro02.TabIndex = 24
		Me.BtnStrPro02.Text = "ㄴ"
		'
		'BtnStrPro01
		'
		Me.BtnStrPro01.Location = New System.Drawing.Point(4, 2)
		Me.BtnStrPro01.Name = "BtnStrPro01"
		Me.BtnStrPro01.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrPro01.TabIndex = 23
		Me.BtnStrPro01.Text = "ㄱ"
		'
		'pnlCustomer
		'
		Me.pnlCustomer.BackColor = System.Drawing.Color.White
		Me.pnlCustomer.Controls.Add(Me.chkAlias)
		Me.pnlCustomer.Controls.Add(Me.Label73)
		Me.pnlCustomer.Controls.Add(Me.Panel80)
		Me.pnlCustomer.Controls.Add(Me.btnCclose)
		Me.pnlCustomer.Controls.Add(Me.PnlChoSung)
		Me.pnlCustomer.Location = New System.Drawing.Point(247, 0)
		Me.pnlCustomer.Name = "pnlCustomer"
		Me.pnlCustomer.Size = New System.Drawing.Size(240, 298)
		Me.pnlCustomer.Visible = False
		'
		'chkAlias
		'
		Me.chkAlias.Location = New System.Drawing.Point(113, 272)
		Me.chkAlias.Name = "chkAlias"
		Me.chkAlias.Size = New System.Drawing.Size(66, 20)
		Me.chkAlias.TabIndex = 4
		Me.chkAlias.Text = "약칭"
		Me.chkAlias.Visible = False
		'
		'Label73
		'
		Me.Label73.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.Label73.ForeColor = System.Drawing.Color.Blue
		Me.Label73.Location = New System.Drawing.Point(9, 275)
		Me.Label73.Name = "Label73"
		Me.Label73.Size = New System.Drawing.Size(111, 18)
		Me.Label73.Text = "*내역 선택[클릭]"
		'
		'Panel80
		'
		Me.Panel80.BackColor = System.Drawing.Color.Teal
		Me.Panel80.Controls.Add(Me.DGCustomer)
		Me.Panel80.Location = New System.Drawing.Point(4, 47)
		Me.Panel80.Name = "Panel80"
		Me.Panel80.Size = New System.Drawing.Size(232, 222)
		'
		'DGCustomer
		'
		Me.DGCustomer.BackgroundColor = System.Drawing.Color.White
		Me.DGCustomer.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
		Me.DGCustomer.Location = New System.Drawing.Point(2, 2)
		Me.DGCustomer.Name = "DGCustomer"
		Me.DGCustomer.Size = New System.Drawing.Size(228, 218)
		Me.DGCustomer.TabIndex = 1
		'
		'btnCclose
		'
		Me.btnCclose.BackColor = System.Drawing.Color.LightSteelBlue
		Me.btnCclose.ForeColor = System.Drawing.Color.Black
		Me.btnCclose.Location = New System.Drawing.Point(181, 272)
		Me.btnCclose.Name = "btnCclose"
		Me.btnCclose.Size = New System.Drawing.Size(54, 21)
		Me.btnCclose.TabIndex = 1
		Me.btnCclose.Text = "닫기"
		'
		'PnlChoSung
		'
		Me.PnlChoSung.BackColor = System.Drawing.Color.White
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus14)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus13)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus12)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus11)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus10)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus09)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus08)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus07)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus06)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus05)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus04)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus03)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus02)
		Me.PnlChoSung.Controls.Add(Me.BtnStrCus01)
		Me.PnlChoSung.Location = New System.Drawing.Point(4, 26)
		Me.PnlChoSung.Name = "PnlChoSung"
		Me.PnlChoSung.Size = New System.Drawing.Size(232, 22)
		'
		'BtnStrCus14
		'
		Me.BtnStrCus14.Location = New System.Drawing.Point(212, 2)
		Me.BtnStrCus14.Name = "BtnStrCus14"
		Me.BtnStrCus14.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus14.TabIndex = 36
		Me.BtnStrCus14.Text = "ㅎ"
		'
		'BtnStrCus13
		'
		Me.BtnStrCus13.Location = New System.Drawing.Point(196, 2)
		Me.BtnStrCus13.Name = "BtnStrCus13"
		Me.BtnStrCus13.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus13.TabIndex = 35
		Me.BtnStrCus13.Text = "ㅍ"
		'
		'BtnStrCus12
		'
		Me.BtnStrCus12.Location = New System.Drawing.Point(180, 2)
		Me.BtnStrCus12.Name = "BtnStrCus12"
		Me.BtnStrCus12.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus12.TabIndex = 34
		Me.BtnStrCus12.Text = "ㅌ"
		'
		'BtnStrCus11
		'
		Me.BtnStrCus11.Location = New System.Drawing.Point(164, 2)
		Me.BtnStrCus11.Name = "BtnStrCus11"
		Me.BtnStrCus11.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus11.TabIndex = 33
		Me.BtnStrCus11.Text = "ㅋ"
		'
		'BtnStrCus10
		'
		Me.BtnStrCus10.Location = New System.Drawing.Point(148, 2)
		Me.BtnStrCus10.Name = "BtnStrCus10"
		Me.BtnStrCus10.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus10.TabIndex = 32
		Me.BtnStrCus10.Text = "ㅊ"
		'
		'BtnStrCus09
		'
		Me.BtnStrCus09.Location = New System.Drawing.Point(132, 2)
		Me.BtnStrCus09.Name = "BtnStrCus09"
		Me.BtnStrCus09.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus09.TabIndex = 31
		Me.BtnStrCus09.Text = "ㅈ"
		'
		'BtnStrCus08
		'
		Me.BtnStrCus08.Location = New System.Drawing.Point(116, 2)
		Me.BtnStrCus08.Name = "BtnStrCus08"
		Me.BtnStrCus08.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus08.TabIndex = 30
		Me.BtnStrCus08.Text = "ㅇ"
		'
		'BtnStrCus07
		'
		Me.BtnStrCus07.Location = New System.Drawing.Point(100, 2)
		Me.BtnStrCus07.Name = "BtnStrCus07"
		Me.BtnStrCus07.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus07.TabIndex = 29
		Me.BtnStrCus07.Text = "ㅅ"
		'
		'BtnStrCus06
		'
		Me.BtnStrCus06.Location = New System.Drawing.Point(84, 2)
		Me.BtnStrCus06.Name = "BtnStrCus06"
		Me.BtnStrCus06.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus06.TabIndex = 28
		Me.BtnStrCus06.Text = "ㅂ"
		'
		'BtnStrCus05
		'
		Me.BtnStrCus05.Location = New System.Drawing.Point(68, 2)
		Me.BtnStrCus05.Name = "BtnStrCus05"
		Me.BtnStrCus05.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus05.TabIndex = 27
		Me.BtnStrCus05.Text = "ㅁ"
		'
		'BtnStrCus04
		'
		Me.BtnStrCus04.Location = New System.Drawing.Point(52, 2)
		Me.BtnStrCus04.Name = "BtnStrCus04"
		Me.BtnStrCus04.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus04.TabIndex = 26
		Me.BtnStrCus04.Text = "ㄹ"
		'
		'BtnStrCus03
		'
		Me.BtnStrCus03.Location = New System.Drawing.Point(36, 2)
		Me.BtnStrCus03.Name = "BtnStrCus03"
		Me.BtnStrCus03.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus03.TabIndex = 25
		Me.BtnStrCus03.Text = "ㄷ"
		'
		'BtnStrCus02
		'
		Me.BtnStrCus02.Location = New System.Drawing.Point(20, 2)
		Me.BtnStrCus02.Name = "BtnStrCus02"
		Me.BtnStrCus02.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus02.TabIndex = 24
		Me.BtnStrCus02.Text = "ㄴ"
		'
		'BtnStrCus01
		'
		Me.BtnStrCus01.Location = New System.Drawing.Point(4, 2)
		Me.BtnStrCus01.Name = "BtnStrCus01"
		Me.BtnStrCus01.Size = New System.Drawing.Size(16, 18)
		Me.BtnStrCus01.TabIndex = 23
		Me.BtnStrCus01.Text = "ㄱ"
		'
		'PnlDel
		'
		Me.PnlDel.BackColor = System.Drawing.Color.White
		Me.PnlDel.Controls.Add(Me.PicDel)
		Me.PnlDel.Location = New System.Drawing.Point(751, 62)
		Me.PnlDel.Name = "PnlDel"
		Me.PnlDel.Size = New System.Drawing.Size(150, 42)
		Me.PnlDel.Visible = False
		'
		'PicDel
		'
		Me.PicDel.Image = CType(resources.GetObject("PicDel.Image"), System.Drawing.Image)
		Me.PicDel.Location = New System.Drawing.Point(0, 0)
		Me.PicDel.Name = "PicDel"
		Me.PicDel.Size = New System.Drawing.Size(150, 42)
		Me.PicDel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		'
		'PnlSave
		'
		Me.PnlSave.BackColor = System.Drawing.Color.White
		Me.PnlSave.Controls.Add(Me.PicSave)
		Me.PnlSave.Location = New System.Drawing.Point(751, 110)
		Me.PnlSave.Name = "PnlSave"
		Me.PnlSave.Size = New System.Drawing.Size(150, 42)
		Me.PnlSave.Visible = False
		'
		'PicSave
		'
		Me.PicSave.BackColor = System.Drawing.Color.Transparent
		Me.PicSave.Image = CType(resources.GetObject("PicSave.Image"), System.Drawing.Image)
		Me.PicSave.Location = New System.Drawing.Point(0, 0)
		Me.PicSave.Name = "PicSave"
		Me.PicSave.Size = New System.Drawing.Size(150, 42)
		Me.PicSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		'
		'PnlMultyPro
		'
		Me.PnlMultyPro.BackColor = System.Drawing.Color.White
		Me.PnlMultyPro.Controls.Add(Me.BtnTxtClear6)
		Me.PnlMultyPro.Controls.Add(Me.BtnSelMul)
		Me.PnlMultyPro.Controls.Add(Me.TxtLocation)
		Me.PnlMultyPro.Controls.Add(Me.Label27)
		Me.PnlMultyPro.Controls.Add(Me.BtnAllSale)
		Me.PnlMultyPro.Controls.Add(Me.Panel3)
		Me.PnlMultyPro.Controls.Add(Me.BtnMultyClose)
		Me.PnlMultyPro.Location = New System.Drawing.Point(3, 302)
		Me.PnlMultyPro.Name = "PnlMultyPro"
		Me.PnlMultyPro.Size = New System.Drawing.Size(240, 298)
		Me.PnlMultyPro.Visible = False
		'
		'BtnTxtClear6
		'
		Me.BtnTxtClear6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.BtnTxtClear6.ForeColor = System.Drawing.Color.Red
		Me.BtnTxtClear6.Location = New System.Drawing.Point(164, 28)
		Me.BtnTxtClear6.Name = "BtnTxtClear6"
		Me.BtnTxtClear6.Size = New System.Drawing.Size(15, 21)
		Me.BtnTxtClear6.TabIndex = 101
		Me.BtnTxtClear6.Text = "C"
		'
		'BtnSelMul
		'
		Me.BtnSelMul.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnSelMul.ForeColor = System.Drawing.Color.Black
		Me.BtnSelMul.Location = New System.Drawing.Point(181, 28)
		Me.BtnSelMul.Name = "BtnSelMul"
		Me.BtnSelMul.Size = New System.Drawing.Size(54, 21)
		Me.BtnSelMul.TabIndex = 10
		Me.BtnSelMul.Text = "조회"
		'
		'TxtLocation
		'
		Me.TxtLocation.BackColor = System.Drawing.Color.White
		Me.TxtLocation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtLocation.ForeColor = System.Drawing.Color.Black
		Me.TxtLocation.Location = New System.Drawing.Point(62, 28)
		Me.TxtLocation.Name = "TxtLocation"
		Me.TxtLocation.Size = New System.Drawing.Size(100, 21)
		Me.TxtLocation.TabIndex = 9
		'
		'Label27
		'
		Me.Label27.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.Label27.Location = New System.Drawing.Point(7, 31)
		Me.Label27.Name = "Label27"
		Me.Label27.Size = New System.Drawing.Size(63, 15)
		Me.Label27.Text = "적재위치:"
		'
		'BtnAllSale
		'
		Me.BtnAllSale.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnAllSale.ForeColor = System.Drawing.Color.Black
		Me.BtnAllSale.Location = New System.Drawing.Point(103, 272)
		Me.BtnAllSale.Name = "BtnAllSale"
		Me.BtnAllSale.Size = New System.Drawing.Size(76, 21)
		Me.BtnAllSale.TabIndex = 5
		Me.BtnAllSale.Text = "다중처리"
		'
		'Panel3
		'
		Me.Panel3.BackColor = System.Drawing.Color.Teal
		Me.Panel3.Controls.Add(Me.DGMultyPro)
		Me.Panel3.Location = New System.Drawing.Point(4, 51)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(232, 219)
		'
		'DGMultyPro
		'
		Me.DGMultyPro.BackgroundColor = System.Drawing.Color.White
		Me.DGMultyPro.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
		Me.DGMultyPro.Location = New System.Drawing.Point(2, 2)
		Me.DGMultyPro.Name = "DGMultyPro"
		Me.DGMultyPro.Size = New System.Drawing.Size(228, 215)
		Me.DGMultyPro.TabIndex = 1
		'
		'BtnMultyClose
		'
		Me.BtnMultyClose.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnMultyClose.ForeColor = System.Drawing.Color.Black
		Me.BtnMultyClose.Location = New System.Drawing.Point(181, 272)
		Me.BtnMultyClose.Name = "BtnMultyClose"
		Me.BtnMultyClose.Size = New System.Drawing.Size(54, 21)
		Me.BtnMultyClose.TabIndex = 1
		Me.BtnMultyClose.Text = "닫기"
		'
		'PnlPayment
		'
		Me.PnlPayment.BackColor = System.Drawing.Color.White
		Me.PnlPayment.Controls.Add(Me.CmbBank2)
		Me.PnlPayment.Controls.Add(Me.Panel12)
		Me.PnlPayment.Controls.Add(Me.Panel20)
		Me.PnlPayment.Controls.Add(Me.Panel35)
		Me.PnlPayment.Controls.Add(Me.Panel37)
		Me.PnlPayment.Controls.Add(Me.CmbCard2)
		Me.PnlPayment.Controls.Add(Me.CmbCashType2)
		Me.PnlPayment.Controls.Add(Me.Panel16)
		Me.PnlPayment.Controls.Add(Me.Panel18)
		Me.PnlPayment.Controls.Add(Me.Panel30)
		Me.PnlPayment.Controls.Add(Me.Panel32)
		Me.PnlPayment.Controls.Add(Me.TxtMibulM)
		Me.PnlPayment.Controls.Add(Me.TxtPayDC)
		Me.PnlPayment.Controls.Add(Me.TxtPayCus)
		Me.PnlPayment.Controls.Add(Me.Panel14)
		Me.PnlPayment.Controls.Add(Me.BtnPayDel)
		Me.PnlPayment.Controls.Add(Me.BtnPaySave)
		Me.PnlPayment.Controls.Add(Me.BtnPayClose)
		Me.PnlPayment.Controls.Add(Me.TxtTodayMibul)
		Me.PnlPayment.Controls.Add(Me.TxtTodayPay)
		Me.PnlPayment.Controls.Add(Me.TxtTotalPay)
		Me.PnlPayment.Controls.Add(Me.TxtPayPrice)
		Me.PnlPayment.Location = New System.Drawing.Point(492, 302)
		Me.PnlPayment.Name = "PnlPayment"
		Me.PnlPayment.Size = New System.Drawing.Size(240, 298)
		Me.PnlPayment.Visible = False
		'
		'CmbBank2
		'
		Me.CmbBank2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.CmbBank2.Location = New System.Drawing.Point(133, 30)
		Me.CmbBank2.Name = "CmbBank2"
		Me.CmbBank2.Size = New System.Drawing.Size(104, 21)
		Me.CmbBank2.TabIndex = 173
		Me.CmbBank2.Visible = False
		'
		'Panel12
		'
		Me.Panel12.BackColor = System.Drawing.Color.Black
		Me.Panel12.Controls.Add(Me.Panel13)
		Me.Panel12.Location = New System.Drawing.Point(5, 96)
		Me.Panel12.Name = "Panel12"
		Me.Panel12.Size = New System.Drawing.Size(66, 21)
		'
		'Panel13
		'
		Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel13.Controls.Add(Me.Label10)
		Me.Panel13.Location = New System.Drawing.Point(1, 1)
		Me.Panel13.Name = "Panel13"
		Me.Panel13.Size = New System.Drawing.Size(64, 19)
		'
		'Label10
		'
		Me.Label10.ForeColor = System.Drawing.Color.Black
		Me.Label10.Location = New System.Drawing.Point(2, 2)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(58, 14)
		Me.Label10.Text = "할인액"
		'
		'Panel20
		'
		Me.Panel20.BackColor = System.Drawing.Color.Black
		Me.Panel20.Controls.Add(Me.Panel34)
		Me.Panel20.Location = New System.Drawing.Point(5, 74)
		Me.Panel20.Name = "Panel20"
		Me.Panel20.Size = New System.Drawing.Size(66, 21)
		'
		'Panel34
		'
		Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel34.Controls.Add(Me.Label11)
		Me.Panel34.Location = New System.Drawing.Point(1, 1)
		Me.Panel34.Name = "Panel34"
		Me.Panel34.Size = New System.Drawing.Size(64, 19)
		'
		'Label11
		'
		Me.Label11.ForeColor = System.Drawing.Color.Black
		Me.Label11.Location = New System.Drawing.Point(2, 2)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(58, 14)
		Me.Label11.Text = "출금액"
		'
		'Panel35
		'
		Me.Panel35.BackColor = System.Drawing.Color.Black
		Me.Panel35.Controls.Add(Me.Panel36)
		Me.Panel35.Location = New System.Drawing.Point(5, 52)
		Me.Panel35.Name = "Panel35"
		Me.Panel35.Size = New System.Drawing.Size(66, 21)
		'
		'Panel36
		'
		Me.Panel36.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel36.Controls.Add(Me.Label19)
		Me.Panel36.Location = New System.Drawing.Point(1, 1)
		Me.Panel36.Name = "Panel36"
		Me.Panel36.Size = New System.Drawing.Size(64, 19)
		'
		'Label19
		'
		Me.Label19.ForeColor = System.Drawing.Color.Black
		Me.Label19.Location = New System.Drawing.Point(2, 2)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(58, 14)
		Me.Label19.Text = "거래처명"
		'
		'Panel37
		'
		Me.Panel37.BackColor = System.Drawing.Color.Black
		Me.Panel37.Controls.Add(Me.Panel38)
		Me.Panel37.Location = New System.Drawing.Point(5, 30)
		Me.Panel37.Name = "Panel37"
		Me.Panel37.Size = New System.Drawing.Size(66, 21)
		'
		'Panel38
		'
		Me.Panel38.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel38.Controls.Add(Me.Label26)
		Me.Panel38.Location = New System.Drawing.Point(1, 1)
		Me.Panel38.Name = "Panel38"
		Me.Panel38.Size = New System.Drawing.Size(64, 19)
		'
		'Label26
		'
		Me.Label26.ForeColor = System.Drawing.Color.Black
		Me.Label26.Location = New System.Drawing.Point(2, 2)
		Me.Label26.Name = "Label26"
		Me.Label26.Size = New System.Drawing.Size(58, 14)
		Me.Label26.Text = "결제방법"
		'
		'CmbCard2
		'
		Me.CmbCard2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.CmbCard2.Location = New System.Drawing.Point(133, 30)
		Me.CmbCard2.Name = "CmbCard2"
		Me.CmbCard2.Size = New System.Drawing.Size(104, 21)
		Me.CmbCard2.TabIndex = 163
		Me.CmbCard2.Visible = False
		'
		'CmbCashType2
		'
		Me.CmbCashType2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.CmbCashType2.Location = New System.Drawing.Point(73, 30)
		Me.CmbCashType2.Name = "CmbCashType2"
		Me.CmbCashType2.Size = New System.Drawing.Size(60, 21)
		Me.CmbCashType2.TabIndex = 162
		'
		'Panel16
		'
		Me.Panel16.BackColor = System.Drawing.Color.Black
		Me.Panel16.Controls.Add(Me.Panel17)
		Me.Panel16.Location = New System.Drawing.Point(4, 248)
		Me.Panel16.Name = "Panel16"
		Me.Panel16.Size = New System.Drawing.Size(76, 21)
		'
		'Panel17
		'
		Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Panel17.Controls.Add(Me.Label13)
		Me.Panel17.Location = New System.Drawing.Point(1, 1)
		Me.Panel17.Name = "Panel17"
		Me.Panel17.Size = New System.Drawing.Size(74, 19)
		'
		'Label13
		'
		Me.Label13.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Label13.ForeColor = System.Drawing.Color.Black
		Me.Label13.Location = New System.Drawing.Point(8, 2)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(66, 14)
		Me.Label13.Text = "현미불액"
		'
		'Panel18
		'
		Me.Panel18.BackColor = System.Drawing.Color.Black
		Me.Panel18.Controls.Add(Me.Panel19)
		Me.Panel18.Location = New System.Drawing.Point(4, 204)
		Me.Panel18.Name = "Panel18"
		Me.Panel18.Size = New System.Drawing.Size(76, 21)
		'
		'Panel19
		'
		Me.Panel19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Panel19.Controls.Add(Me.Label14)
		Me.Panel19.Location = New System.Drawing.Point(1, 1)
		Me.Panel19.Name = "Panel19"
		Me.Panel19.Size = New System.Drawing.Size(74, 19)
		'
		'Label14
		'
		Me.Label14.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Label14.ForeColor = System.Drawing.Color.Black
		Me.Label14.Location = New System.Drawing.Point(8, 2)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(66, 14)
		Me.Label14.Text = "당일출금"
		'
		'Panel30
		'
		Me.Panel30.BackColor = System.Drawing.Color.Black
		Me.Panel30.Controls.Add(Me.Panel31)
		Me.Panel30.Location = New System.Drawing.Point(4, 226)
		Me.Panel30.Name = "Panel30"
		Me.Panel30.Size = New System.Drawing.Size(76, 21)
		'
		'Panel31
		'
		Me.Panel31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Panel31.Controls.Add(Me.Label15)
		Me.Panel31.Location = New System.Drawing.Point(1, 1)
		Me.Panel31.Name = "Panel31"
		Me.Panel31.Size = New System.Drawing.Size(74, 19)
		'
		'Label15
		'
		Me.Label15.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Label15.ForeColor = System.Drawing.Color.Black
		Me.Label15.Location = New System.Drawing.Point(8, 2)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(66, 14)
		Me.Label15.Text = "전미불액"
		'
		'Panel32
		'
		Me.Panel32.BackColor = System.Drawing.Color.Black
		Me.Panel32.Controls.Add(Me.Panel33)
		Me.Panel32.Location = New System.Drawing.Point(4, 182)
		Me.Panel32.Name = "Panel32"
		Me.Panel32.Size = New System.Drawing.Size(76, 21)
		'
		'Panel33
		'
		Me.Panel33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Panel33.Controls.Add(Me.Label16)
		Me.Panel33.Location = New System.Drawing.Point(1, 1)
		Me.Panel33.Name = "Panel33"
		Me.Panel33.Size = New System.Drawing.Size(74, 19)
		'
		'Label16
		'
		Me.Label16.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Label16.ForeColor = System.Drawing.Color.Black
		Me.Label16.Location = New System.Drawing.Point(8, 2)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(66, 14)
		Me.Label16.Text = "총합계액"
		'
		'TxtMibulM
		'
		Me.TxtMibulM.BackColor = System.Drawing.Color.White
		Me.TxtMibulM.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtMibulM.ForeColor = System.Drawing.Color.Black
		Me.TxtMibulM.Location = New System.Drawing.Point(82, 226)
		Me.TxtMibulM.Multiline = True
		Me.TxtMibulM.Name = "TxtMibulM"
		Me.TxtMibulM.Size = New System.Drawing.Size(154, 21)
		Me.TxtMibulM.TabIndex = 20
		Me.TxtMibulM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TxtPayDC
		'
		Me.TxtPayDC.BackColor = System.Drawing.Color.White
		Me.TxtPayDC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtPayDC.ForeColor = System.Drawing.Color.Black
		Me.TxtPayDC.Location = New System.Drawing.Point(73, 96)
		Me.TxtPayDC.Multiline = True
		Me.TxtPayDC.Name = "TxtPayDC"
		Me.TxtPayDC.Size = New System.Drawing.Size(118, 21)
		Me.TxtPayDC.TabIndex = 61
		Me.TxtPayDC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TxtPayCus
		'
		Me.TxtPayCus.BackColor = System.Drawing.Color.White
		Me.TxtPayCus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtPayCus.ForeColor = System.Drawing.Color.Black
		Me.TxtPayCus.Location = New System.Drawing.Point(73, 52)
		Me.TxtPayCus.Name = "TxtPayCus"
		Me.TxtPayCus.Size = New System.Drawing.Size(162, 21)
		Me.TxtPayCus.TabIndex = 52
		'
		'Panel14
		'
		Me.Panel14.BackColor = System.Drawing.Color.Teal
		Me.Panel14.Controls.Add(Me.DGPayment)
		Me.Panel14.Location = New System.Drawing.Point(4, 119)
		Me.Panel14.Name = "Panel14"
		Me.Panel14.Size = New System.Drawing.Size(232, 61)
		'
		'DGPayment
		'
		Me.DGPayment.BackgroundColor = System.Drawing.Color.White
		Me.DGPayment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
		Me.DGPayment.Location = New System.Drawing.Point(2, 2)
		Me.DGPayment.Name = "DGPayment"
		Me.DGPayment.Size = New System.Drawing.Size(228, 57)
		Me.DGPayment.TabIndex = 3
		'
		'BtnPayDel
		'
		Me.BtnPayDel.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnPayDel.ForeColor = System.Drawing.Color.Black
		Me.BtnPayDel.Location = New System.Drawing.Point(124, 272)
		Me.BtnPayDel.Name = "BtnPayDel"
		Me.BtnPayDel.Size = New System.Drawing.Size(54, 21)
		Me.BtnPayDel.TabIndex = 43
		Me.BtnPayDel.Text = "삭제"
		'
		'BtnPaySave
		'
		Me.BtnPaySave.BackColor = System.Drawing.Color.SkyBlue
		Me.BtnPaySave.ForeColor = System.Drawing.Color.Black
		Me.BtnPaySave.Location = New System.Drawing.Point(193, 74)
		Me.BtnPaySave.Name = "BtnPaySave"
		Me.BtnPaySave.Size = New System.Drawing.Size(43, 43)
		Me.BtnPaySave.TabIndex = 36
		Me.BtnPaySave.Text = "출금"
		'
		'BtnPayClose
		'
		Me.BtnPayClose.BackColor = System.Drawing.Color.LightSteelBlue
		Me.BtnPayClose.ForeColor = System.Drawing.Color.Black
		Me.BtnPayClose.Location = New System.Drawing.Point(181, 272)
		Me.BtnPayClose.Name = "BtnPayClose"
		Me.BtnPayClose.Size = New System.Drawing.Size(54, 21)
		Me.BtnPayClose.TabIndex = 35
		Me.BtnPayClose.Text = "닫기"
		'
		'TxtTodayMibul
		'
		Me.TxtTodayMibul.BackColor = System.Drawing.Color.White
		Me.TxtTodayMibul.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtTodayMibul.ForeColor = System.Drawing.Color.Black
		Me.TxtTodayMibul.Location = New System.Drawing.Point(82, 248)
		Me.TxtTodayMibul.Multiline = True
		Me.TxtTodayMibul.Name = "TxtTodayMibul"
		Me.TxtTodayMibul.Size = New System.Drawing.Size(154, 21)
		Me.TxtTodayMibul.TabIndex = 22
		Me.TxtTodayMibul.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TxtTodayPay
		'
		Me.TxtTodayPay.BackColor = System.Drawing.Color.White
		Me.TxtTodayPay.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtTodayPay.ForeColor = System.Drawing.Color.Black
		Me.TxtTodayPay.Location = New System.Drawing.Point(82, 204)
		Me.TxtTodayPay.Multiline = True
		Me.TxtTodayPay.Name = "TxtTodayPay"
		Me.TxtTodayPay.Size = New System.Drawing.Size(154, 21)
		Me.TxtTodayPay.TabIndex = 21
		Me.TxtTodayPay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TxtTotalPay
		'
		Me.TxtTotalPay.BackColor = System.Drawing.Color.White
		Me.TxtTotalPay.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtTotalPay.ForeColor = System.Drawing.Color.Black
		Me.TxtTotalPay.Location = New System.Drawing.Point(82, 182)
		Me.TxtTotalPay.Multiline = True
		Me.TxtTotalPay.Name = "TxtTotalPay"
		Me.TxtTotalPay.Size = New System.Drawing.Size(154, 21)
		Me.TxtTotalPay.TabIndex = 19
		Me.TxtTotalPay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TxtPayPrice
		'
		Me.TxtPayPrice.BackColor = System.Drawing.Color.White
		Me.TxtPayPrice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.TxtPayPrice.ForeColor = System.Drawing.Color.Black
		Me.TxtPayPrice.Location = New System.Drawing.Point(73, 74)
		Me.TxtPayPrice.Multiline = True
		Me.TxtPayPrice.Name = "TxtPayPrice"
		Me.TxtPayPrice.Size = New System.Drawing.Size(118, 21)
		Me.TxtPayPrice.TabIndex = 5
		Me.TxtPayPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'PnlChoSel
		'
		Me.PnlChoSel.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.PnlChoSel.Controls.Add(Me.BtnChosung12)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung08)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung04)
		Me.PnlChoSel.Controls.Add(Me.BtnChosungClose)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung14)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung13)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung11)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung10)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung09)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung07)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung06)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung05)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung03)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung02)
		Me.PnlChoSel.Controls.Add(Me.BtnChosung01)
		Me.PnlChoSel.Location = New System.Drawing.Point(1009, 52)
		Me.PnlChoSel.Name = "PnlChoSel"
		Me.PnlChoSel.Size = New System.Drawing.Size(193, 193)
		Me.PnlChoSel.Visible = False
		'
		'BtnChosung12
		'
		Me.BtnChosung12.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung12.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung12.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung12.Location = New System.Drawing.Point(144, 97)
		Me.BtnChosung12.Name = "BtnChosung12"
		Me.BtnChosung12.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung12.TabIndex = 67
		Me.BtnChosung12.Text = "ㅌ"
		'
		'BtnChosung08
		'
		Me.BtnChosung08.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung08.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung08.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung08.Location = New System.Drawing.Point(144, 50)
		Me.BtnChosung08.Name = "BtnChosung08"
		Me.BtnChosung08.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung08.TabIndex = 66
		Me.BtnChosung08.Text = "ㅇ"
		'
		'BtnChosung04
		'
		Me.BtnChosung04.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung04.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung04.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung04.Location = New System.Drawing.Point(144, 3)
		Me.BtnChosung04.Name = "BtnChosung04"
		Me.BtnChosung04.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung04.TabIndex = 65
		Me.BtnChosung04.Text = "ㄹ"
		'
		'BtnChosungClose
		'
		Me.BtnChosungClose.BackColor = System.Drawing.Color.MistyRose
		Me.BtnChosungClose.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosungClose.ForeColor = System.Drawing.Color.Red
		Me.BtnChosungClose.Location = New System.Drawing.Point(97, 144)
		Me.BtnChosungClose.Name = "BtnChosungClose"
		Me.BtnChosungClose.Size = New System.Drawing.Size(93, 46)
		Me.BtnChosungClose.TabIndex = 64
		Me.BtnChosungClose.Text = "취 소"
		'
		'BtnChosung14
		'
		Me.BtnChosung14.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung14.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung14.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung14.Location = New System.Drawing.Point(50, 144)
		Me.BtnChosung14.Name = "BtnChosung14"
		Me.BtnChosung14.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung14.TabIndex = 63
		Me.BtnChosung14.Text = "ㅎ"
		'
		'BtnChosung13
		'
		Me.BtnChosung13.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung13.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung13.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung13.Location = New System.Drawing.Point(3, 144)
		Me.BtnChosung13.Name = "BtnChosung13"
		Me.BtnChosung13.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung13.TabIndex = 62
		Me.BtnChosung13.Text = "ㅍ"
		'
		'BtnChosung11
		'
		Me.BtnChosung11.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung11.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung11.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung11.Location = New System.Drawing.Point(97, 97)
		Me.BtnChosung11.Name = "BtnChosung11"
		Me.BtnChosung11.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung11.TabIndex = 61
		Me.BtnChosung11.Text = "ㅋ"
		'
		'BtnChosung10
		'
		Me.BtnChosung10.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung10.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung10.Location = New System.Drawing.Point(50, 97)
		Me.BtnChosung10.Name = "BtnChosung10"
		Me.BtnChosung10.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung10.TabIndex = 60
		Me.BtnChosung10.Text = "ㅊ"
		'
		'BtnChosung09
		'
		Me.BtnChosung09.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung09.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung09.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung09.Location = New System.Drawing.Point(3, 97)
		Me.BtnChosung09.Name = "BtnChosung09"
		Me.BtnChosung09.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung09.TabIndex = 59
		Me.BtnChosung09.Text = "ㅈ"
		'
		'BtnChosung07
		'
		Me.BtnChosung07.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung07.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung07.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung07.Location = New System.Drawing.Point(97, 50)
		Me.BtnChosung07.Name = "BtnChosung07"
		Me.BtnChosung07.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung07.TabIndex = 58
		Me.BtnChosung07.Text = "ㅅ"
		'
		'BtnChosung06
		'
		Me.BtnChosung06.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung06.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung06.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung06.Location = New System.Drawing.Point(50, 50)
		Me.BtnChosung06.Name = "BtnChosung06"
		Me.BtnChosung06.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung06.TabIndex = 57
		Me.BtnChosung06.Text = "ㅂ"
		'
		'BtnChosung05
		'
		Me.BtnChosung05.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung05.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung05.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung05.Location = New System.Drawing.Point(3, 50)
		Me.BtnChosung05.Name = "BtnChosung05"
		Me.BtnChosung05.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung05.TabIndex = 56
		Me.BtnChosung05.Text = "ㅁ"
		'
		'BtnChosung03
		'
		Me.BtnChosung03.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung03.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung03.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung03.Location = New System.Drawing.Point(97, 3)
		Me.BtnChosung03.Name = "BtnChosung03"
		Me.BtnChosung03.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung03.TabIndex = 55
		Me.BtnChosung03.Text = "ㄷ"
		'
		'BtnChosung02
		'
		Me.BtnChosung02.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung02.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung02.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung02.Location = New System.Drawing.Point(50, 3)
		Me.BtnChosung02.Name = "BtnChosung02"
		Me.BtnChosung02.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung02.TabIndex = 54
		Me.BtnChosung02.Text = "ㄴ"
		'
		'BtnChosung01
		'
		Me.BtnChosung01.BackColor = System.Drawing.Color.LightBlue
		Me.BtnChosung01.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.BtnChosung01.ForeColor = System.Drawing.Color.Black
		Me.BtnChosung01.Location = New System.Drawing.Point(3, 3)
		Me.BtnChosung01.Name = "BtnChosung01"
		Me.BtnChosung01.Size = New System.Drawing.Size(46, 46)
		Me.BtnChosung01.TabIndex = 53
		Me.BtnChosung01.Text = "ㄱ"
		'
		'FrmEntry
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(1298, 633)
		Me.Controls.Add(Me.PnlDel)
		Me.Controls.Add(Me.PnlSave)
		Me.Controls.Add(Me.PnlChoSel)
		Me.Controls.Add(Me.PnlPayment)
		Me.Controls.Add(Me.PnlMultyPro)
		Me.Controls.Add(Me.pnlPreveiw)
		Me.Controls.Add(Me.pnlReceive)
		Me.Controls.Add(Me.pnlProduct)
		Me.Controls.Add(Me.pnlCustomer)
		Me.Controls.Add(Me.PnlTrade)
		Me.MaximizeBox = False
		Me.Menu = Me.mainMenu1
		Me.MinimizeBox = False
		Me.Name = "FrmEntry"
		Me.Text = "등록관리"
		Me.PnlTrade.ResumeLayout(False)
		Me.pnlPreveiw.ResumeLayout(False)
		Me.Panel84.ResumeLayout(False)
		Me.pnlReceive.ResumeLayout(False)
		Me.pnlMemo.ResumeLayout(False)
		Me.Panel45.ResumeLayout(False)
		Me.Panel46.ResumeLayout(False)
		Me.Panel28.ResumeLayout(False)
		Me.Panel29.ResumeLayout(False)
		Me.Panel26.ResumeLayout(False)
		Me.Panel27.ResumeLayout(False)
		Me.Panel7.ResumeLayout(False)
		Me.Panel8.ResumeLayout(False)
		Me.Panel5.ResumeLayout(False)
		Me.Panel6.ResumeLayout(False)
		Me.Panel21.ResumeLayout(False)
		Me.Panel22.ResumeLayout(False)
		Me.Panel10.ResumeLayout(False)
		Me.Panel11.ResumeLayout(False)
		Me.Panel24.ResumeLayout(False)
		Me.Panel25.ResumeLayout(False)
		Me.Panel9.ResumeLayout(False)
		Me.Panel23.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.pnlProduct.ResumeLayout(False)
		Me.Panel82.ResumeLayout(False)
		Me.PnlChoSungPro.ResumeLayout(False)
		Me.pnlCustomer.ResumeLayout(False)
		Me.Panel80.ResumeLayout(False)
		Me.PnlChoSung.ResumeLayout(False)
		Me.PnlDel.ResumeLayout(False)
		Me.PnlSave.ResumeLayout(False)
		Me.PnlMultyPro.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.PnlPayment.ResumeLayout(False)
		Me.Panel12.ResumeLayout(False)
		Me.Panel13.ResumeLayout(False)
		Me.Panel20.ResumeLayout(False)
		Me.Panel34.ResumeLayout(False)
		Me.Panel35.ResumeLayout(False)
		Me.Panel36.ResumeLayout(False)
		Me.Panel37.ResumeLayout(False)
		Me.Panel38.ResumeLayout(False)
		Me.Panel16.ResumeLayout(False)
		Me.Panel17.ResumeLayout(False)
		Me.Panel18.ResumeLayout(False)
		Me.Panel19.ResumeLayout(False)
		Me.Panel30.ResumeLayout(False)
		Me.Panel31.ResumeLayout(False)
		Me.Panel32.ResumeLayout(False)
		Me.Panel33.ResumeLayout(False)
		Me.Panel14.ResumeLayout(False)
		Me.PnlChoSel.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
End Class
