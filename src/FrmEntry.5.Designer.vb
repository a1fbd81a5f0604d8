Partial Class FrmEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents BtnStrCus06 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus05 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus04 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus03 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus02 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus01 As System.Windows.Forms.Button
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
    Friend WithEvents BtnChoSel02 As System.Windows.Forms.Button
    Friend WithEvents BtnChoSel01 As System.Windows.Forms.Button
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
    Friend WithEvents TxtIpDCP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnIpDCP As System.Windows.Forms.Button
End Class
