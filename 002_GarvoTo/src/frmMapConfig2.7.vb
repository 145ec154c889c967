Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class frmMapConfig2
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapConfig2))
      '
      'txtPMBprice
      '
      Me.txtPMBprice.Size = New System.Drawing.Size(104, 20)
      Me.txtPMBprice.TabIndex = 412
      Me.txtPMBprice.Text = ""
      '
      'chkPMBAllowPrinting
      '
      Me.chkPMBAllowPrinting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.chkPMBAllowPrinting.ForeColor = System.Drawing.Color.Black
      Me.chkPMBAllowPrinting.Location = New System.Drawing.Point(16, 152)
      Me.chkPMBAllowPrinting.Name = "chkPMBAllowPrinting"
      Me.chkPMBAllowPrinting.Size = New System.Drawing.Size(152, 16)
      Me.chkPMBAllowPrinting.TabIndex = 409
      Me.chkPMBAllowPrinting.Text = "Allow printing"
      '
      'chkPMBPrintInfo
      '
      Me.chkPMBPrintInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.chkPMBPrintInfo.ForeColor = System.Drawing.Color.Black
      Me.chkPMBPrintInfo.Location = New System.Drawing.Point(304, 80)
      Me.chkPMBPrintInfo.Name = "chkPMBPrintInfo"
      Me.chkPMBPrintInfo.Size = New System.Drawing.Size(360, 16)
      Me.chkPMBPrintInfo.TabIndex = 421
      Me.chkPMBPrintInfo.Text = "Also print information about selected feature(s)?"
      Me.chkPMBPrintInfo.Visible = False
      '
      'Button15
      '
      Me.Button15.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.Button15.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
      Me.Button15.Image = CType(resources.GetObject("Button15.Image"), System.Drawing.Image)
      Me.Button15.Location = New System.Drawing.Point(328, 264)
      Me.Button15.Name = "Button15"
      Me.Button15.Size = New System.Drawing.Size(24, 23)
      Me.Button15.TabIndex = 419
      '
      'txtPMBmessage
      '
      Me.txtPMBmessage.BackColor = System.Drawing.SystemColors.Window
      Me.txtPMBmessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txtPMBmessage.Location = New System.Drawing.Point(120, 264)
      Me.txtPMBmessage.Name = "txtPMBmessage"
      Me.txtPMBmessage.Size = New System.Drawing.Size(200, 20)
      Me.txtPMBmessage.TabIndex = 418
      Me.txtPMBmessage.Text = ""
      '
      'Label62
      '
      Me.Label62.BackColor = System.Drawing.Color.Transparent
      Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label62.ForeColor = System.Drawing.Color.Firebrick
      Me.Label62.ImageAlign = System.Drawing.ContentAlignment.TopRight
      Me.Label62.Location = New System.Drawing.Point(8, 304)
      Me.Label62.Name = "Label62"
      Me.Label62.Size = New System.Drawing.Size(464, 40)
      Me.Label62.TabIndex = 424
      Me.Label62.Text = "WARNING:  It is highly recommended that you password-protect the configuration ar" & _
      "ea by visiting the Security tab."
      Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'NOTUSED_4
      '
      Me.NOTUSED_4.Controls.Add(Me.chkPMBHideExport)
      Me.NOTUSED_4.Enabled = False
      Me.NOTUSED_4.Location = New System.Drawing.Point(688, 256)
      Me.NOTUSED_4.Name = "NOTUSED_4"
      Me.NOTUSED_4.Size = New System.Drawing.Size(304, 192)
      Me.NOTUSED_4.TabIndex = 428
      Me.NOTUSED_4.TabStop = False
      Me.NOTUSED_4.Text = "GroupBox21"
      Me.NOTUSED_4.Visible = False
      '
      'chkPMBHideExport
      '
      Me.chkPMBHideExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.chkPMBHideExport.Location = New System.Drawing.Point(72, 72)
      Me.chkPMBHideExport.Name = "chkPMBHideExport"
      Me.chkPMBHideExport.Size = New System.Drawing.Size(288, 16)
      Me.chkPMBHideExport.TabIndex = 410
      Me.chkPMBHideExport.Text = "Hide Export button"
      Me.chkPMBHideExport.Visible = False
      '
      'PictureBox6
      '
      Me.PictureBox6.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
      Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
      Me.PictureBox6.Location = New System.Drawing.Point(512, 8)
      Me.PictureBox6.Name = "PictureBox6"
      Me.PictureBox6.Size = New System.Drawing.Size(38, 52)
      Me.PictureBox6.TabIndex = 423
      Me.PictureBox6.TabStop = False
      '
      'Label56
      '
      Me.Label56.BackColor = System.Drawing.Color.Transparent
      Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label56.ForeColor = System.Drawing.Color.Black
      Me.Label56.Location = New System.Drawing.Point(8, 8)
      Me.Label56.Name = "Label56"
      Me.Label56.Size = New System.Drawing.Size(352, 24)
      Me.Label56.TabIndex = 422
      Me.Label56.Text = "Kiosk / Public Mode"
      '
      'GroupBox13
      '
      Me.GroupBox13.Controls.Add(Me.Label41)
      Me.GroupBox13.Controls.Add(Me.Label42)
      Me.GroupBox13.Controls.Add(Me.Label43)
      Me.GroupBox13.Controls.Add(Me.Label44)
      Me.GroupBox13.Controls.Add(Me.Label46)
      Me.GroupBox13.Controls.Add(Me.Label45)
      Me.GroupBox13.Controls.Add(Me.Label50)
      Me.GroupBox13.Controls.Add(Me.Label49)
      Me.GroupBox13.Controls.Add(Me.lblCurMap)
      Me.GroupBox13.Location = New System.Drawing.Point(872, 8)
      Me.GroupBox13.Name = "GroupBox13"
      Me.GroupBox13.Size = New System.Drawing.Size(152, 112)
      Me.GroupBox13.TabIndex = 1
      Me.GroupBox13.TabStop = False
      Me.GroupBox13.Text = "GroupBox13"
      '
      'Label68
      '
      Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label68.Location = New System.Drawing.Point(8, 2)
      Me.Label68.Name = "Label68"
      Me.Label68.Size = New System.Drawing.Size(80, 24)
      Me.Label68.TabIndex = 375
      Me.Label68.Text = "Active map:"
      Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'cboMaps
      '
      Me.cboMaps.ForeColor = System.Drawing.Color.Blue
      Me.cboMaps.Location = New System.Drawing.Point(80, 4)
      Me.cboMaps.Name = "cboMaps"
      Me.cboMaps.Size = New System.Drawing.Size(180, 21)
      Me.cboMaps.TabIndex = 376
      '
      'frmMapConfig2
      '
    Me.AutoScale = False
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(586, 464)
    Me.Controls.Add(Me.cboMaps)
    Me.Controls.Add(Me.Label68)
    Me.Controls.Add(Me.GroupBox13)
    Me.Controls.Add(Me.TabControl4)
    Me.Controls.Add(Me.lblMapName)
    Me.Controls.Add(Me.Label81)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.Name = "frmMapConfig2"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Settings"
    Me.TopMost = True
    Me.TabPage1.ResumeLayout(False)
    Me.NOTUSED_1.ResumeLayout(False)
    Me.GroupBox14.ResumeLayout(False)
    Me.TabPage8.ResumeLayout(False)
    Me.NOTUSED_3.ResumeLayout(False)
    Me.GroupBox16.ResumeLayout(False)
    Me.GroupBox9.ResumeLayout(False)
    Me.TabPage2.ResumeLayout(False)
    Me.TabControl2.ResumeLayout(False)
    Me.TabPage9.ResumeLayout(False)
    Me.TabPage10.ResumeLayout(False)
    Me.TabPage11.ResumeLayout(False)
    Me.TabPage12.ResumeLayout(False)
    Me.TabPage13.ResumeLayout(False)
    Me.GroupBox11.ResumeLayout(False)
    Me.TabPage4.ResumeLayout(False)
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox19.ResumeLayout(False)
    Me.GroupBox21.ResumeLayout(False)
    Me.GroupBox22.ResumeLayout(False)
    Me.NOTUSED_5.ResumeLayout(False)
    Me.TabPage5.ResumeLayout(False)
    Me.GroupBox12.ResumeLayout(False)
    Me.GroupBox23.ResumeLayout(False)
    Me.NOTUSED_2.ResumeLayout(False)
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox7.ResumeLayout(False)
    Me.TabPage6.ResumeLayout(False)
    Me.GroupBox10.ResumeLayout(False)
    Me.TabControl4.ResumeLayout(False)
    Me.TabPage3.ResumeLayout(False)
    Me.GroupBox15.ResumeLayout(False)
    Me.GB_SetExtent.ResumeLayout(False)
    Me.GroupBox18.ResumeLayout(False)
    Me.GroupBox17.ResumeLayout(False)
    Me.GB_ScaleBar.ResumeLayout(False)
    Me.GroupBox20.ResumeLayout(False)
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox1.ResumeLayout(False)
    Me.TabPage7.ResumeLayout(False)
    Me.GroupBox6.ResumeLayout(False)
    Me.NOTUSED_4.ResumeLayout(False)
    Me.GroupBox13.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
