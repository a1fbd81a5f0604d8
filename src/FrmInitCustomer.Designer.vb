<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInitCustomer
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
        Me.pnlCustomer = New System.Windows.Forms.Panel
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
        Me.PnlChoSel.SuspendLayout()
        Me.pnlCustomer.SuspendLayout()
        Me.Panel80.SuspendLayout()
        Me.PnlChoSung.SuspendLayout()
        Me.SuspendLayout()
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
        Me.PnlChoSel.Location = New System.Drawing.Point(388, 137)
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
        'pnlCustomer
        '
        Me.pnlCustomer.BackColor = System.Drawing.Color.White
        Me.pnlCustomer.Controls.Add(Me.PnlChoSung)
        Me.pnlCustomer.Controls.Add(Me.Label73)
        Me.pnlCustomer.Controls.Add(Me.Panel80)
        Me.pnlCustomer.Controls.Add(Me.btnCclose)
        Me.pnlCustomer.Location = New System.Drawing.Point(0, 0)
        Me.pnlCustomer.Name = "pnlCustomer"
        Me.pnlCustomer.Size = New System.Drawing.Size(240, 296)
        '
        'Label73
        '
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(9, 251)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(111, 18)
        Me.Label73.Text = "*내역 선택[클릭]"
        '
        'Panel80
        '
        Me.Panel80.BackColor = System.Drawing.Color.Teal
        Me.Panel80.Controls.Add(Me.DGCustomer)
        Me.Panel80.Location = New System.Drawing.Point(4, 26)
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
        Me.btnCclose.Location = New System.Drawing.Point(181, 248)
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
        Me.PnlChoSung.Location = New System.Drawing.Point(4, 0)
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
        'FrmInitCustomer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.PnlChoSel)
        Me.Controls.Add(Me.pnlCustomer)
        Me.Name = "FrmInitCustomer"
        Me.Text = "초성검색"
        Me.PnlChoSel.ResumeLayout(False)
        Me.pnlCustomer.ResumeLayout(False)
        Me.Panel80.ResumeLayout(False)
        Me.PnlChoSung.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlChoSel As System.Windows.Forms.Panel
    Friend WithEvents BtnChosung12 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung08 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung04 As System.Windows.Forms.Button
    Friend WithEvents BtnChosungClose As System.Windows.Forms.Button
    Friend WithEvents BtnChosung14 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung13 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung11 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung10 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung09 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung07 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung06 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung05 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung03 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung02 As System.Windows.Forms.Button
    Friend WithEvents BtnChosung01 As System.Windows.Forms.Button
    Friend WithEvents pnlCustomer As System.Windows.Forms.Panel
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Panel80 As System.Windows.Forms.Panel
    Friend WithEvents DGCustomer As System.Windows.Forms.DataGrid
    Friend WithEvents btnCclose As System.Windows.Forms.Button
    Friend WithEvents PnlChoSung As System.Windows.Forms.Panel
    Friend WithEvents BtnStrCus14 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus13 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus12 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus11 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus10 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus09 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus08 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus07 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus06 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus05 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus04 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus03 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus02 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus01 As System.Windows.Forms.Button

End Class
