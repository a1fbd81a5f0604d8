<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDetail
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

    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.CmbKind = New System.Windows.Forms.ComboBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.DTdate1 = New System.Windows.Forms.DateTimePicker
        Me.Label86 = New System.Windows.Forms.Label
        Me.DTdate2 = New System.Windows.Forms.DateTimePicker
        Me.Panel63 = New System.Windows.Forms.Panel
        Me.dgList = New System.Windows.Forms.DataGrid
        Me.LblTotal = New System.Windows.Forms.Label
        Me.btnSearch = New System.Windows.Forms.Button
        Me.BtnCls = New System.Windows.Forms.Button
        Me.PnlMain.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.CmbKind)
        Me.PnlMain.Controls.Add(Me.Panel10)
        Me.PnlMain.Controls.Add(Me.DTdate1)
        Me.PnlMain.Controls.Add(Me.Label86)
        Me.PnlMain.Controls.Add(Me.DTdate2)
        Me.PnlMain.Controls.Add(Me.Panel63)
        Me.PnlMain.Controls.Add(Me.LblTotal)
        Me.PnlMain.Controls.Add(Me.btnSearch)
        Me.PnlMain.Controls.Add(Me.BtnCls)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 296)
        '
        'CmbKind
        '
        Me.CmbKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbKind.Location = New System.Drawing.Point(4, 4)
        Me.CmbKind.Name = "CmbKind"
        Me.CmbKind.Size = New System.Drawing.Size(80, 23)
        Me.CmbKind.TabIndex = 1
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Black
        Me.Panel10.Controls.Add(Me.Panel11)
        Me.Panel10.Location = New System.Drawing.Point(4, 30)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(35, 21)
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel11.Controls.Add(Me.Label8)
        Me.Panel11.Location = New System.Drawing.Point(1, 1)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(33, 19)
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(2, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 14)
        Me.Label8.Text = "일자"
        '
        'DTdate1
        '
        Me.DTdate1.CustomFormat = "yyyy-MM-dd"
        Me.DTdate1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTdate1.Location = New System.Drawing.Point(41, 30)
        Me.DTdate1.Name = "DTdate1"
        Me.DTdate1.Size = New System.Drawing.Size(88, 22)
        Me.DTdate1.TabIndex = 2
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label86.ForeColor = System.Drawing.Color.Black
        Me.Label86.Location = New System.Drawing.Point(130, 31)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(19, 19)
        Me.Label86.Text = "~"
        '
        'DTdate2
        '
        Me.DTdate2.CustomFormat = "yyyy-MM-dd"
        Me.DTdate2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTdate2.Location = New System.Drawing.Point(149, 30)
        Me.DTdate2.Name = "DTdate2"
        Me.DTdate2.Size = New System.Drawing.Size(88, 22)
        Me.DTdate2.TabIndex = 3
        '
        'Panel63
        '
        Me.Panel63.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel63.Controls.Add(Me.dgList)
        Me.Panel63.Location = New System.Drawing.Point(4, 54)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(232, 194)
        '
        'dgList
        '
        Me.dgList.BackgroundColor = System.Drawing.Color.White
        Me.dgList.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dgList.Location = New System.Drawing.Point(2, 2)
        Me.dgList.Name = "dgList"
        Me.dgList.ReadOnly = True
        Me.dgList.Size = New System.Drawing.Size(228, 190)
        Me.dgList.TabIndex = 4
        '
        'LblTotal
        '
        Me.LblTotal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LblTotal.ForeColor = System.Drawing.Color.Black
        Me.LblTotal.Location = New System.Drawing.Point(4, 250)
        Me.LblTotal.Name = "LblTotal"
        Me.LblTotal.Size = New System.Drawing.Size(232, 18)
        Me.LblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnSearch.ForeColor = System.Drawing.Color.Black
        Me.btnSearch.Location = New System.Drawing.Point(5, 272)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(93, 21)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Text = "조회"
        '
        'BtnCls
        '
        Me.BtnCls.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCls.ForeColor = System.Drawing.Color.Black
        Me.BtnCls.Location = New System.Drawing.Point(189, 272)
        Me.BtnCls.Name = "BtnCls"
        Me.BtnCls.Size = New System.Drawing.Size(46, 21)
        Me.BtnCls.TabIndex = 6
        Me.BtnCls.Text = "닫기"
        '
        'FrmDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDetail"
        Me.Text = "처리내역"
        Me.PnlMain.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel63.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents CmbKind As System.Windows.Forms.ComboBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DTdate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents DTdate2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel63 As System.Windows.Forms.Panel
    Friend WithEvents dgList As System.Windows.Forms.DataGrid
    Friend WithEvents LblTotal As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents BtnCls As System.Windows.Forms.Button
End Class
