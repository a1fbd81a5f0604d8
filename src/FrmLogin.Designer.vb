<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLogin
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

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLogin))
        Me.pnlLogin = New System.Windows.Forms.Panel
        Me.CmbPicel = New System.Windows.Forms.ComboBox
        Me.LabSendVer = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TxtCount = New System.Windows.Forms.TextBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Btnlogin = New System.Windows.Forms.Button
        Me.ChkPW = New System.Windows.Forms.CheckBox
        Me.labVer = New System.Windows.Forms.Label
        Me.LabSendDate = New System.Windows.Forms.Label
        Me.lblVer = New System.Windows.Forms.Label
        Me.cmbOSType = New System.Windows.Forms.ComboBox
        Me.btnFormat = New System.Windows.Forms.Button
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.txtID = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuImpo = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuKey = New System.Windows.Forms.MenuItem
        Me.MenuEnd = New System.Windows.Forms.MenuItem
        Me.PnlImpo = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.BtnOK = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.labVer2 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DGOptions = New System.Windows.Forms.DataGrid
        Me.Pnlagree = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.BtnOK2 = New System.Windows.Forms.Button
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.pnlLogin.SuspendLayout()
        Me.PnlImpo.SuspendLayout()
        Me.Pnlagree.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLogin
        '
        Me.pnlLogin.BackColor = System.Drawing.Color.White
        Me.pnlLogin.Controls.Add(Me.CmbPicel)
        Me.pnlLogin.Controls.Add(Me.LabSendVer)
        Me.pnlLogin.Controls.Add(Me.Label22)
        Me.pnlLogin.Controls.Add(Me.TxtCount)
        Me.pnlLogin.Controls.Add(Me.ProgressBar1)
        Me.pnlLogin.Controls.Add(Me.Btnlogin)
        Me.pnlLogin.Controls.Add(Me.ChkPW)
        Me.pnlLogin.Controls.Add(Me.labVer)
        Me.pnlLogin.Controls.Add(Me.LabSendDate)
        Me.pnlLogin.Controls.Add(Me.lblVer)
        Me.pnlLogin.Controls.Add(Me.cmbOSType)
        Me.pnlLogin.Controls.Add(Me.btnFormat)
        Me.pnlLogin.Controls.Add(Me.txtPass)
        Me.pnlLogin.Controls.Add(Me.txtID)
        Me.pnlLogin.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.pnlLogin, "pnlLogin")
        Me.pnlLogin.Name = "pnlLogin"
        '
        'CmbPicel
        '
        Me.CmbPicel.BackColor = System.Drawing.SystemColors.Control
        Me.CmbPicel.ForeColor = System.Drawing.Color.Black
        Me.CmbPicel.Items.Add(resources.GetString("CmbPicel.Items"))
        Me.CmbPicel.Items.Add(resources.GetString("CmbPicel.Items1"))
        Me.CmbPicel.Items.Add(resources.GetString("CmbPicel.Items2"))
        resources.ApplyResources(Me.CmbPicel, "CmbPicel")
        Me.CmbPicel.Name = "CmbPicel"
        '
        'LabSendVer
        '
        Me.LabSendVer.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        resources.ApplyResources(Me.LabSendVer, "LabSendVer")
        Me.LabSendVer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabSendVer.Name = "LabSendVer"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Name = "Label22"
        '
        'TxtCount
        '
        resources.ApplyResources(Me.TxtCount, "TxtCount")
        Me.TxtCount.Name = "TxtCount"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'Btnlogin
        '
        Me.Btnlogin.BackColor = System.Drawing.Color.LemonChiffon
        resources.ApplyResources(Me.Btnlogin, "Btnlogin")
        Me.Btnlogin.ForeColor = System.Drawing.Color.Black
        Me.Btnlogin.Name = "Btnlogin"
        '
        'ChkPW
        '
        Me.ChkPW.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        resources.ApplyResources(Me.ChkPW, "ChkPW")
        Me.ChkPW.ForeColor = System.Drawing.Color.Black
        Me.ChkPW.Name = "ChkPW"
        '
        'labVer
        '
        Me.labVer.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        resources.ApplyResources(Me.labVer, "labVer")
        Me.labVer.ForeColor = System.Drawing.Color.Red
        Me.labVer.Name = "labVer"
        '
        'LabSendDate
        '
        Me.LabSendDate.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        resources.ApplyResources(Me.LabSendDate, "LabSendDate")
        Me.LabSendDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabSendDate.Name = "LabSendDate"
        '
        'lblVer
        '
        resources.ApplyResources(Me.lblVer, "lblVer")
        Me.lblVer.Name = "lblVer"
        '
        'cmbOSType
        '
        Me.cmbOSType.BackColor = System.Drawing.SystemColors.Control
        Me.cmbOSType.ForeColor = System.Drawing.Color.Black
        Me.cmbOSType.Items.Add(resources.GetString("cmbOSType.Items"))
        Me.cmbOSType.Items.Add(resources.GetString("cmbOSType.Items1"))
        Me.cmbOSType.Items.Add(resources.GetString("cmbOSType.Items2"))
        resources.ApplyResources(Me.cmbOSType, "cmbOSType")
        Me.cmbOSType.Name = "cmbOSType"
        '
        'btnFormat
        '
        Me.btnFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.btnFormat, "btnFormat")
        Me.btnFormat.ForeColor = System.Drawing.Color.Black
        Me.btnFormat.Name = "btnFormat"
        '
        'txtPass
        '
        Me.txtPass.BackColor = System.Drawing.Color.White
        Me.txtPass.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtPass, "txtPass")
        Me.txtPass.Name = "txtPass"
        '
        'txtID
        '
        Me.txtID.BackColor = System.Drawing.Color.White
        Me.txtID.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtID, "txtID")
        Me.txtID.Name = "txtID"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.MainMenu1.MenuItems.Add(Me.MenuImpo)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuKey)
        Me.MainMenu1.MenuItems.Add(Me.MenuEnd)
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        '
        'MenuItem4
        '
        resources.ApplyResources(Me.MenuItem4, "MenuItem4")
        '
        'MenuImpo
        '
        resources.ApplyResources(Me.MenuImpo, "MenuImpo")
        '
        'MenuItem1
        '
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'MenuKey
        '
        resources.ApplyResources(Me.MenuKey, "MenuKey")
        '
        'MenuEnd
        '
        resources.ApplyResources(Me.MenuEnd, "MenuEnd")
        '
        'PnlImpo
        '
        Me.PnlImpo.BackColor = System.Drawing.Color.White
        Me.PnlImpo.Controls.Add(Me.PictureBox2)
        Me.PnlImpo.Controls.Add(Me.Label6)
        Me.PnlImpo.Controls.Add(Me.BtnOK)
        Me.PnlImpo.Controls.Add(Me.Label5)
        Me.PnlImpo.Controls.Add(Me.Label4)
        Me.PnlImpo.Controls.Add(Me.Label3)
        Me.PnlImpo.Controls.Add(Me.labVer2)
        Me.PnlImpo.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.PnlImpo, "PnlImpo")
        Me.PnlImpo.Name = "PnlImpo"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'BtnOK
        '
        resources.ApplyResources(Me.BtnOK, "BtnOK")
        Me.BtnOK.Name = "BtnOK"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'labVer2
        '
        Me.labVer2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.labVer2.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.labVer2, "labVer2")
        Me.labVer2.Name = "labVer2"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'DGOptions
        '
        Me.DGOptions.BackgroundColor = System.Drawing.Color.White
        resources.ApplyResources(Me.DGOptions, "DGOptions")
        Me.DGOptions.Name = "DGOptions"
        '
        'Pnlagree
        '
        Me.Pnlagree.BackColor = System.Drawing.Color.White
        Me.Pnlagree.Controls.Add(Me.Panel1)
        Me.Pnlagree.Controls.Add(Me.Label7)
        Me.Pnlagree.Controls.Add(Me.BtnOK2)
        resources.ApplyResources(Me.Pnlagree, "Pnlagree")
        Me.Pnlagree.Name = "Pnlagree"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Name = "Panel1"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label19.Name = "Label19"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Name = "Label16"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.Name = "Label9"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.ForeColor = System.Drawing.Color.Green
        Me.Label14.Name = "Label14"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.Green
        Me.Label13.Name = "Label13"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Name = "Label8"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label12.Name = "Label12"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'BtnOK2
        '
        resources.ApplyResources(Me.BtnOK2, "BtnOK2")
        Me.BtnOK2.Name = "BtnOK2"
        '
        'MenuItem3
        '
        resources.ApplyResources(Me.MenuItem3, "MenuItem3")
        '
        'FrmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Pnlagree)
        Me.Controls.Add(Me.PnlImpo)
        Me.Controls.Add(Me.DGOptions)
        Me.Controls.Add(Me.pnlLogin)
        Me.ForeColor = System.Drawing.Color.Crimson
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmLogin"
        Me.pnlLogin.ResumeLayout(False)
        Me.PnlImpo.ResumeLayout(False)
        Me.Pnlagree.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLogin As System.Windows.Forms.Panel
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnFormat As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents cmbOSType As System.Windows.Forms.ComboBox
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents LabSendDate As System.Windows.Forms.Label
    Friend WithEvents labVer As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuImpo As System.Windows.Forms.MenuItem
    Friend WithEvents PnlImpo As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labVer2 As System.Windows.Forms.Label
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MenuKey As System.Windows.Forms.MenuItem
    Friend WithEvents DGOptions As System.Windows.Forms.DataGrid
    Friend WithEvents ChkPW As System.Windows.Forms.CheckBox
    Friend WithEvents MenuEnd As System.Windows.Forms.MenuItem
    Friend WithEvents Btnlogin As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Pnlagree As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BtnOK2 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtCount As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents LabSendVer As System.Windows.Forms.Label
    Friend WithEvents CmbPicel As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
End Class
