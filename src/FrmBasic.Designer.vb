<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBasic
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

    'Windows Form 디자이너를 사용하여 수정하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.CmbGubun = New System.Windows.Forms.ComboBox
        Me.TxtFind = New System.Windows.Forms.TextBox
        Me.BtnSelect = New System.Windows.Forms.Button
        Me.DGMain = New System.Windows.Forms.DataGrid
        Me.PnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "닫기"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.CmbGubun)
        Me.PnlMain.Controls.Add(Me.TxtFind)
        Me.PnlMain.Controls.Add(Me.BtnSelect)
        Me.PnlMain.Controls.Add(Me.DGMain)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 296)
        '
        'CmbGubun
        '
        Me.CmbGubun.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbGubun.Location = New System.Drawing.Point(4, 4)
        Me.CmbGubun.Name = "CmbGubun"
        Me.CmbGubun.Size = New System.Drawing.Size(68, 21)
        Me.CmbGubun.TabIndex = 0
        '
        'TxtFind
        '
        Me.TxtFind.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtFind.Location = New System.Drawing.Point(74, 4)
        Me.TxtFind.Name = "TxtFind"
        Me.TxtFind.Size = New System.Drawing.Size(106, 21)
        Me.TxtFind.TabIndex = 1
        '
        'BtnSelect
        '
        Me.BtnSelect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSelect.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnSelect.Location = New System.Drawing.Point(182, 4)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(54, 21)
        Me.BtnSelect.TabIndex = 2
        Me.BtnSelect.Text = "조회"
        '
        'DGMain
        '
        Me.DGMain.BackgroundColor = System.Drawing.Color.White
        Me.DGMain.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGMain.Location = New System.Drawing.Point(4, 29)
        Me.DGMain.Name = "DGMain"
        Me.DGMain.ReadOnly = True
        Me.DGMain.Size = New System.Drawing.Size(232, 262)
        Me.DGMain.TabIndex = 3
        '
        'FrmBasic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 296)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmBasic"
        Me.Text = "기초관리"
        Me.PnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents CmbGubun As System.Windows.Forms.ComboBox
    Friend WithEvents TxtFind As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents DGMain As System.Windows.Forms.DataGrid
End Class
