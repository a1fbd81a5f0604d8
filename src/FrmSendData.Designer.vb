<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSendData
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
        Me.Panel63 = New System.Windows.Forms.Panel
        Me.dgList = New System.Windows.Forms.DataGrid
        Me.LblResult = New System.Windows.Forms.Label
        Me.BtnSend = New System.Windows.Forms.Button
        Me.BtnCls = New System.Windows.Forms.Button
        Me.PnlDel = New System.Windows.Forms.Panel
        Me.LblDel = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.PnlMain.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.PnlDel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.Panel63)
        Me.PnlMain.Controls.Add(Me.LblResult)
        Me.PnlMain.Controls.Add(Me.BtnSend)
        Me.PnlMain.Controls.Add(Me.BtnCls)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 296)
        '
        'Panel63
        '
        Me.Panel63.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel63.Controls.Add(Me.dgList)
        Me.Panel63.Location = New System.Drawing.Point(4, 4)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(232, 200)
        '
        'dgList
        '
        Me.dgList.BackgroundColor = System.Drawing.Color.White
        Me.dgList.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dgList.Location = New System.Drawing.Point(2, 2)
        Me.dgList.Name = "dgList"
        Me.dgList.ReadOnly = True
        Me.dgList.Size = New System.Drawing.Size(228, 196)
        Me.dgList.TabIndex = 1
        '
        'LblResult
        '
        Me.LblResult.ForeColor = System.Drawing.Color.Black
        Me.LblResult.Location = New System.Drawing.Point(4, 208)
        Me.LblResult.Name = "LblResult"
        Me.LblResult.Size = New System.Drawing.Size(232, 60)
        '
        'BtnSend
        '
        Me.BtnSend.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSend.ForeColor = System.Drawing.Color.Black
        Me.BtnSend.Location = New System.Drawing.Point(5, 272)
        Me.BtnSend.Name = "BtnSend"
        Me.BtnSend.Size = New System.Drawing.Size(93, 21)
        Me.BtnSend.TabIndex = 2
        Me.BtnSend.Text = "전송"
        '
        'BtnCls
        '
        Me.BtnCls.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCls.ForeColor = System.Drawing.Color.Black
        Me.BtnCls.Location = New System.Drawing.Point(189, 272)
        Me.BtnCls.Name = "BtnCls"
        Me.BtnCls.Size = New System.Drawing.Size(46, 21)
        Me.BtnCls.TabIndex = 3
        Me.BtnCls.Text = "닫기"
        '
        'PnlDel
        '
        Me.PnlDel.BackColor = System.Drawing.Color.White
        Me.PnlDel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlDel.Controls.Add(Me.LblDel)
        Me.PnlDel.Location = New System.Drawing.Point(346, 159)
        Me.PnlDel.Name = "PnlDel"
        Me.PnlDel.Size = New System.Drawing.Size(150, 42)
        Me.PnlDel.Visible = False
        '
        'LblDel
        '
        Me.LblDel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblDel.Location = New System.Drawing.Point(0, 12)
        Me.LblDel.Name = "LblDel"
        Me.LblDel.Size = New System.Drawing.Size(148, 18)
        Me.LblDel.Text = "삭제되었습니다"
        Me.LblDel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrmSendData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.PnlDel)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSendData"
        Me.Text = "데이터전송삭제"
        Me.PnlMain.ResumeLayout(False)
        Me.Panel63.ResumeLayout(False)
        Me.PnlDel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents Panel63 As System.Windows.Forms.Panel
    Friend WithEvents dgList As System.Windows.Forms.DataGrid
    Friend WithEvents LblResult As System.Windows.Forms.Label
    Friend WithEvents BtnSend As System.Windows.Forms.Button
    Friend WithEvents BtnCls As System.Windows.Forms.Button
    Friend WithEvents PnlDel As System.Windows.Forms.Panel
    Friend WithEvents LblDel As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
