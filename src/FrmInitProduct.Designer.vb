<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInitProduct
      Inherits System.Windows.Forms.Form

      '폼이 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
      <System.Diagnostics.DebuggerNonUserCode()> _
      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                  components.Dispose()
            End If
            MyBase.Dispose(disposing)
      End Sub

      'Windows Form 디자이너에 필요
      Private components As System.ComponentModel.IContainer

      '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
      '수정하려면 Windows Form 디자이너를 사용하십시오.  
      '코드 편집기를 사용하여 수정하지 마십시오.
      <System.Diagnostics.DebuggerStepThrough()> _
      Private Sub InitializeComponent()
            pnlProduct = New System.Windows.Forms.Panel()
            Label74 = New System.Windows.Forms.Label()
            Panel82 = New System.Windows.Forms.Panel()
            DGProduct = New System.Windows.Forms.DataGrid()
            btnPclose = New System.Windows.Forms.Button()
            PnlChoSungPro = New System.Windows.Forms.Panel()
            BtnStrPro14 = New System.Windows.Forms.Button()
            BtnStrPro13 = New System.Windows.Forms.Button()
            BtnStrPro12 = New System.Windows.Forms.Button()
            BtnStrPro11 = New System.Windows.Forms.Button()
            BtnStrPro10 = New System.Windows.Forms.Button()
            BtnStrPro09 = New System.Windows.Forms.Button()
            BtnStrPro08 = New System.Windows.Forms.Button()
            BtnStrPro07 = New System.Windows.Forms.Button()
            BtnStrPro06 = New System.Windows.Forms.Button()
            BtnStrPro05 = New System.Windows.Forms.Button()
            BtnStrPro04 = New System.Windows.Forms.Button()
            BtnStrPro03 = New System.Windows.Forms.Button()
            BtnStrPro02 = New System.Windows.Forms.Button()
            BtnStrPro01 = New System.Windows.Forms.Button()
            PnlChoSel = New System.Windows.Forms.Panel()
            BtnChosung12 = New System.Windows.Forms.Button()
            BtnChosung08 = New System.Windows.Forms.Button()
            BtnChosung04 = New System.Windows.Forms.Button()
            BtnChosungClose = New System.Windows.Forms.Button()
            BtnChosung14 = New System.Windows.Forms.Button()
            BtnChosung13 = New System.Windows.Forms.Button()
            BtnChosung11 = New System.Windows.Forms.Button()
            BtnChosung10 = New System.Windows.Forms.Button()
            BtnChosung09 = New System.Windows.Forms.Button()
            BtnChosung07 = New System.Windows.Forms.Button()
            BtnChosung06 = New System.Windows.Forms.Button()
            BtnChosung05 = New System.Windows.Forms.Button()
            BtnChosung03 = New System.Windows.Forms.Button()
            BtnChosung02 = New System.Windows.Forms.Button()
            BtnChosung01 = New System.Windows.Forms.Button()
            pnlProduct.SuspendLayout()
            Panel82.SuspendLayout()
            PnlChoSungPro.SuspendLayout()
            PnlChoSel.SuspendLayout()
            SuspendLayout()
            ' 
            ' pnlProduct
            ' 
            pnlProduct.BackColor = System.Drawing.Color.White
            pnlProduct.Controls.Add(Label74)
            pnlProduct.Controls.Add(Panel82)
            pnlProduct.Controls.Add(btnPclose)
            pnlProduct.Controls.Add(PnlChoSungPro)
            pnlProduct.Location = New System.Drawing.Point(0, 0)
            pnlProduct.Name = "pnlProduct"
            pnlProduct.Size = New System.Drawing.Size(240, 296)
            ' 
            ' Label74
            ' 
            Label74.Font = New System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular)
            Label74.ForeColor = System.Drawing.Color.Blue
            Label74.Location = New System.Drawing.Point(7, 249)
            Label74.Name = "Label74"
            Label74.Size = New System.Drawing.Size(156, 17)
            Label74.Text = "*검색된 내역 선택[클릭]"
            ' 
            ' Panel82
            ' 
            Panel82.BackColor = System.Drawing.Color.Teal
            Panel82.Controls.Add(DGProduct)
            Panel82.Location = New System.Drawing.Point(5, 29)
            Panel82.Name = "Panel82"
            Panel82.Size = New System.Drawing.Size(232, 211)
            ' 
            ' DGProduct
            ' 
            DGProduct.BackgroundColor = System.Drawing.Color.White
            DGProduct.Font = New System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Regular)
            DGProduct.Location = New System.Drawing.Point(2, 2)
            DGProduct.Name = "DGProduct"
            DGProduct.RowHeadersVisible = False
            DGProduct.Size = New System.Drawing.Size(228, 205)
            DGProduct.TabIndex = 1
            ' 
            ' btnPclose
            ' 
            btnPclose.BackColor = System.Drawing.Color.LightSteelBlue
            btnPclose.ForeColor = System.Drawing.Color.Black
            btnPclose.Location = New System.Drawing.Point(181, 246)
            btnPclose.Name = "btnPclose"
            btnPclose.Size = New System.Drawing.Size(54, 21)
            btnPclose.TabIndex = 1
            btnPclose.Text = "닫기"
            ' 
            ' PnlChoSungPro
            ' 
            PnlChoSungPro.BackColor = System.Drawing.Color.White
            PnlChoSungPro.Controls.Add(BtnStrPro14)
            PnlChoSungPro.Controls.Add(BtnStrPro13)
            PnlChoSungPro.Controls.Add(BtnStrPro12)
            PnlChoSungPro.Controls.Add(BtnStrPro11)
            PnlChoSungPro.Controls.Add(BtnStrPro10)
            PnlChoSungPro.Controls.Add(BtnStrPro09)
            PnlChoSungPro.Controls.Add(BtnStrPro08)
            PnlChoSungPro.Controls.Add(BtnStrPro07)
            PnlChoSungPro.Controls.Add(BtnStrPro06)
            PnlChoSungPro.Controls.Add(BtnStrPro05)
            PnlChoSungPro.Controls.Add(BtnStrPro04)
            PnlChoSungPro.Controls.Add(BtnStrPro03)
            PnlChoSungPro.Controls.Add(BtnStrPro02)
            PnlChoSungPro.Controls.Add(BtnStrPro01)
            PnlChoSungPro.Location = New System.Drawing.Point(3, 3)
            PnlChoSungPro.Name = "PnlChoSungPro"
            PnlChoSungPro.Size = New System.Drawing.Size(232, 22)
            ' 
            ' BtnStrPro14
            ' 
            BtnStrPro14.Location = New System.Drawing.Point(212, 2)
            BtnStrPro14.Name = "BtnStrPro14"
            BtnStrPro14.Size = New System.Drawing.Size(16, 18)
            BtnStrPro14.TabIndex = 36
            BtnStrPro14.Text = "ㅎ"
            ' 
            ' BtnStrPro13
            ' 
            BtnStrPro13.Location = New System.Drawing.Point(196, 2)
            BtnStrPro13.Name = "BtnStrPro13"
            BtnStrPro13.Size = New System.Drawing.Size(16, 18)
            BtnStrPro13.TabIndex = 35
            BtnStrPro13.Text = "ㅍ"
            ' 
            ' BtnStrPro12
            ' 
            BtnStrPro12.Location = New System.Drawing.Point(180, 2)
            BtnStrPro12.Name = "BtnStrPro12"
            BtnStrPro12.Size = New System.Drawing.Size(16, 18)
            BtnStrPro12.TabIndex = 34
            BtnStrPro12.Text = "ㅌ"
            ' 
            ' BtnStrPro11
            ' 
            BtnStrPro11.Location = New System.Drawing.Point(164, 2)
            BtnStrPro11.Name = "BtnStrPro11"
            BtnStrPro11.Size = New System.Drawing.Size(16, 18)
            BtnStrPro11.TabIndex = 33
            BtnStrPro11.Text = "ㅋ"
            ' 
            ' BtnStrPro10
            ' 
            BtnStrPro10.Location = New System.Drawing.Point(148, 2)
            BtnStrPro10.Name = "BtnStrPro10"
            BtnStrPro10.Size = New System.Drawing.Size(16, 18)
            BtnStrPro10.TabIndex = 32
            BtnStrPro10.Text = "ㅊ"
            ' 
            ' BtnStrPro09
            ' 
            BtnStrPro09.Location = New System.Drawing.Point(132, 2)
            BtnStrPro09.Name = "BtnStrPro09"
            BtnStrPro09.Size = New System.Drawing.Size(16, 18)
            BtnStrPro09.TabIndex = 31
            BtnStrPro09.Text = "ㅈ"
            ' 
            ' BtnStrPro08
            ' 
            BtnStrPro08.Location = New System.Drawing.Point(116, 2)
            BtnStrPro08.Name = "BtnStrPro08"
            BtnStrPro08.Size = New System.Drawing.Size(16, 18)
            BtnStrPro08.TabIndex = 30
            BtnStrPro08.Text = "ㅇ"
            ' 
            ' BtnStrPro07
            ' 
            BtnStrPro07.Location = New System.Drawing.Point(100, 2)
            BtnStrPro07.Name = "BtnStrPro07"
            BtnStrPro07.Size = New System.Drawing.Size(16, 18)
            BtnStrPro07.TabIndex = 29
            BtnStrPro07.Text = "ㅅ"
            ' 
            ' BtnStrPro06
            ' 
            BtnStrPro06.Location = New System.Drawing.Point(84, 2)
            BtnStrPro06.Name = "BtnStrPro06"
            BtnStrPro06.Size = New System.Drawing.Size(16, 18)
            BtnStrPro06.TabIndex = 28
            BtnStrPro06.Text = "ㅂ"
            ' 
            ' BtnStrPro05
            ' 
            BtnStrPro05.Location = New System.Drawing.Point(68, 2)
            BtnStrPro05.Name = "BtnStrPro05"
            BtnStrPro05.Size = New System.Drawing.Size(16, 18)
            BtnStrPro05.TabIndex = 27
            BtnStrPro05.Text = "ㅁ"
            ' 
            ' BtnStrPro04
            ' 
            BtnStrPro04.Location = New System.Drawing.Point(52, 2)
            BtnStrPro04.Name = "BtnStrPro04"
            BtnStrPro04.Size = New System.Drawing.Size(16, 18)
            BtnStrPro04.TabIndex = 26
            BtnStrPro04.Text = "ㄹ"
            ' 
            ' BtnStrPro03
            ' 
            BtnStrPro03.Location = New System.Drawing.Point(36, 2)
            BtnStrPro03.Name = "BtnStrPro03"
            BtnStrPro03.Size = New System.Drawing.Size(16, 18)
            BtnStrPro03.TabIndex = 25
            BtnStrPro03.Text = "ㄷ"
            ' 
            ' BtnStrPro02
            ' 
            BtnStrPro02.Location = New System.Drawing.Point(20, 2)
            BtnStrPro02.Name = "BtnStrPro02"
            BtnStrPro02.Size = New System.Drawing.Size(16, 18)
            BtnStrPro02.TabIndex = 24
            BtnStrPro02.Text = "ㄴ"
            ' 
            ' BtnStrPro01
            ' 
            BtnStrPro01.Location = New System.Drawing.Point(4, 2)
            BtnStrPro01.Name = "BtnStrPro01"
            BtnStrPro01.Size = New System.Drawing.Size(16, 18)
            BtnStrPro01.TabIndex = 23
            BtnStrPro01.Text = "ㄱ"
            ' 
            ' PnlChoSel
            ' 
            PnlChoSel.BackColor = System.Drawing.Color.FromArgb(CByte(128), CByte(192), CByte(255))
            PnlChoSel.Controls.Add(BtnChosung12)
            PnlChoSel.Controls.Add(BtnChosung08)
            PnlChoSel.Controls.Add(BtnChosung04)
            PnlChoSel.Controls.Add(BtnChosungClose)
            PnlChoSel.Controls.Add(BtnChosung14)
            PnlChoSel.Controls.Add(BtnChosung13)
            PnlChoSel.Controls.Add(BtnChosung11)
            PnlChoSel.Controls.Add(BtnChosung10)
            PnlChoSel.Controls.Add(BtnChosung09)
            PnlChoSel.Controls.Add(BtnChosung07)
            PnlChoSel.Controls.Add(BtnChosung06)
            PnlChoSel.Controls.Add(BtnChosung05)
            PnlChoSel.Controls.Add(BtnChosung03)
            PnlChoSel.Controls.Add(BtnChosung02)
            PnlChoSel.Controls.Add(BtnChosung01)
            PnlChoSel.Location = New System.Drawing.Point(405, 105)
            PnlChoSel.Name = "PnlChoSel"
            PnlChoSel.Size = New System.Drawing.Size(193, 193)
            PnlChoSel.Visible = False
            ' 
            ' BtnChosung12
            ' 
            BtnChosung12.BackColor = System.Drawing.Color.LightBlue
            BtnChosung12.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung12.ForeColor = System.Drawing.Color.Black
            BtnChosung12.Location = New System.Drawing.Point(144, 97)
            BtnChosung12.Name = "BtnChosung12"
            BtnChosung12.Size = New System.Drawing.Size(46, 46)
            BtnChosung12.TabIndex = 67
            BtnChosung12.Text = "ㅌ"
            ' 
            ' BtnChosung08
            ' 
            BtnChosung08.BackColor = System.Drawing.Color.LightBlue
            BtnChosung08.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung08.ForeColor = System.Drawing.Color.Black
            BtnChosung08.Location = New System.Drawing.Point(144, 50)
            BtnChosung08.Name = "BtnChosung08"
            BtnChosung08.Size = New System.Drawing.Size(46, 46)
            BtnChosung08.TabIndex = 66
            BtnChosung08.Text = "ㅇ"
            ' 
            ' BtnChosung04
            ' 
            BtnChosung04.BackColor = System.Drawing.Color.LightBlue
            BtnChosung04.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung04.ForeColor = System.Drawing.Color.Black
            BtnChosung04.Location = New System.Drawing.Point(144, 3)
            BtnChosung04.Name = "BtnChosung04"
            BtnChosung04.Size = New System.Drawing.Size(46, 46)
            BtnChosung04.TabIndex = 65
            BtnChosung04.Text = "ㄹ"
            ' 
            ' BtnChosungClose
            ' 
            BtnChosungClose.BackColor = System.Drawing.Color.MistyRose
            BtnChosungClose.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosungClose.ForeColor = System.Drawing.Color.Red
            BtnChosungClose.Location = New System.Drawing.Point(97, 144)
            BtnChosungClose.Name = "BtnChosungClose"
            BtnChosungClose.Size = New System.Drawing.Size(93, 46)
            BtnChosungClose.TabIndex = 64
            BtnChosungClose.Text = "취 소"
            ' 
            ' BtnChosung14
            ' 
            BtnChosung14.BackColor = System.Drawing.Color.LightBlue
            BtnChosung14.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung14.ForeColor = System.Drawing.Color.Black
            BtnChosung14.Location = New System.Drawing.Point(50, 144)
            BtnChosung14.Name = "BtnChosung14"
            BtnChosung14.Size = New System.Drawing.Size(46, 46)
            BtnChosung14.TabIndex = 63
            BtnChosung14.Text = "ㅎ"
            ' 
            ' BtnChosung13
            ' 
            BtnChosung13.BackColor = System.Drawing.Color.LightBlue
            BtnChosung13.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung13.ForeColor = System.Drawing.Color.Black
            BtnChosung13.Location = New System.Drawing.Point(3, 144)
            BtnChosung13.Name = "BtnChosung13"
            BtnChosung13.Size = New System.Drawing.Size(46, 46)
            BtnChosung13.TabIndex = 62
            BtnChosung13.Text = "ㅍ"
            ' 
            ' BtnChosung11
            ' 
            BtnChosung11.BackColor = System.Drawing.Color.LightBlue
            BtnChosung11.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung11.ForeColor = System.Drawing.Color.Black
            BtnChosung11.Location = New System.Drawing.Point(97, 97)
            BtnChosung11.Name = "BtnChosung11"
            BtnChosung11.Size = New System.Drawing.Size(46, 46)
            BtnChosung11.TabIndex = 61
            BtnChosung11.Text = "ㅋ"
            ' 
            ' BtnChosung10
            ' 
            BtnChosung10.BackColor = System.Drawing.Color.LightBlue
            BtnChosung10.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung10.ForeColor = System.Drawing.Color.Black
            BtnChosung10.Location = New System.Drawing.Point(50, 97)
            BtnChosung10.Name = "BtnChosung10"
            BtnChosung10.Size = New System.Drawing.Size(46, 46)
            BtnChosung10.TabIndex = 60
            BtnChosung10.Text = "ㅊ"
            ' 
            ' BtnChosung09
            ' 
            BtnChosung09.BackColor = System.Drawing.Color.LightBlue
            BtnChosung09.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung09.ForeColor = System.Drawing.Color.Black
            BtnChosung09.Location = New System.Drawing.Point(3, 97)
            BtnChosung09.Name = "BtnChosung09"
            BtnChosung09.Size = New System.Drawing.Size(46, 46)
            BtnChosung09.TabIndex = 59
            BtnChosung09.Text = "ㅈ"
            ' 
            ' BtnChosung07
            ' 
            BtnChosung07.BackColor = System.Drawing.Color.LightBlue
            BtnChosung07.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung07.ForeColor = System.Drawing.Color.Black
            BtnChosung07.Location = New System.Drawing.Point(97, 50)
            BtnChosung07.Name = "BtnChosung07"
            BtnChosung07.Size = New System.Drawing.Size(46, 46)
            BtnChosung07.TabIndex = 58
            BtnChosung07.Text = "ㅅ"
            ' 
            ' BtnChosung06
            ' 
            BtnChosung06.BackColor = System.Drawing.Color.LightBlue
            BtnChosung06.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung06.ForeColor = System.Drawing.Color.Black
            BtnChosung06.Location = New System.Drawing.Point(50, 50)
            BtnChosung06.Name = "BtnChosung06"
            BtnChosung06.Size = New System.Drawing.Size(46, 46)
            BtnChosung06.TabIndex = 57
            BtnChosung06.Text = "ㅂ"
            ' 
            ' BtnChosung05
            ' 
            BtnChosung05.BackColor = System.Drawing.Color.LightBlue
            BtnChosung05.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung05.ForeColor = System.Drawing.Color.Black
            BtnChosung05.Location = New System.Drawing.Point(3, 50)
            BtnChosung05.Name = "BtnChosung05"
            BtnChosung05.Size = New System.Drawing.Size(46, 46)
            BtnChosung05.TabIndex = 56
            BtnChosung05.Text = "ㅁ"
            ' 
            ' BtnChosung03
            ' 
            BtnChosung03.BackColor = System.Drawing.Color.LightBlue
            BtnChosung03.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung03.ForeColor = System.Drawing.Color.Black
            BtnChosung03.Location = New System.Drawing.Point(97, 3)
            BtnChosung03.Name = "BtnChosung03"
            BtnChosung03.Size = New System.Drawing.Size(46, 46)
            BtnChosung03.TabIndex = 55
            BtnChosung03.Text = "ㄷ"
            ' 
            ' BtnChosung02
            ' 
            BtnChosung02.BackColor = System.Drawing.Color.LightBlue
            BtnChosung02.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung02.ForeColor = System.Drawing.Color.Black
            BtnChosung02.Location = New System.Drawing.Point(50, 3)
            BtnChosung02.Name = "BtnChosung02"
            BtnChosung02.Size = New System.Drawing.Size(46, 46)
            BtnChosung02.TabIndex = 54
            BtnChosung02.Text = "ㄴ"
            ' 
            ' BtnChosung01
            ' 
            BtnChosung01.BackColor = System.Drawing.Color.LightBlue
            BtnChosung01.Font = New System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold)
            BtnChosung01.ForeColor = System.Drawing.Color.Black
            BtnChosung01.Location = New System.Drawing.Point(3, 3)
            BtnChosung01.Name = "BtnChosung01"
            BtnChosung01.Size = New System.Drawing.Size(46, 46)
            BtnChosung01.TabIndex = 53
            BtnChosung01.Text = "ㄱ"
            ' 
            ' FrmInitProduct
            ' 
            AutoScaleDimensions = New System.Drawing.SizeF(96F, 96F)
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            AutoScroll = True
            ClientSize = New System.Drawing.Size(638, 455)
            Controls.Add(PnlChoSel)
            Controls.Add(pnlProduct)
            Name = "FrmInitProduct"
            Text = "초성검색"
            pnlProduct.ResumeLayout(False)
            Panel82.ResumeLayout(False)
            PnlChoSungPro.ResumeLayout(False)
            PnlChoSel.ResumeLayout(False)
            ResumeLayout(False)

      End Sub
      Friend WithEvents pnlProduct As System.Windows.Forms.Panel
      Friend WithEvents Label74 As System.Windows.Forms.Label
      Friend WithEvents Panel82 As System.Windows.Forms.Panel
      Friend WithEvents DGProduct As System.Windows.Forms.DataGrid
      Friend WithEvents btnPclose As System.Windows.Forms.Button
      Friend WithEvents PnlChoSungPro As System.Windows.Forms.Panel
      Friend WithEvents BtnStrPro14 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro13 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro12 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro11 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro10 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro09 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro08 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro07 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro06 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro05 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro04 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro03 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro02 As System.Windows.Forms.Button
      Friend WithEvents BtnStrPro01 As System.Windows.Forms.Button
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
End Class
