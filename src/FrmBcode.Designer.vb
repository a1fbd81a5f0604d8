<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBcode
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtBcode = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabName = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabNorm = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.LabBuyPrice = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LabSalePrice = New System.Windows.Forms.Label
        Me.DGStore = New System.Windows.Forms.DataGrid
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
        Me.PnlMain.Controls.Add(Me.Label1)
        Me.PnlMain.Controls.Add(Me.TxtBcode)
        Me.PnlMain.Controls.Add(Me.Label2)
        Me.PnlMain.Controls.Add(Me.LabName)
        Me.PnlMain.Controls.Add(Me.Label3)
        Me.PnlMain.Controls.Add(Me.LabNorm)
        Me.PnlMain.Controls.Add(Me.Label4)
        Me.PnlMain.Controls.Add(Me.LabBuyPrice)
        Me.PnlMain.Controls.Add(Me.Label5)
        Me.PnlMain.Controls.Add(Me.LabSalePrice)
        Me.PnlMain.Controls.Add(Me.DGStore)
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 296)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Text = "바코드"
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 21)
        '
        'TxtBcode
        '
        Me.TxtBcode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtBcode.Location = New System.Drawing.Point(70, 4)
        Me.TxtBcode.Name = "TxtBcode"
        Me.TxtBcode.Size = New System.Drawing.Size(166, 21)
        Me.TxtBcode.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Text = "상품명"
        Me.Label2.Location = New System.Drawing.Point(4, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 21)
        '
        'LabName
        '
        Me.LabName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.LabName.Location = New System.Drawing.Point(70, 29)
        Me.LabName.Name = "LabName"
        Me.LabName.Size = New System.Drawing.Size(166, 21)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Text = "규격"
        Me.Label3.Location = New System.Drawing.Point(4, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 21)
        '
        'LabNorm
        '
        Me.LabNorm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.LabNorm.Location = New System.Drawing.Point(70, 54)
        Me.LabNorm.Name = "LabNorm"
        Me.LabNorm.Size = New System.Drawing.Size(166, 21)
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Text = "매입단가"
        Me.Label4.Location = New System.Drawing.Point(4, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 21)
        '
        'LabBuyPrice
        '
        Me.LabBuyPrice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.LabBuyPrice.Location = New System.Drawing.Point(70, 79)
        Me.LabBuyPrice.Name = "LabBuyPrice"
        Me.LabBuyPrice.Size = New System.Drawing.Size(166, 21)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.Text = "매출단가"
        Me.Label5.Location = New System.Drawing.Point(4, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 21)
        '
        'LabSalePrice
        '
        Me.LabSalePrice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.LabSalePrice.Location = New System.Drawing.Point(70, 104)
        Me.LabSalePrice.Name = "LabSalePrice"
        Me.LabSalePrice.Size = New System.Drawing.Size(166, 21)
        '
        'DGStore
        '
        Me.DGStore.BackgroundColor = System.Drawing.Color.White
        Me.DGStore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGStore.ReadOnly = True
        Me.DGStore.Location = New System.Drawing.Point(4, 129)
        Me.DGStore.Name = "DGStore"
        Me.DGStore.Size = New System.Drawing.Size(232, 162)
        Me.DGStore.TabIndex = 1
        '
        'FrmBcode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 296)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmBcode"
        Me.Text = "스캐너"
        Me.PnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtBcode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabName As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabNorm As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabBuyPrice As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabSalePrice As System.Windows.Forms.Label
    Friend WithEvents DGStore As System.Windows.Forms.DataGrid
End Class
