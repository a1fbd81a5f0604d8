<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain2))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem_Main = New System.Windows.Forms.MenuItem
        Me.MenuItem_Basic = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem_Entry = New System.Windows.Forms.MenuItem
        Me.MenuItem_Detail = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem_Silsa = New System.Windows.Forms.MenuItem
        Me.MenuItem_Move = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem_Print = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem_Supo = New System.Windows.Forms.MenuItem
        Me.MenuItem_Backup = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem_Close = New System.Windows.Forms.MenuItem
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.labVer4 = New System.Windows.Forms.Label
        Me.labVer3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtTime = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtConTime = New System.Windows.Forms.TextBox
        Me.TxtUser = New System.Windows.Forms.TextBox
        Me.DGOptions = New System.Windows.Forms.DataGrid
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.PnlMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem_Main)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem_Supo)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem3)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem_Close)
        '
        'MenuItem_Main
        '
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem_Basic)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem_Entry)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem_Detail)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem_Silsa)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem_Move)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem13)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem12)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem_Print)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem17)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem_Main.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem_Main.Text = "기본관리"
        '
        'MenuItem_Basic
        '
        Me.MenuItem_Basic.Text = "기초관리"
        '
        'MenuItem4
        '
        Me.MenuItem4.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem4.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem4.Text = "기초등록"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "거래처등록"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "상품등록"
        '
        'MenuItem_Entry
        '
        Me.MenuItem_Entry.Text = "등록관리"
        '
        'MenuItem_Detail
        '
        Me.MenuItem_Detail.Text = "처리내역"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "-"
        '
        'MenuItem_Silsa
        '
        Me.MenuItem_Silsa.Text = "재고실사"
        '
        'MenuItem_Move
        '
        Me.MenuItem_Move.Text = "창고이동"
        '
        'MenuItem11
        '
        Me.MenuItem11.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Text = "미수현황"
        '
        'MenuItem12
        '
        Me.MenuItem12.Text = "재고현황"
        '
        'MenuItem_Print
        '
        Me.MenuItem_Print.Text = "현황출력"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "-"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "신용카드"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "스캐너"
        '
        'MenuItem_Supo
        '
        Me.MenuItem_Supo.MenuItems.Add(Me.MenuItem_Backup)
        Me.MenuItem_Supo.MenuItems.Add(Me.MenuItem1)
        Me.MenuItem_Supo.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem_Supo.MenuItems.Add(Me.MenuItem14)
        Me.MenuItem_Supo.MenuItems.Add(Me.MenuItem15)
        Me.MenuItem_Supo.MenuItems.Add(Me.MenuItem16)
        Me.MenuItem_Supo.Text = "보조관리"
        '
        'MenuItem_Backup
        '
        Me.MenuItem_Backup.Text = "데이터백업"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "데이터전송삭제"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "환경설정"
        '
        'MenuItem14
        '
        Me.MenuItem14.Text = "Card Reading Test"
        '
        'MenuItem15
        '
        Me.MenuItem15.Text = "AT970 Prt Test"
        '
        'MenuItem16
        '
        Me.MenuItem16.Text = "MC-8800p Prt Test"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "키보드"
        '
        'MenuItem_Close
        '
        Me.MenuItem_Close.Text = "종료"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.PictureBox6)
        Me.PnlMain.Controls.Add(Me.PictureBox5)
        Me.PnlMain.Controls.Add(Me.PictureBox4)
        Me.PnlMain.Controls.Add(Me.PictureBox3)
        Me.PnlMain.Controls.Add(Me.PictureBox1)
        Me.PnlMain.Controls.Add(Me.PictureBox2)
        Me.PnlMain.Controls.Add(Me.labVer4)
        Me.PnlMain.Controls.Add(Me.labVer3)
        Me.PnlMain.Controls.Add(Me.Panel1)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 296)
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(161, 109)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(70, 70)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(85, 109)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(70, 70)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(9, 109)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(70, 70)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(161, 33)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(70, 70)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(85, 33)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(70, 70)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(9, 33)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(70, 70)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'labVer4
        '
        Me.labVer4.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.labVer4.ForeColor = System.Drawing.Color.Gray
        Me.labVer4.Location = New System.Drawing.Point(23, 10)
        Me.labVer4.Name = "labVer4"
        Me.labVer4.Size = New System.Drawing.Size(87, 18)
        Me.labVer4.Text = "Ver. 1.1.1"
        Me.labVer4.Visible = False
        '
        'labVer3
        '
        Me.labVer3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.labVer3.ForeColor = System.Drawing.Color.Gray
        Me.labVer3.Location = New System.Drawing.Point(5, 270)
        Me.labVer3.Name = "labVer3"
        Me.labVer3.Size = New System.Drawing.Size(224, 18)
        Me.labVer3.Text = "Ver. 0.00.00"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(9, 186)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(222, 77)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Controls.Add(Me.TxtTime)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.TxtConTime)
        Me.Panel2.Controls.Add(Me.TxtUser)
        Me.Panel2.Location = New System.Drawing.Point(2, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(218, 73)
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Controls.Add(Me.Panel8)
        Me.Panel7.Location = New System.Drawing.Point(3, 49)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(65, 21)
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel8.Controls.Add(Me.Label4)
        Me.Panel8.Location = New System.Drawing.Point(1, 1)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(63, 19)
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(4, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 14)
        Me.Label4.Text = "접속시간"
        '
        'TxtTime
        '
        Me.TxtTime.BackColor = System.Drawing.Color.White
        Me.TxtTime.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtTime.ForeColor = System.Drawing.Color.Black
        Me.TxtTime.Location = New System.Drawing.Point(70, 49)
        Me.TxtTime.Name = "TxtTime"
        Me.TxtTime.Size = New System.Drawing.Size(145, 21)
        Me.TxtTime.TabIndex = 10
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Location = New System.Drawing.Point(3, 26)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(65, 21)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Location = New System.Drawing.Point(1, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(63, 19)
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(4, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 14)
        Me.Label2.Text = "사업자명"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(65, 21)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Location = New System.Drawing.Point(1, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(63, 19)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(4, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 14)
        Me.Label1.Text = "접속자명"
        '
        'TxtConTime
        '
        Me.TxtConTime.BackColor = System.Drawing.Color.White
        Me.TxtConTime.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtConTime.ForeColor = System.Drawing.Color.Black
        Me.TxtConTime.Location = New System.Drawing.Point(70, 26)
        Me.TxtConTime.Name = "TxtConTime"
        Me.TxtConTime.Size = New System.Drawing.Size(145, 21)
        Me.TxtConTime.TabIndex = 8
        '
        'TxtUser
        '
        Me.TxtUser.BackColor = System.Drawing.Color.White
        Me.TxtUser.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtUser.ForeColor = System.Drawing.Color.Black
        Me.TxtUser.Location = New System.Drawing.Point(70, 3)
        Me.TxtUser.Name = "TxtUser"
        Me.TxtUser.Size = New System.Drawing.Size(145, 21)
        Me.TxtUser.TabIndex = 6
        '
        'DGOptions
        '
        Me.DGOptions.BackgroundColor = System.Drawing.Color.White
        Me.DGOptions.Location = New System.Drawing.Point(317, 31)
        Me.DGOptions.Name = "DGOptions"
        Me.DGOptions.Size = New System.Drawing.Size(228, 161)
        Me.DGOptions.TabIndex = 13
        Me.DGOptions.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(70, 70)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        '
        'MenuItem17
        '
        Me.MenuItem17.Text = "일계표"
        '
        'FrmMain2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.DGOptions)
        Me.Controls.Add(Me.PnlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmMain2"
        Me.Text = "RALRAREX-PDA"
        Me.PnlMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem_Main As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_Basic As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_Entry As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_Detail As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_Silsa As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_Move As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_Print As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_Close As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TxtConTime As System.Windows.Forms.TextBox
    Friend WithEvents TxtUser As System.Windows.Forms.TextBox
    Friend WithEvents DGOptions As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem_Supo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_Backup As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents labVer3 As System.Windows.Forms.Label
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtTime As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents labVer4 As System.Windows.Forms.Label
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
End Class
