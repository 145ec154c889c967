Option Compare Text

Partial Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents txtNoticeJ As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents cboTJF As System.Windows.Forms.ComboBox
    Friend WithEvents txtJT As System.Windows.Forms.TextBox
    Friend WithEvents cboLJF As System.Windows.Forms.ComboBox
    Friend WithEvents btnOTB As System.Windows.Forms.Button
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents cboMaps As System.Windows.Forms.ComboBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents chkLaySelect As System.Windows.Forms.CheckBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents cpanelBF As System.Windows.Forms.Panel
    Friend WithEvents cpanelB As System.Windows.Forms.Panel
    Friend WithEvents cpanelSEL As System.Windows.Forms.Panel
    Friend WithEvents cpanelGI As System.Windows.Forms.Panel
    Friend WithEvents hatchGI As System.Windows.Forms.ComboBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents hatchBF As System.Windows.Forms.ComboBox
    Friend WithEvents hatchB As System.Windows.Forms.ComboBox
    Friend WithEvents hatchSEL As System.Windows.Forms.ComboBox

End Class
