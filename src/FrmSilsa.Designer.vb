<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSilsa
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSilsa))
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
Me.MenuItem2 = New System.Windows.Forms.MenuItem
Me.MenuItem14 = New System.Windows.Forms.MenuItem
Me.MenuItem3 = New System.Windows.Forms.MenuItem
Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
Me.pnlProductStore = New System.Windows.Forms.Panel
Me.Panel57 = New System.Windows.Forms.Panel
Me.DGProductStore = New System.Windows.Forms.DataGrid
Me.Label37 = New System.Windows.Forms.Label
Me.btnPcloseStore = New System.Windows.Forms.Button
Me.PnlMain = New System.Windows.Forms.Panel
Me.BtnChoSel01 = New System.Windows.Forms.Button
Me.BtnPrt = New System.Windows.Forms.Button
Me.BtnSelect = New System.Windows.Forms.Button
Me.BtnBig = New System.Windows.Forms.Button
Me.Panel30 = New System.Windows.Forms.Panel
Me.DGStore = New System.Windows.Forms.DataGrid
Me.Panel6 = New System.Windows.Forms.Panel
Me.Panel7 = New System.Windows.Forms.Panel
Me.Label4 = New System.Windows.Forms.Label
Me.Panel4 = New System.Windows.Forms.Panel
Me.Panel5 = New System.Windows.Forms.Panel
Me.Label3 = New System.Windows.Forms.Label
Me.Panel2 = New System.Windows.Forms.Panel
Me.Panel3 = New System.Windows.Forms.Panel
Me.Label2 = New System.Windows.Forms.Label
Me.Panel1 = New System.Windows.Forms.Panel
Me.Panel18 = New System.Windows.Forms.Panel
Me.Label1 = New System.Windows.Forms.Label
Me.ChkAllPro = New System.Windows.Forms.CheckBox
Me.BtnDel = New System.Windows.Forms.Button
Me.BtnClose = New System.Windows.Forms.Button
Me.btnStoreSave = New System.Windows.Forms.Button
Me.txtStoreNum = New System.Windows.Forms.TextBox
Me.txtStoreProCode = New System.Windows.Forms.TextBox
Me.btnStoreProSel = New System.Windows.Forms.Button
Me.txtStorePro = New System.Windows.Forms.TextBox
Me.DTPstore = New System.Windows.Forms.DateTimePicker
Me.CmbStore = New System.Windows.Forms.ComboBox
Me.BtnTxtClear3 = New System.Windows.Forms.Button
Me.LabStoreAutSave = New System.Windows.Forms.Label
Me.ChkStoreAutSave = New System.Windows.Forms.CheckBox
Me.TxtBoxQnt = New System.Windows.Forms.TextBox
Me.BtnSilsaMinus = New System.Windows.Forms.Button
Me.BtnSilsaPlus = New System.Windows.Forms.Button
Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
Me.PnlDel = New System.Windows.Forms.Panel
Me.PicDel = New System.Windows.Forms.PictureBox
Me.PnlSave = New System.Windows.Forms.Panel
Me.PicSave = New System.Windows.Forms.PictureBox
Me.Timer1 = New System.Windows.Forms.Timer
Me.MenuItem15 = New System.Windows.Forms.MenuItem
Me.MenuItem16 = New System.Windows.Forms.MenuItem
Me.pnlProductStore.SuspendLayout()
Me.Panel57.SuspendLayout()
Me.PnlMain.SuspendLayout()
Me.Panel30.SuspendLayout()
Me.Panel6.SuspendLayout()
Me.Panel7.SuspendLayout()
Me.Panel4.SuspendLayout()
Me.Panel5.SuspendLayout()
Me.Panel2.SuspendLayout()
Me.Panel3.SuspendLayout()
Me.Panel1.SuspendLayout()
Me.Panel18.SuspendLayout()
Me.PnlDel.SuspendLayout()
Me.PnlSave.SuspendLayout()
Me.SuspendLayout()
'
'mainMenu1
'
Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
Me.mainMenu1.MenuItems.Add(Me.MenuItem14)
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
Me.MenuItem1.MenuItems.Add(Me.MenuItem15)
Me.MenuItem1.MenuItems.Add(Me.MenuItem16)
Me.MenuItem1.Text = "재고실사"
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
Me.MenuItem5.Text = "등록관리"
'
'MenuItem6
'
Me.MenuItem6.Text = "처리내역"
'
'MenuItem7
'
Me.MenuItem7.Text = "-"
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
'MenuItem2
'
Me.MenuItem2.Text = "키보드"
'
'MenuItem14
'
Me.MenuItem14.Text = "보내기"
'
'MenuItem3
'
Me.MenuItem3.Text = "닫기"
'
'pnlProductStore
'
Me.pnlProductStore.BackColor = System.Drawing.Color.White
Me.pnlProductStore.Controls.Add(Me.Panel57)
Me.pnlProductStore.Controls.Add(Me.Label37)
Me.pnlProductStore.Controls.Add(Me.btnPcloseStore)
Me.pnlProductStore.Location = New System.Drawing.Point(268, 0)
Me.pnlProductStore.Name = "pnlProductStore"
Me.pnlProductStore.Size = New System.Drawing.Size(240, 311)
Me.pnlProductStore.Visible = False
'
'Panel57
'
Me.Panel57.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
Me.Panel57.Controls.Add(Me.DGProductStore)
Me.Panel57.Location = New System.Drawing.Point(4, 28)
Me.Panel57.Name = "Panel57"
Me.Panel57.Size = New System.Drawing.Size(232, 241)
'
'DGProductStore
'
Me.DGProductStore.BackgroundColor = System.Drawing.Color.White
Me.DGProductStore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
Me.DGProductStore.Location = New System.Drawing.Point(2, 2)
Me.DGProductStore.Name = "DGProductStore"
Me.DGProductStore.Size = New System.Drawing.Size(228, 237)
Me.DGProductStore.TabIndex = 1
'
'Label37
'
Me.Label37.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.Label37.ForeColor = System.Drawing.Color.Blue
Me.Label37.Location = New System.Drawing.Point(8, 274)
Me.Label37.Name = "Label37"
Me.Label37.Size = New System.Drawing.Size(168, 18)
Me.Label37.Text = "※상품을 선택하세요(클릭)"
'
'btnPcloseStore
'
Me.btnPcloseStore.BackColor = System.Drawing.Color.LightSteelBlue
Me.btnPcloseStore.ForeColor = System.Drawing.Color.Black
Me.btnPcloseStore.Location = New System.Drawing.Point(181, 272)
Me.btnPcloseStore.Name = "btnPcloseStore"
Me.btnPcloseStore.Size = New System.Drawing.Size(54, 21)
Me.btnPcloseStore.TabIndex = 1
Me.btnPcloseStore.Text = "닫기"
'
'PnlMain
'
Me.PnlMain.BackColor = System.Drawing.Color.White
Me.PnlMain.Controls.Add(Me.BtnChoSel01)
Me.PnlMain.Controls.Add(Me.BtnPrt)
Me.PnlMain.Controls.Add(Me.BtnSelect)
Me.PnlMain.Controls.Add(Me.BtnBig)
Me.PnlMain.Controls.Add(Me.Panel30)
Me.PnlMain.Controls.Add(Me.Panel6)
Me.PnlMain.Controls.Add(Me.Panel4)
Me.PnlMain.Controls.Add(Me.Panel2)
Me.PnlMain.Controls.Add(Me.Panel1)
Me.PnlMain.Controls.Add(Me.ChkAllPro)
Me.PnlMain.Controls.Add(Me.BtnDel)
Me.PnlMain.Controls.Add(Me.BtnClose)
Me.PnlMain.Controls.Add(Me.btnStoreSave)
Me.PnlMain.Controls.Add(Me.txtStoreNum)
Me.PnlMain.Controls.Add(Me.txtStoreProCode)
Me.PnlMain.Controls.Add(Me.btnStoreProSel)
Me.PnlMain.Controls.Add(Me.txtStorePro)
Me.PnlMain.Controls.Add(Me.DTPstore)
Me.PnlMain.Controls.Add(Me.CmbStore)
Me.PnlMain.Controls.Add(Me.BtnTxtClear3)
Me.PnlMain.Controls.Add(Me.LabStoreAutSave)
Me.PnlMain.Controls.Add(Me.ChkStoreAutSave)
Me.PnlMain.Controls.Add(Me.TxtBoxQnt)
Me.PnlMain.Controls.Add(Me.BtnSilsaMinus)
Me.PnlMain.Controls.Add(Me.BtnSilsaPlus)
Me.PnlMain.Location = New System.Drawing.Point(0, 0)
Me.PnlMain.Name = "PnlMain"
Me.PnlMain.Size = New System.Drawing.Size(240, 311)
'
'BtnChoSel01
'
Me.BtnChoSel01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
Me.BtnChoSel01.ForeColor = System.Drawing.Color.Red
Me.BtnChoSel01.Location = New System.Drawing.Point(179, 76)
Me.BtnChoSel01.Name = "BtnChoSel01"
Me.BtnChoSel01.Size = New System.Drawing.Size(19, 21)
Me.BtnChoSel01.TabIndex = 175
Me.BtnChoSel01.Text = "ㄱ"
'
'BtnPrt
'
Me.BtnPrt.BackColor = System.Drawing.Color.LightSteelBlue
Me.BtnPrt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.BtnPrt.ForeColor = System.Drawing.Color.Black
Me.BtnPrt.Location = New System.Drawing.Point(99, 272)
Me.BtnPrt.Name = "BtnPrt"
Me.BtnPrt.Size = New System.Drawing.Size(44, 21)
Me.BtnPrt.TabIndex = 139
Me.BtnPrt.Text = "인쇄"
'
'BtnSelect
'
Me.BtnSelect.BackColor = System.Drawing.Color.LightSteelBlue
Me.BtnSelect.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.BtnSelect.ForeColor = System.Drawing.Color.Black
Me.BtnSelect.Location = New System.Drawing.Point(53, 272)
Me.BtnSelect.Name = "BtnSelect"
Me.BtnSelect.Size = New System.Drawing.Size(44, 21)
Me.BtnSelect.TabIndex = 128
Me.BtnSelect.Text = "조회"
'
'BtnBig
'
Me.BtnBig.ForeColor = System.Drawing.Color.Black
Me.BtnBig.Location = New System.Drawing.Point(7, 126)
Me.BtnBig.Name = "BtnBig"
Me.BtnBig.Size = New System.Drawing.Size(22, 18)
Me.BtnBig.TabIndex = 117
Me.BtnBig.Text = "B"
'
'Panel30
'
Me.Panel30.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
Me.Panel30.Controls.Add(Me.DGStore)
Me.Panel30.Location = New System.Drawing.Point(4, 124)
Me.Panel30.Name = "Panel30"
Me.Panel30.Size = New System.Drawing.Size(232, 145)
'
'DGStore
'
Me.DGStore.BackgroundColor = System.Drawing.Color.White
Me.DGStore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
Me.DGStore.Location = New System.Drawing.Point(2, 2)
Me.DGStore.Name = "DGStore"
Me.DGStore.SelectionForeColor = System.Drawing.Color.Black
Me.DGStore.Size = New System.Drawing.Size(228, 141)
Me.DGStore.TabIndex = 72
'
'Panel6
'
Me.Panel6.BackColor = System.Drawing.Color.Black
Me.Panel6.Controls.Add(Me.Panel7)
Me.Panel6.Location = New System.Drawing.Point(4, 100)
Me.Panel6.Name = "Panel6"
Me.Panel6.Size = New System.Drawing.Size(52, 21)
'
'Panel7
'
Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Panel7.Controls.Add(Me.Label4)
Me.Panel7.Location = New System.Drawing.Point(1, 1)
Me.Panel7.Name = "Panel7"
Me.Panel7.Size = New System.Drawing.Size(50, 19)
'
'Label4
'
Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.Label4.ForeColor = System.Drawing.Color.Black
Me.Label4.Location = New System.Drawing.Point(11, 2)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(33, 14)
Me.Label4.Text = "수량"
'
'Panel4
'
Me.Panel4.BackColor = System.Drawing.Color.Black
Me.Panel4.Controls.Add(Me.Panel5)
Me.Panel4.Location = New System.Drawing.Point(4, 76)
Me.Panel4.Name = "Panel4"
Me.Panel4.Size = New System.Drawing.Size(52, 21)
'
'Panel5
'
Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Panel5.Controls.Add(Me.Label3)
Me.Panel5.Location = New System.Drawing.Point(1, 1)
Me.Panel5.Name = "Panel5"
Me.Panel5.Size = New System.Drawing.Size(50, 19)
'
'Label3
'
Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.Label3.ForeColor = System.Drawing.Color.Black
Me.Label3.Location = New System.Drawing.Point(11, 2)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(33, 14)
Me.Label3.Text = "상품"
'
'Panel2
'
Me.Panel2.BackColor = System.Drawing.Color.Black
Me.Panel2.Controls.Add(Me.Panel3)
Me.Panel2.Location = New System.Drawing.Point(4, 52)
Me.Panel2.Name = "Panel2"
Me.Panel2.Size = New System.Drawing.Size(52, 21)
'
'Panel3
'
Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Panel3.Controls.Add(Me.Label2)
Me.Panel3.Location = New System.Drawing.Point(1, 1)
Me.Panel3.Name = "Panel3"
Me.Panel3.Size = New System.Drawing.Size(50, 19)
'
'Label2
'
Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.Label2.ForeColor = System.Drawing.Color.Black
Me.Label2.Location = New System.Drawing.Point(11, 2)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(33, 14)
Me.Label2.Text = "일자"
'
'Panel1
'
Me.Panel1.BackColor = System.Drawing.Color.Black
Me.Panel1.Controls.Add(Me.Panel18)
Me.Panel1.Location = New System.Drawing.Point(4, 28)
Me.Panel1.Name = "Panel1"
Me.Panel1.Size = New System.Drawing.Size(52, 21)
'
'Panel18
'
Me.Panel18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Panel18.Controls.Add(Me.Label1)
Me.Panel18.Location = New System.Drawing.Point(1, 1)
Me.Panel18.Name = "Panel18"
Me.Panel18.Size = New System.Drawing.Size(50, 19)
'
'Label1
'
Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.Label1.ForeColor = System.Drawing.Color.Black
Me.Label1.Location = New System.Drawing.Point(11, 2)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(33, 14)
Me.Label1.Text = "창고"
'
'ChkAllPro
'
Me.ChkAllPro.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.ChkAllPro.ForeColor = System.Drawing.Color.Black
Me.ChkAllPro.Location = New System.Drawing.Point(4, 273)
Me.ChkAllPro.Name = "ChkAllPro"
Me.ChkAllPro.Size = New System.Drawing.Size(55, 20)
Me.ChkAllPro.TabIndex = 125
Me.ChkAllPro.Text = "전체"
'
'BtnDel
'
Me.BtnDel.BackColor = System.Drawing.Color.LightSteelBlue
Me.BtnDel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.BtnDel.ForeColor = System.Drawing.Color.Black
Me.BtnDel.Location = New System.Drawing.Point(145, 272)
Me.BtnDel.Name = "BtnDel"
Me.BtnDel.Size = New System.Drawing.Size(44, 21)
Me.BtnDel.TabIndex = 109
Me.BtnDel.Text = "삭제"
'
'BtnClose
'
Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
Me.BtnClose.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.BtnClose.ForeColor = System.Drawing.Color.Black
Me.BtnClose.Location = New System.Drawing.Point(191, 272)
Me.BtnClose.Name = "BtnClose"
Me.BtnClose.Size = New System.Drawing.Size(44, 21)
Me.BtnClose.TabIndex = 101
Me.BtnClose.Text = "닫기"
'
'btnStoreSave
'
Me.btnStoreSave.BackColor = System.Drawing.Color.SkyBlue
Me.btnStoreSave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.btnStoreSave.ForeColor = System.Drawing.Color.Black
Me.btnStoreSave.Location = New System.Drawing.Point(197, 100)
Me.btnStoreSave.Name = "btnStoreSave"
Me.btnStoreSave.Size = New System.Drawing.Size(39, 21)
Me.btnStoreSave.TabIndex = 86
Me.btnStoreSave.Text = "저장"
'
'txtStoreNum
'
Me.txtStoreNum.BackColor = System.Drawing.Color.White
Me.txtStoreNum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.txtStoreNum.ForeColor = System.Drawing.Color.Black
Me.txtStoreNum.Location = New System.Drawing.Point(96, 100)
Me.txtStoreNum.Multiline = True
Me.txtStoreNum.Name = "txtStoreNum"
Me.txtStoreNum.Size = New System.Drawing.Size(36, 21)
Me.txtStoreNum.TabIndex = 83
Me.txtStoreNum.Text = "1"
Me.txtStoreNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
'
'txtStoreProCode
'
Me.txtStoreProCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.txtStoreProCode.Location = New System.Drawing.Point(142, 76)
Me.txtStoreProCode.Name = "txtStoreProCode"
Me.txtStoreProCode.Size = New System.Drawing.Size(20, 21)
Me.txtStoreProCode.TabIndex = 82
Me.txtStoreProCode.Visible = False
'
'btnStoreProSel
'
Me.btnStoreProSel.BackColor = System.Drawing.Color.SkyBlue
Me.btnStoreProSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.btnStoreProSel.ForeColor = System.Drawing.Color.Black
Me.btnStoreProSel.Location = New System.Drawing.Point(197, 76)
Me.btnStoreProSel.Name = "btnStoreProSel"
Me.btnStoreProSel.Size = New System.Drawing.Size(39, 21)
Me.btnStoreProSel.TabIndex = 81
Me.btnStoreProSel.Text = "검색"
'
'txtStorePro
'
Me.txtStorePro.BackColor = System.Drawing.Color.White
Me.txtStorePro.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.txtStorePro.ForeColor = System.Drawing.Color.Black
Me.txtStorePro.Location = New System.Drawing.Point(58, 76)
Me.txtStorePro.Name = "txtStorePro"
Me.txtStorePro.Size = New System.Drawing.Size(104, 21)
Me.txtStorePro.TabIndex = 80
'
'DTPstore
'
Me.DTPstore.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.DTPstore.Location = New System.Drawing.Point(58, 52)
Me.DTPstore.Name = "DTPstore"
Me.DTPstore.Size = New System.Drawing.Size(178, 22)
Me.DTPstore.TabIndex = 79
'
'CmbStore
'
Me.CmbStore.Location = New System.Drawing.Point(58, 28)
Me.CmbStore.Name = "CmbStore"
Me.CmbStore.Size = New System.Drawing.Size(180, 23)
Me.CmbStore.TabIndex = 78
'
'BtnTxtClear3
'
Me.BtnTxtClear3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
Me.BtnTxtClear3.ForeColor = System.Drawing.Color.Red
Me.BtnTxtClear3.Location = New System.Drawing.Point(163, 76)
Me.BtnTxtClear3.Name = "BtnTxtClear3"
Me.BtnTxtClear3.Size = New System.Drawing.Size(15, 21)
Me.BtnTxtClear3.TabIndex = 93
Me.BtnTxtClear3.Text = "C"
'
'LabStoreAutSave
'
Me.LabStoreAutSave.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
Me.LabStoreAutSave.ForeColor = System.Drawing.Color.Black
Me.LabStoreAutSave.Location = New System.Drawing.Point(170, 98)
Me.LabStoreAutSave.Name = "LabStoreAutSave"
Me.LabStoreAutSave.Size = New System.Drawing.Size(28, 25)
Me.LabStoreAutSave.Text = "자동저장"
'
'ChkStoreAutSave
'
Me.ChkStoreAutSave.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
Me.ChkStoreAutSave.Location = New System.Drawing.Point(153, 100)
Me.ChkStoreAutSave.Name = "ChkStoreAutSave"
Me.ChkStoreAutSave.Size = New System.Drawing.Size(23, 21)
Me.ChkStoreAutSave.TabIndex = 87
'
'TxtBoxQnt
'
Me.TxtBoxQnt.BackColor = System.Drawing.Color.White
Me.TxtBoxQnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.TxtBoxQnt.ForeColor = System.Drawing.Color.Black
Me.TxtBoxQnt.Location = New System.Drawing.Point(58, 100)
Me.TxtBoxQnt.Multiline = True
Me.TxtBoxQnt.Name = "TxtBoxQnt"
Me.TxtBoxQnt.Size = New System.Drawing.Size(36, 21)
Me.TxtBoxQnt.TabIndex = 138
Me.TxtBoxQnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
'
'BtnSilsaMinus
'
Me.BtnSilsaMinus.BackColor = System.Drawing.Color.LightSalmon
Me.BtnSilsaMinus.Location = New System.Drawing.Point(134, 110)
Me.BtnSilsaMinus.Name = "BtnSilsaMinus"
Me.BtnSilsaMinus.Size = New System.Drawing.Size(15, 11)
Me.BtnSilsaMinus.TabIndex = 130
Me.BtnSilsaMinus.Text = "-"
'
'BtnSilsaPlus
'
Me.BtnSilsaPlus.BackColor = System.Drawing.Color.LightSalmon
Me.BtnSilsaPlus.Location = New System.Drawing.Point(134, 100)
Me.BtnSilsaPlus.Name = "BtnSilsaPlus"
Me.BtnSilsaPlus.Size = New System.Drawing.Size(15, 11)
Me.BtnSilsaPlus.TabIndex = 129
Me.BtnSilsaPlus.Text = "+"
'
'PnlDel
'
Me.PnlDel.BackColor = System.Drawing.Color.White
Me.PnlDel.Controls.Add(Me.PicDel)
Me.PnlDel.Location = New System.Drawing.Point(516, 368)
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
Me.PnlSave.Location = New System.Drawing.Point(516, 416)
Me.PnlSave.Name = "PnlSave"
Me.PnlSave.Size = New System.Drawing.Size(150, 42)
Me.PnlSave.Visible = False
'
'PicSave
'
Me.PicSave.Image = CType(resources.GetObject("PicSave.Image"), System.Drawing.Image)
Me.PicSave.Location = New System.Drawing.Point(0, 0)
Me.PicSave.Name = "PicSave"
Me.PicSave.Size = New System.Drawing.Size(150, 42)
Me.PicSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
'
'MenuItem15
'
Me.MenuItem15.Text = "그리드저장"
'
'MenuItem16
'
Me.MenuItem16.Text = "그리드초기화"
'
'FrmSilsa
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
Me.BackColor = System.Drawing.Color.White
Me.ClientSize = New System.Drawing.Size(681, 523)
Me.Controls.Add(Me.PnlDel)
Me.Controls.Add(Me.PnlSave)
Me.Controls.Add(Me.pnlProductStore)
Me.Controls.Add(Me.PnlMain)
Me.MaximizeBox = False
Me.Menu = Me.mainMenu1
Me.MinimizeBox = False
Me.Name = "FrmSilsa"
Me.Text = "재고실사"
Me.pnlProductStore.ResumeLayout(False)
Me.Panel57.ResumeLayout(False)
Me.PnlMain.ResumeLayout(False)
Me.Panel30.ResumeLayout(False)
Me.Panel6.ResumeLayout(False)
Me.Panel7.ResumeLayout(False)
Me.Panel4.ResumeLayout(False)
Me.Panel5.ResumeLayout(False)
Me.Panel2.ResumeLayout(False)
Me.Panel3.ResumeLayout(False)
Me.Panel1.ResumeLayout(False)
Me.Panel18.ResumeLayout(False)
Me.PnlDel.ResumeLayout(False)
Me.PnlSave.ResumeLayout(False)
Me.ResumeLayout(False)

