<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMsgTestDB
    Inherits System.Windows.Forms.Form

    'Form에서 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabMsg = New System.Windows.Forms.Label
        Me.BtnTestDB = New System.Windows.Forms.Button
        Me.BtnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabMsg
        '
        Me.LabMsg.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LabMsg.Location = New System.Drawing.Point(10, 20)
        Me.LabMsg.Name = "LabMsg"
        Me.LabMsg.Size = New System.Drawing.Size(220, 90)
        Me.LabMsg.Text = "저장된 데이터가 없습니다." & vbNewLine & vbNewLine & "PC에서 데이터를 전송받거나" & vbNewLine & "테스트 데이터를 생성하세요."
        '
        'BtnTestDB
        '
        Me.BtnTestDB.BackColor = System.Drawing.Color.LemonChiffon
        Me.BtnTestDB.Location = New System.Drawing.Point(10, 120)
        Me.BtnTestDB.Name = "BtnTestDB"
        Me.BtnTestDB.Size = New System.Drawing.Size(220, 30)
        Me.BtnTestDB.TabIndex = 0
        Me.BtnTestDB.Text = "테스트 데이터 생성"
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(10, 160)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(220, 30)
        Me.BtnClose.TabIndex = 1
        Me.BtnClose.Text = "닫 기"
        '
        'FrmMsgTestDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 210)
        Me.Controls.Add(Me.LabMsg)
        Me.Controls.Add(Me.BtnTestDB)
        Me.Controls.Add(Me.BtnClose)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMsgTestDB"
        Me.Text = "데이터 없음"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabMsg As System.Windows.Forms.Label
    Friend WithEvents BtnTestDB As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
End Class
