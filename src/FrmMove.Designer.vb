Partial Class FrmMove
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너를 사용하여 수정할 수 있습니다. 
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMove))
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
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlProductMove = New System.Windows.Forms.Panel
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
        Me.Panel99 = New System.Windows.Forms.Panel
        Me.DGProductMove = New System.Windows.Forms.DataGrid
        Me.Label91 = New System.Windows.Forms.Label
        Me.btnPcloseMove = New System.Windows.Forms.Button
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.BtnChoSel01 = New System.Windows.Forms.Button
        Me.BtnPrt = New System.Windows.Forms.Button
        Me.TxtBox = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.BtnDel = New System.Windows.Forms.Button
        Me.BtnClose = New System.Windows.Forms.Button
        Me.CmbInStore = New System.Windows.Forms.ComboBox
        Me.BtnTxtClear6 = New System.Windows.Forms.Button
        Me.Panel102 = New System.Windows.Forms.Panel
        Me.BtnChk = New System.Windows.Forms.Button
        Me.DGMove = New System.Windows.Forms.DataGrid
        Me.btnMoveSave = New System.Windows.Forms.Button
        Me.btnMoveMinus = New System.Windows.Forms.Button
        Me.btnMovePlus = New System.Windows.Forms.Button
        Me.txtMoveNum = New System.Windows.Forms.TextBox
        Me.txtMoveProCode = New System.Windows.Forms.TextBox
        Me.btnMoveProSel = New System.Windows.Forms.Button
        Me.txtMovePro = New System.Windows.Forms.TextBox
        Me.CmbOutStore = New System.Windows.Forms.ComboBox
        Me.ChkAcc = New System.Windows.Forms.CheckBox
        Me.ChkMoveAutSave = New System.Windows.Forms.CheckBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.PnlSave = New System.Windows.Forms.Panel
        Me.PicSave = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.PnlDel = New System.Windows.Forms.Panel
        Me.PicDel = New System.Windows.Forms.PictureBox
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
        Me.pnlProductMove.SuspendLayout()
        Me.PnlChoSungPro.SuspendLayout()
        Me.Panel99.SuspendLayout()
        Me.PnlMain.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel102.SuspendLayout()
        Me.PnlSave.SuspendLayout()
        Me.PnlDel.SuspendLayout()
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
        Me.MenuItem1.Text = "창고이동"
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
        Me.MenuItem8.Text = "재고실사"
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
        'pnlProductMove
        '
        Me.pnlProductMove.BackColor = System.Drawing.Color.White
        Me.pnlProductMove.Controls.Add(Me.PnlChoSungPro)
        Me.pnlProductMove.Controls.Add(Me.Panel99)
        Me.pnlProductMove.Controls.Add(Me.Label91)
        Me.pnlProductMove.Controls.Add(Me.btnPcloseMove)
        Me.pnlProductMove.Location = New System.Drawing.Point(267, 31)
        Me.pnlProductMove.Name = "pnlProductMove"
        Me.pnlProductMove.Size = New System.Drawing.Size(240, 311)
        Me.pnlProductMove.Visible = False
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
        Me.PnlChoSungPro.Location = New System.Drawing.Point(5, 28)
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
        'Panel99
        '
        Me.Panel99.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel99.Controls.Add(Me.DGProductMove)
        Me.Panel99.Location = New System.Drawing.Point(3, 48)
        Me.Panel99.Name = "Panel99"
        Me.Panel99.Size = New System.Drawing.Size(232, 221)
        '
        'DGProductMove
        '
        Me.DGProductMove.BackgroundColor = System.Drawing.Color.White
        Me.DGProductMove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGProductMove.Location = New System.Drawing.Point(2, 3)
        Me.DGProductMove.Name = "DGProductMove"
        Me.DGProductMove.Size = New System.Drawing.Size(228, 218)
        Me.DGProductMove.TabIndex = 1
        '
        'Label91
        '
        Me.Label91.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label91.ForeColor = System.Drawing.Color.Blue
        Me.Label91.Location = New System.Drawing.Point(8, 274)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(168, 18)
        Me.Label91.Text = "※상품을 선택하세요(클릭)"
        '
        'btnPcloseMove
        '
        Me.btnPcloseMove.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnPcloseMove.ForeColor = System.Drawing.Color.Black
        Me.btnPcloseMove.Location = New System.Drawing.Point(181, 272)
        Me.btnPcloseMove.Name = "btnPcloseMove"
        Me.btnPcloseMove.Size = New System.Drawing.Size(54, 21)
        Me.btnPcloseMove.TabIndex = 1
        Me.btnPcloseMove.Text = "닫기"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.BtnChoSel01)
        Me.PnlMain.Controls.Add(Me.BtnPrt)
        Me.PnlMain.Controls.Add(Me.TxtBox)
        Me.PnlMain.Controls.Add(Me.Panel8)
        Me.PnlMain.Controls.Add(Me.Panel6)
        Me.PnlMain.Controls.Add(Me.Panel4)
        Me.PnlMain.Controls.Add(Me.Panel2)
        Me.PnlMain.Controls.Add(Me.Panel1)
        Me.PnlMain.Controls.Add(Me.BtnDel)
        Me.PnlMain.Controls.Add(Me.BtnClose)
        Me.PnlMain.Controls.Add(Me.CmbInStore)
        Me.PnlMain.Controls.Add(Me.BtnTxtClear6)
        Me.PnlMain.Controls.Add(Me.Panel102)
        Me.PnlMain.Controls.Add(Me.btnMoveSave)
        Me.PnlMain.Controls.Add(Me.btnMoveMinus)
        Me.PnlMain.Controls.Add(Me.btnMovePlus)
        Me.PnlMain.Controls.Add(Me.txtMoveNum)
        Me.PnlMain.Controls.Add(Me.txtMoveProCode)
        Me.PnlMain.Controls.Add(Me.btnMoveProSel)
        Me.PnlMain.Controls.Add(Me.txtMovePro)
        Me.PnlMain.Controls.Add(Me.CmbOutStore)
        Me.PnlMain.Controls.Add(Me.ChkAcc)
        Me.PnlMain.Controls.Add(Me.ChkMoveAutSave)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 311)
        '
        'BtnChoSel01
        '
        Me.BtnChoSel01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnChoSel01.ForeColor = System.Drawing.Color.Red
        Me.BtnChoSel01.Location = New System.Drawing.Point(176, 76)
        Me.BtnChoSel01.Name = "BtnChoSel01"
        Me.BtnChoSel01.Size = New System.Drawing.Size(19, 21)
        Me.BtnChoSel01.TabIndex = 174
        Me.BtnChoSel01.Text = "ㄱ"
        '
        'BtnPrt
        '
        Me.BtnPrt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnPrt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnPrt.ForeColor = System.Drawing.Color.Black
        Me.BtnPrt.Location = New System.Drawing.Point(147, 272)
        Me.BtnPrt.Name = "BtnPrt"
        Me.BtnPrt.Size = New System.Drawing.Size(43, 21)
        Me.BtnPrt.TabIndex = 143
        Me.BtnPrt.Text = "인쇄"
        '
        'TxtBox
        '
        Me.TxtBox.BackColor = System.Drawing.Color.White
        Me.TxtBox.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtBox.ForeColor = System.Drawing.Color.Black
        Me.TxtBox.Location = New System.Drawing.Point(56, 100)
        Me.TxtBox.Name = "TxtBox"
        Me.TxtBox.Size = New System.Drawing.Size(34, 21)
        Me.TxtBox.TabIndex = 135
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Black
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Location = New System.Drawing.Point(92, 100)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(50, 21)
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel9.Controls.Add(Me.Label5)
        Me.Panel9.Location = New System.Drawing.Point(1, 1)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(48, 19)
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(3, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 14)
        Me.Label5.Text = "낱개"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Location = New System.Drawing.Point(4, 76)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(50, 21)
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel7.Controls.Add(Me.Label4)
        Me.Panel7.Location = New System.Drawing.Point(1, 1)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(48, 19)
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(3, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 14)
        Me.Label4.Text = "상품"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Location = New System.Drawing.Point(4, 100)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(50, 21)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Location = New System.Drawing.Point(1, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(48, 19)
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 14)
        Me.Label2.Text = "박스"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(4, 52)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(50, 21)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Location = New System.Drawing.Point(1, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(48, 19)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 14)
        Me.Label1.Text = "入창고"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Panel24)
        Me.Panel1.Location = New System.Drawing.Point(4, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(50, 21)
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel24.Controls.Add(Me.Label3)
        Me.Panel24.Location = New System.Drawing.Point(1, 1)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(48, 19)
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(3, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 14)
        Me.Label3.Text = "出창고"
        '
        'BtnDel
        '
        Me.BtnDel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnDel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnDel.ForeColor = System.Drawing.Color.Black
        Me.BtnDel.Location = New System.Drawing.Point(102, 272)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(43, 21)
        Me.BtnDel.TabIndex = 117
        Me.BtnDel.Text = "삭제"
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(192, 272)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(43, 21)
        Me.BtnClose.TabIndex = 109
        Me.BtnClose.Text = "닫기"
        '
        'CmbInStore
        '
        Me.CmbInStore.Location = New System.Drawing.Point(56, 52)
        Me.CmbInStore.Name = "CmbInStore"
        Me.CmbInStore.Size = New System.Drawing.Size(181, 23)
        Me.CmbInStore.TabIndex = 101
        '
        'BtnTxtClear6
        '
        Me.BtnTxtClear6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear6.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear6.Location = New System.Drawing.Point(160, 76)
        Me.BtnTxtClear6.Name = "BtnTxtClear6"
        Me.BtnTxtClear6.Size = New System.Drawing.Size(15, 21)
        Me.BtnTxtClear6.TabIndex = 93
        Me.BtnTxtClear6.Text = "C"
        '
        'Panel102
        '
        Me.Panel102.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel102.Controls.Add(Me.BtnChk)
        Me.Panel102.Controls.Add(Me.DGMove)
        Me.Panel102.Location = New System.Drawing.Point(4, 124)
        Me.Panel102.Name = "Panel102"
        Me.Panel102.Size = New System.Drawing.Size(232, 145)
        '
        'BtnChk
        '
        Me.BtnChk.ForeColor = System.Drawing.Color.Black
        Me.BtnChk.Location = New System.Drawing.Point(24, 3)
        Me.BtnChk.Name = "BtnChk"
        Me.BtnChk.Size = New System.Drawing.Size(COL_금액, 18)
        Me.BtnChk.TabIndex = 163
        Me.BtnChk.Text = "C"
        '
        'DGMove
        '
        Me.DGMove.BackgroundColor = System.Drawing.Color.White
        Me.DGMove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGMove.Location = New System.Drawing.Point(2, 2)
        Me.DGMove.Name = "DGMove"
        Me.DGMove.SelectionForeColor = System.Drawing.Color.Black
        Me.DGMove.Size = New System.Drawing.Size(228, 141)
        Me.DGMove.TabIndex = 72
        '
        'btnMoveSave
        '
        Me.btnMoveSave.BackColor = System.Drawing.Color.SkyBlue
        Me.btnMoveSave.ForeColor = System.Drawing.Color.Black
        Me.btnMoveSave.Location = New System.Drawing.Point(197, 100)
        Me.btnMoveSave.Name = "btnMoveSave"
        Me.btnMoveSave.Size = New System.Drawing.Size(39, 21)
        Me.btnMoveSave.TabIndex = 86
        Me.btnMoveSave.Text = "저장"
        '
        'btnMoveMinus
        '
        Me.btnMoveMinus.BackColor = System.Drawing.Color.LightSalmon
        Me.btnMoveMinus.ForeColor = System.Drawing.Color.Black
        Me.btnMoveMinus.Location = New System.Drawing.Point(180, 110)
        Me.btnMoveMinus.Name = "btnMoveMinus"
        Me.btnMoveMinus.Size = New System.Drawing.Size(15, COL_코드)
        Me.btnMoveMinus.TabIndex = 85
        Me.btnMoveMinus.Text = "-"
        '
        'btnMovePlus
        '
        Me.btnMovePlus.BackColor = System.Drawing.Color.LightSalmon
        Me.btnMovePlus.ForeColor = System.Drawing.Color.Black
        Me.btnMovePlus.Location = New System.Drawing.Point(180, 100)
        Me.btnMovePlus.Name = "btnMovePlus"
        Me.btnMovePlus.Size = New System.Drawing.Size(15, COL_코드)
        Me.btnMovePlus.TabIndex = 84
        Me.btnMovePlus.Text = "+"
        '
        'txtMoveNum
        '
        Me.txtMoveNum.BackColor = System.Drawing.Color.White
        Me.txtMoveNum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtMoveNum.ForeColor = System.Drawing.Color.Black
        Me.txtMoveNum.Location = New System.Drawing.Point(144, 100)
        Me.txtMoveNum.Name = "txtMoveNum"
        Me.txtMoveNum.Size = New System.Drawing.Size(34, 21)
        Me.txtMoveNum.TabIndex = 83
        Me.txtMoveNum.Text = "1"
        '
        'txtMoveProCode
        '
        Me.txtMoveProCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtMoveProCode.Location = New System.Drawing.Point(139, 76)
        Me.txtMoveProCode.Name = "txtMoveProCode"
        Me.txtMoveProCode.Size = New System.Drawing.Size(20, 21)
        Me.txtMoveProCode.TabIndex = 82
        Me.txtMoveProCode.Visible = False
        '
        'btnMoveProSel
        '
        Me.btnMoveProSel.BackColor = System.Drawing.Color.SkyBlue
        Me.btnMoveProSel.ForeColor = System.Drawing.Color.Black
        Me.btnMoveProSel.Location = New System.Drawing.Point(197, 76)
        Me.btnMoveProSel.Name = "btnMoveProSel"
        Me.btnMoveProSel.Size = New System.Drawing.Size(39, 21)
        Me.btnMoveProSel.TabIndex = 81
        Me.btnMoveProSel.Text = "검색"
        '
        'txtMovePro
        '
        Me.txtMovePro.BackColor = System.Drawing.Color.White
        Me.txtMovePro.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtMovePro.ForeColor = System.Drawing.Color.Black
        Me.txtMovePro.Location = New System.Drawing.Point(56, 76)
        Me.txtMovePro.Name = "txtMovePro"
        Me.txtMovePro.Size = New System.Drawing.Size(103, 21)
        Me.txtMovePro.TabIndex = 80
        '
        'CmbOutStore
        '
        Me.CmbOutStore.Location = New System.Drawing.Point(56, 28)
        Me.CmbOutStore.Name = "CmbOutStore"
        Me.CmbOutStore.Size = New System.Drawing.Size(181, 23)
        Me.CmbOutStore.TabIndex = 78
        '
        'ChkAcc
        '
        Me.ChkAcc.Checked = True
        Me.ChkAcc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAcc.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ChkAcc.Location = New System.Drawing.Point(54, 272)
        Me.ChkAcc.Name = "ChkAcc"
        Me.ChkAcc.Size = New System.Drawing.Size(55, 21)
        Me.ChkAcc.TabIndex = 151
        Me.ChkAcc.Text = "누적"
        '
        'ChkMoveAutSave
        '
        Me.ChkMoveAutSave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ChkMoveAutSave.Location = New System.Drawing.Point(5, 272)
        Me.ChkMoveAutSave.Name = "ChkMoveAutSave"
        Me.ChkMoveAutSave.Size = New System.Drawing.Size(55, 21)
        Me.ChkMoveAutSave.TabIndex = 87
        Me.ChkMoveAutSave.Text = "자동"
        '
        'PnlSave
        '
        Me.PnlSave.BackColor = System.Drawing.Color.White
        Me.PnlSave.Controls.Add(Me.PicSave)
        Me.PnlSave.Location = New System.Drawing.Point(487, 386)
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
        'PnlDel
        '
        Me.PnlDel.BackColor = System.Drawing.Color.White
        Me.PnlDel.Controls.Add(Me.PicDel)
        Me.PnlDel.Location = New System.Drawing.Point(487, 434)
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
        Me.PnlChoSel.Location = New System.Drawing.Point(531, 55)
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
        'FrmMove
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(739, 502)
        Me.Controls.Add(Me.PnlChoSel)
        Me.Controls.Add(Me.PnlDel)
        Me.Controls.Add(Me.PnlSave)
        Me.Controls.Add(Me.pnlProductMove)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmMove"
        Me.Text = "창고이동"
        Me.pnlProductMove.ResumeLayout(False)
        Me.PnlChoSungPro.ResumeLayout(False)
        Me.Panel99.ResumeLayout(False)
        Me.PnlMain.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel102.ResumeLayout(False)
        Me.PnlSave.ResumeLayout(False)
        Me.PnlDel.ResumeLayout(False)
        Me.PnlChoSel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