End Sub
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents pnlProductStore As System.Windows.Forms.Panel
    Friend WithEvents Panel57 As System.Windows.Forms.Panel
    Friend WithEvents DGProductStore As System.Windows.Forms.DataGrid
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnPcloseStore As System.Windows.Forms.Button
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents BtnTxtClear3 As System.Windows.Forms.Button
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents DGStore As System.Windows.Forms.DataGrid
    Friend WithEvents LabStoreAutSave As System.Windows.Forms.Label
    Friend WithEvents ChkStoreAutSave As System.Windows.Forms.CheckBox
    Friend WithEvents btnStoreSave As System.Windows.Forms.Button
    Friend WithEvents txtStoreNum As System.Windows.Forms.TextBox
    Friend WithEvents txtStoreProCode As System.Windows.Forms.TextBox
    Friend WithEvents btnStoreProSel As System.Windows.Forms.Button
    Friend WithEvents txtStorePro As System.Windows.Forms.TextBox
    Friend WithEvents DTPstore As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbStore As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents PnlDel As System.Windows.Forms.Panel
    Friend WithEvents PicDel As System.Windows.Forms.PictureBox
    Friend WithEvents PnlSave As System.Windows.Forms.Panel
    Friend WithEvents PicSave As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents BtnBig As System.Windows.Forms.Button
    Friend WithEvents ChkAllPro As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents BtnSilsaMinus As System.Windows.Forms.Button
    Friend WithEvents BtnSilsaPlus As System.Windows.Forms.Button
    Friend WithEvents TxtBoxQnt As System.Windows.Forms.TextBox
    Friend WithEvents BtnPrt As System.Windows.Forms.Button
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents BtnChoSel01 As System.Windows.Forms.Button
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
End Class
