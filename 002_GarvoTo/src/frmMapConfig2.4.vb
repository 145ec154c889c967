Option Strict Off
Option Explicit On
Partial Public Class frmMapConfig2
	Inherits System.Windows.Forms.Form
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart3()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapConfig2))
		TabPage11.Controls.Add(panelLyrLabelColor)
		TabPage11.Controls.Add(txtLyrLabelMinScale)
		TabPage11.Controls.Add(Label8)
		TabPage11.Controls.Add(Label9)
		TabPage11.Controls.Add(btnLyrLabelColor)
		TabPage11.Controls.Add(Label7)
		TabPage11.Controls.Add(comboLyrLabelField)
		TabPage11.Controls.Add(comboLyrLabelSize)
		TabPage11.Controls.Add(comboLyrLabelFont)
		TabPage11.Controls.Add(comboLyrLabelPosition)
		TabPage11.Controls.Add(Label16)
		TabPage11.Controls.Add(btnLyrLabelSetMinScale)
		TabPage11.Controls.Add(Label4)
		TabPage11.Controls.Add(Label15)
		TabPage11.Controls.Add(panelLyrLabelShadowColor)
		TabPage11.Location = New System.Drawing.Point(4, 22)
		TabPage11.Name = "TabPage11"
		TabPage11.Size = New System.Drawing.Size(520, 262)
		TabPage11.TabIndex = 2
		TabPage11.Text = "Label"
		TabPage11.Visible = False
		Me.chkForceLabels.BackColor = System.Drawing.Color.Transparent
		Me.chkForceLabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkForceLabels.Location = New System.Drawing.Point(88, 64)
		Me.chkForceLabels.Name = "chkForceLabels"
		Me.chkForceLabels.Size = New System.Drawing.Size(112, 16)
		Me.chkForceLabels.TabIndex = 382
		Me.chkForceLabels.Text = "Force labels"
		Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.Button11.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
		Me.Button11.Location = New System.Drawing.Point(456, 104)
		Me.Button11.Name = "Button11"
		Me.Button11.Size = New System.Drawing.Size(24, 23)
		Me.Button11.TabIndex = 376
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.Location = New System.Drawing.Point(392, 208)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(64, 23)
		Me.Button1.TabIndex = 371
		Me.Button1.Text = "Select"
		Me.Label26.BackColor = System.Drawing.Color.Transparent
		Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label26.ImageAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label26.Location = New System.Drawing.Point(256, 104)
		Me.Label26.Name = "Label26"
		Me.Label26.Size = New System.Drawing.Size(72, 16)
		Me.Label26.TabIndex = 375
		Me.Label26.Text = "Buffer (all):"
		Me.txtBufferAll.BackColor = System.Drawing.Color.White
		Me.txtBufferAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtBufferAll.Location = New System.Drawing.Point(360, 104)
		Me.txtBufferAll.Name = "txtBufferAll"
		Me.txtBufferAll.Size = New System.Drawing.Size(88, 20)
		Me.txtBufferAll.TabIndex = 374
		Me.txtBufferAll.Text = ""
		Me.lblFont.BackColor = System.Drawing.Color.Transparent
		Me.lblFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFont.ForeColor = System.Drawing.Color.Black
		Me.lblFont.Location = New System.Drawing.Point(16, 104)
		Me.lblFont.Name = "lblFont"
		Me.lblFont.Size = New System.Drawing.Size(48, 14)
		Me.lblFont.TabIndex = 242
		Me.lblFont.Text = "Font:"
		Me.Label28.BackColor = System.Drawing.Color.Transparent
		Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label28.ForeColor = System.Drawing.Color.Black
		Me.Label28.Location = New System.Drawing.Point(256, 176)
		Me.Label28.Name = "Label28"
		Me.Label28.Size = New System.Drawing.Size(96, 15)
		Me.Label28.TabIndex = 381
		Me.Label28.Text = "Shadow Distance:"
		Me.comboShadowSize.BackColor = System.Drawing.Color.White
		Me.comboShadowSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboShadowSize.ItemHeight = 13
		Me.comboShadowSize.Location = New System.Drawing.Point(360, 176)
		Me.comboShadowSize.Name = "comboShadowSize"
		Me.comboShadowSize.Size = New System.Drawing.Size(72, 21)
		Me.comboShadowSize.TabIndex = 380
		Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.Button12.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.Button12.Image = CType(resources.GetObject("Button12.Image"), System.Drawing.Image)
		Me.Button12.Location = New System.Drawing.Point(456, 136)
		Me.Button12.Name = "Button12"
		Me.Button12.Size = New System.Drawing.Size(24, 23)
		Me.Button12.TabIndex = 379
		Me.btnLyrLabelSetMaxScale.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.btnLyrLabelSetMaxScale.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.btnLyrLabelSetMaxScale.Image = CType(resources.GetObject("btnLyrLabelSetMaxScale.Image"), System.Drawing.Image)
		Me.btnLyrLabelSetMaxScale.Location = New System.Drawing.Point(456, 32)
		Me.btnLyrLabelSetMaxScale.Name = "btnLyrLabelSetMaxScale"
		Me.btnLyrLabelSetMaxScale.Size = New System.Drawing.Size(24, 23)
		Me.btnLyrLabelSetMaxScale.TabIndex = 279
		Me.Label27.BackColor = System.Drawing.Color.Transparent
		Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label27.ImageAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label27.Location = New System.Drawing.Point(256, 136)
		Me.Label27.Name = "Label27"
		Me.Label27.Size = New System.Drawing.Size(88, 16)
		Me.Label27.TabIndex = 378
		Me.Label27.Text = "Buffer (same):"
		Me.C_txtListBoxes.BackColor = System.Drawing.Color.Transparent
		Me.C_txtListBoxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.C_txtListBoxes.ForeColor = System.Drawing.Color.Black
		Me.C_txtListBoxes.Location = New System.Drawing.Point(16, 136)
		Me.C_txtListBoxes.Name = "C_txtListBoxes"
		Me.C_txtListBoxes.Size = New System.Drawing.Size(64, 16)
		Me.C_txtListBoxes.TabIndex = 235
		Me.C_txtListBoxes.Text = "Text Size:"
		Me.txtBufferSame.BackColor = System.Drawing.Color.White
		Me.txtBufferSame.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtBufferSame.Location = New System.Drawing.Point(360, 136)
		Me.txtBufferSame.Name = "txtBufferSame"
		Me.txtBufferSame.Size = New System.Drawing.Size(88, 20)
		Me.txtBufferSame.TabIndex = 377
		Me.txtBufferSame.Text = ""
		Me.txtLyrLabelMaxScale.BackColor = System.Drawing.Color.White
		Me.txtLyrLabelMaxScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLyrLabelMaxScale.Location = New System.Drawing.Point(360, 32)
		Me.txtLyrLabelMaxScale.Name = "txtLyrLabelMaxScale"
		Me.txtLyrLabelMaxScale.Size = New System.Drawing.Size(88, 20)
		Me.txtLyrLabelMaxScale.TabIndex = 248
		Me.txtLyrLabelMaxScale.Text = ""
		Me.panelLyrLabelColor.BackColor = System.Drawing.Color.Transparent
		Me.panelLyrLabelColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.panelLyrLabelColor.Enabled = False
		Me.panelLyrLabelColor.Location = New System.Drawing.Point(88, 168)
		Me.panelLyrLabelColor.Name = "panelLyrLabelColor"
		Me.panelLyrLabelColor.Size = New System.Drawing.Size(24, 24)
		Me.panelLyrLabelColor.TabIndex = 241
		Me.txtLyrLabelMinScale.BackColor = System.Drawing.Color.White
		Me.txtLyrLabelMinScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLyrLabelMinScale.Location = New System.Drawing.Point(360, 64)
		Me.txtLyrLabelMinScale.Name = "txtLyrLabelMinScale"
		Me.txtLyrLabelMinScale.Size = New System.Drawing.Size(88, 20)
		Me.txtLyrLabelMinScale.TabIndex = 247
		Me.txtLyrLabelMinScale.Text = ""
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ImageAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label8.Location = New System.Drawing.Point(256, 64)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(72, 13)
		Me.Label8.TabIndex = 260
		Me.Label8.Text = "Min Scale:"
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ImageAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label9.Location = New System.Drawing.Point(256, 32)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(64, 13)
		Me.Label9.TabIndex = 259
		Me.Label9.Text = "Max Scale:"
		Me.btnLyrLabelColor.BackColor = System.Drawing.SystemColors.Control
		Me.btnLyrLabelColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnLyrLabelColor.Location = New System.Drawing.Point(120, 168)
		Me.btnLyrLabelColor.Name = "btnLyrLabelColor"
		Me.btnLyrLabelColor.Size = New System.Drawing.Size(64, 23)
		Me.btnLyrLabelColor.TabIndex = 240
		Me.btnLyrLabelColor.Text = "Select"
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(16, 32)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(64, 14)
		Me.Label7.TabIndex = 253
		Me.Label7.Text = "Label Field:"
		Me.comboLyrLabelField.BackColor = System.Drawing.Color.White
		Me.comboLyrLabelField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboLyrLabelField.ItemHeight = 13
		Me.comboLyrLabelField.Location = New System.Drawing.Point(88, 32)
		Me.comboLyrLabelField.Name = "comboLyrLabelField"
		Me.comboLyrLabelField.Size = New System.Drawing.Size(128, 21)
		Me.comboLyrLabelField.TabIndex = 252
		Me.comboLyrLabelSize.BackColor = System.Drawing.Color.White
		Me.comboLyrLabelSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboLyrLabelSize.ItemHeight = 13
		Me.comboLyrLabelSize.Location = New System.Drawing.Point(88, 136)
		Me.comboLyrLabelSize.Name = "comboLyrLabelSize"
		Me.comboLyrLabelSize.Size = New System.Drawing.Size(72, 21)
		Me.comboLyrLabelSize.TabIndex = 231
		Me.comboLyrLabelFont.BackColor = System.Drawing.Color.White
		Me.comboLyrLabelFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboLyrLabelFont.ItemHeight = 13
		Me.comboLyrLabelFont.Location = New System.Drawing.Point(88, 104)
		Me.comboLyrLabelFont.Name = "comboLyrLabelFont"
		Me.comboLyrLabelFont.Size = New System.Drawing.Size(128, 21)
		Me.comboLyrLabelFont.Sorted = True
		Me.comboLyrLabelFont.TabIndex = 230
		Me.comboLyrLabelPosition.BackColor = System.Drawing.Color.White
		Me.comboLyrLabelPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboLyrLabelPosition.ItemHeight = 13
		Me.comboLyrLabelPosition.Location = New System.Drawing.Point(88, 200)
		Me.comboLyrLabelPosition.Name = "comboLyrLabelPosition"
		Me.comboLyrLabelPosition.Size = New System.Drawing.Size(96, 21)
		Me.comboLyrLabelPosition.TabIndex = 281
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.ForeColor = System.Drawing.Color.Black
		Me.Label16.Location = New System.Drawing.Point(16, 200)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(56, 16)
		Me.Label16.TabIndex = 282
		Me.Label16.Text = "Position:"
		Me.btnLyrLabelSetMinScale.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.btnLyrLabelSetMinScale.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.btnLyrLabelSetMinScale.Image = CType(resources.GetObject("btnLyrLabelSetMinScale.Image"), System.Drawing.Image)
		Me.btnLyrLabelSetMinScale.Location = New System.Drawing.Point(456, 64)
		Me.btnLyrLabelSetMinScale.Name = "btnLyrLabelSetMinScale"
		Me.btnLyrLabelSetMinScale.Size = New System.Drawing.Size(24, 23)
		Me.btnLyrLabelSetMinScale.TabIndex = 280
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(16, 168)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(56, 15)
		Me.Label4.TabIndex = 251
		Me.Label4.Text = "Color:"
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.ForeColor = System.Drawing.Color.Black
		Me.Label15.Location = New System.Drawing.Point(256, 208)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(88, 15)
		Me.Label15.TabIndex = 373
		Me.Label15.Text = "Shadow Color:"
		Me.panelLyrLabelShadowColor.BackColor = System.Drawing.Color.Transparent
		Me.panelLyrLabelShadowColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.panelLyrLabelShadowColor.Enabled = False
		Me.panelLyrLabelShadowColor.Location = New System.Drawing.Point(360, 208)
		Me.panelLyrLabelShadowColor.Name = "panelLyrLabelShadowColor"
		Me.panelLyrLabelShadowColor.Size = New System.Drawing.Size(24, 24)
		Me.panelLyrLabelShadowColor.TabIndex = 372
		TabPage12.Controls.Add(Label54)
		TabPage12.Controls.Add(Label22)
		TabPage12.Controls.Add(comboLyrHyp)
		TabPage12.Location = New System.Drawing.Point(4, 22)
		TabPage12.Name = "TabPage12"
		TabPage12.Size = New System.Drawing.Size(520, 262)
		TabPage12.TabIndex = 3
		TabPage12.Text = "Hyperlink"
		Me.Label54.BackColor = System.Drawing.Color.Transparent
		Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label54.ForeColor = System.Drawing.Color.Black
		Me.Label54.Location = New System.Drawing.Point(32, 80)
		Me.Label54.Name = "Label54"
		Me.Label54.Size = New System.Drawing.Size(232, 24)
		Me.Label54.TabIndex = 256
		Me.Label54.Text = "(Select ""NONE"" to remove hyperlink)"
		Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Label22.BackColor = System.Drawing.Color.Transparent
		Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label22.ForeColor = System.Drawing.Color.Black
		Me.Label22.Location = New System.Drawing.Point(24, 24)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(104, 14)
		Me.Label22.TabIndex = 255
		Me.Label22.Text = "Hyperlink Field:"
		Me.comboLyrHyp.BackColor = System.Drawing.Color.White
		Me.comboLyrHyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboLyrHyp.ItemHeight = 13
		Me.comboLyrHyp.Location = New System.Drawing.Point(32, 48)
		Me.comboLyrHyp.Name = "comboLyrHyp"
		Me.comboLyrHyp.Size = New System.Drawing.Size(168, 21)
		Me.comboLyrHyp.TabIndex = 254
		TabPage13.Controls.Add(txtNoticeJ)
		TabPage13.Controls.Add(GroupBox11)
		TabPage13.Controls.Add(Label55)
		TabPage13.Controls.Add(Label53)
		TabPage13.Controls.Add(comboTableJoinField)
		TabPage13.Controls.Add(txtJoinTable)
		TabPage13.Controls.Add(btnOpenTable)
		TabPage13.Controls.Add(Label24)
		TabPage13.Controls.Add(Label23)
		TabPage13.Controls.Add(comboLyrJoin)
		TabPage13.Location = New System.Drawing.Point(4, 22)
		TabPage13.Name = "TabPage13"
		TabPage13.Size = New System.Drawing.Size(520, 262)
		TabPage13.TabIndex = 4
		TabPage13.Text = "Joins"
		Me.txtNoticeJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNoticeJ.ForeColor = System.Drawing.Color.Blue
		Me.txtNoticeJ.Location = New System.Drawing.Point(16, 16)
		Me.txtNoticeJ.Name = "txtNoticeJ"
		Me.txtNoticeJ.Size = New System.Drawing.Size(352, 16)
		Me.txtNoticeJ.TabIndex = 381
		Me.txtNoticeJ.Text = "Parcel layer join must be configured in Zoom Lists tab."
		Me.txtNoticeJ.Visible = False
		GroupBox11.Controls.Add(Label58)
		GroupBox11.Controls.Add(Label59)
		GroupBox11.Controls.Add(comboTableJoinField2)
		GroupBox11.Controls.Add(txtJoinTable2)
		GroupBox11.Controls.Add(btnOpenTable2)
		GroupBox11.Controls.Add(Label60)
		GroupBox11.Controls.Add(Label61)
		GroupBox11.Controls.Add(ComboLyrJoin2)
		GroupBox11.Enabled = False
		GroupBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		GroupBox11.Location = New System.Drawing.Point(488, 64)
		GroupBox11.Name = "GroupBox11"
		GroupBox11.Size = New System.Drawing.Size(400, 136)
		GroupBox11.TabIndex = 380
		GroupBox11.TabStop = False
		GroupBox11.Text = "Join 2"
		GroupBox11.Visible = False
		Me.Label58.BackColor = System.Drawing.Color.Transparent
		Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label58.ForeColor = System.Drawing.Color.Black
		Me.Label58.Location = New System.Drawing.Point(236, 24)
		Me.Label58.Name = "Label58"
		Me.Label58.Size = New System.Drawing.Size(164, 24)
		Me.Label58.TabIndex = 378
		Me.Label58.Text = "(select ""NONE"" to remove join)"
		Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Label59.BackColor = System.Drawing.Color.Transparent
		Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label59.ForeColor = System.Drawing.Color.Black
		Me.Label59.Location = New System.Drawing.Point(12, 96)
		Me.Label59.Name = "Label59"
		Me.Label59.Size = New System.Drawing.Size(88, 14)
		Me.Label59.TabIndex = 377
		Me.Label59.Text = "Table Join Field:"
		Me.comboTableJoinField2.BackColor = System.Drawing.Color.White
		Me.comboTableJoinField2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboTableJoinField2.ItemHeight = 13
		Me.comboTableJoinField2.Location = New System.Drawing.Point(104, 92)
		Me.comboTableJoinField2.Name = "comboTableJoinField2"
		Me.comboTableJoinField2.Size = New System.Drawing.Size(136, 21)
		Me.comboTableJoinField2.TabIndex = 376
		Me.txtJoinTable2.BackColor = System.Drawing.Color.White
		Me.txtJoinTable2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtJoinTable2.Location = New System.Drawing.Point(104, 60)
		Me.txtJoinTable2.Name = "txtJoinTable2"
		Me.txtJoinTable2.ReadOnly = True
		Me.txtJoinTable2.Size = New System.Drawing.Size(212, 20)
		Me.txtJoinTable2.TabIndex = 375
		Me.txtJoinTable2.Text = ""
		Me.btnOpenTable2.BackColor = System.Drawing.SystemColors.Control
		Me.btnOpenTable2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOpenTable2.Location = New System.Drawing.Point(324, 60)
		Me.btnOpenTable2.Name = "btnOpenTable2"
		Me.btnOpenTable2.Size = New System.Drawing.Size(56, 23)
		Me.btnOpenTable2.TabIndex = 259
		Me.btnOpenTable2.Text = "Open"
		Me.Label60.BackColor = System.Drawing.Color.Transparent
		Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label60.ForeColor = System.Drawing.Color.Black
		Me.Label60.Location = New System.Drawing.Point(12, 64)
		Me.Label60.Name = "Label60"
		Me.Label60.Size = New System.Drawing.Size(64, 14)
		Me.Label60.TabIndex = 258
		Me.Label60.Text = "Table:"
		Me.Label61.BackColor = System.Drawing.Color.Transparent
		Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label61.ForeColor = System.Drawing.Color.Black
		Me.Label61.Location = New System.Drawing.Point(12, 28)
		Me.Label61.Name = "Label61"
		Me.Label61.Size = New System.Drawing.Size(88, 14)
		Me.Label61.TabIndex = 257
		Me.Label61.Text = "Layer Join Field:"
		Me.ComboLyrJoin2.BackColor = System.Drawing.Color.White
		Me.ComboLyrJoin2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ComboLyrJoin2.ItemHeight = 13
		Me.ComboLyrJoin2.Location = New System.Drawing.Point(104, 24)
		Me.ComboLyrJoin2.Name = "ComboLyrJoin2"
		Me.ComboLyrJoin2.Size = New System.Drawing.Size(128, 21)
		Me.ComboLyrJoin2.TabIndex = 256
		Me.Label55.BackColor = System.Drawing.Color.Transparent
		Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label55.ForeColor = System.Drawing.Color.Black
		Me.Label55.Location = New System.Drawing.Point(232, 80)
		Me.Label55.Name = "Label55"
		Me.Label55.Size = New System.Drawing.Size(160, 24)
		Me.Label55.TabIndex = 378
		Me.Label55.Text = "(select ""NONE"" to remove join)"
		Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Label53.BackColor = System.Drawing.Color.Transparent
		Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label53.ForeColor = System.Drawing.Color.Black
		Me.Label53.Location = New System.Drawing.Point(32, 168)
		Me.Label53.Name = "Label53"
		Me.Label53.Size = New System.Drawing.Size(128, 14)
		Me.Label53.TabIndex = 377
		Me.Label53.Text = "Table Join Field:"
		Me.comboTableJoinField.BackColor = System.Drawing.Color.White
		Me.comboTableJoinField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboTableJoinField.ItemHeight = 13
		Me.comboTableJoinField.Location = New System.Drawing.Point(40, 192)
		Me.comboTableJoinField.Name = "comboTableJoinField"
		Me.comboTableJoinField.Size = New System.Drawing.Size(168, 21)
		Me.comboTableJoinField.TabIndex = 376
		Me.txtJoinTable.BackColor = System.Drawing.Color.White
		Me.txtJoinTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtJoinTable.Location = New System.Drawing.Point(40, 136)
		Me.txtJoinTable.Name = "txtJoinTable"
		Me.txtJoinTable.ReadOnly = True
		Me.txtJoinTable.Size = New System.Drawing.Size(272, 20)
		Me.txtJoinTable.TabIndex = 375
		Me.txtJoinTable.Text = ""
		Me.btnOpenTable.BackColor = System.Drawing.SystemColors.Control
		Me.btnOpenTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOpenTable.Location = New System.Drawing.Point(320, 136)
		Me.btnOpenTable.Name = "btnOpenTable"
		Me.btnOpenTable.Size = New System.Drawing.Size(52, 23)
		Me.btnOpenTable.TabIndex = 259
		Me.btnOpenTable.Text = "Open"
		Me.Label24.BackColor = System.Drawing.Color.Transparent
		Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label24.ForeColor = System.Drawing.Color.Black
		Me.Label24.Location = New System.Drawing.Point(32, 112)
		Me.Label24.Name = "Label24"
		Me.Label24.Size = New System.Drawing.Size(128, 14)
		Me.Label24.TabIndex = 258
		Me.Label24.Text = "Table:"
		Me.Label23.BackColor = System.Drawing.Color.Transparent
		Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label23.ForeColor = System.Drawing.Color.Black
		Me.Label23.Location = New System.Drawing.Point(32, 56)
		Me.Label23.Name = "Label23"
		Me.Label23.Size = New System.Drawing.Size(136, 14)
		Me.Label23.TabIndex = 257
		Me.Label23.Text = "Layer Join Field:"
		Me.comboLyrJoin.BackColor = System.Drawing.Color.White
		Me.comboLyrJoin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboLyrJoin.ItemHeight = 13
		Me.comboLyrJoin.Location = New System.Drawing.Point(40, 80)
		Me.comboLyrJoin.Name = "comboLyrJoin"
		Me.comboLyrJoin.Size = New System.Drawing.Size(168, 21)
		Me.comboLyrJoin.TabIndex = 256
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.Color.Black
		Me.Label10.Location = New System.Drawing.Point(8, 8)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(152, 16)
		Me.Label10.TabIndex = 376
		Me.Label10.Text = "Layer Properties"
		Me.lblSelectLayer.BackColor = System.Drawing.Color.Transparent
		Me.lblSelectLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSelectLayer.ForeColor = System.Drawing.Color.Black
		Me.lblSelectLayer.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblSelectLayer.Location = New System.Drawing.Point(16, 32)
		Me.lblSelectLayer.Name = "lblSelectLayer"
		Me.lblSelectLayer.Size = New System.Drawing.Size(96, 24)
		Me.lblSelectLayer.TabIndex = 373
		Me.lblSelectLayer.Text = "Select Layer:"
		Me.lblSelectLayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Label43.BackColor = System.Drawing.Color.Transparent
		Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label43.ForeColor = System.Drawing.Color.Brown
		Me.Label43.Location = New System.Drawing.Point(88, 72)
		Me.Label43.Name = "Label43"
		Me.Label43.Size = New System.Drawing.Size(304, 24)
		Me.Label43.TabIndex = 379
		Me.Label43.Text = "current map name"
		Me.Label44.BackColor = System.Drawing.Color.Transparent
		Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label44.ForeColor = System.Drawing.Color.Black
		Me.Label44.Location = New System.Drawing.Point(16, 72)
		Me.Label44.Name = "Label44"
		Me.Label44.Size = New System.Drawing.Size(72, 16)
		Me.Label44.TabIndex = 378
		Me.Label44.Text = "for map:"
		Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopRight
		TabPage4.BackColor = System.Drawing.SystemColors.Control
		TabPage4.Controls.Add(GroupBox5)
		TabPage4.Controls.Add(NOTUSED_5)
		TabPage4.Controls.Add(PictureBox3)
		TabPage4.Controls.Add(Label11)
		TabPage4.Location = New System.Drawing.Point(4, 22)
		TabPage4.Name = "TabPage4"
		TabPage4.Size = New System.Drawing.Size(560, 398)
		TabPage4.TabIndex = 3
		TabPage4.Text = "Zoom Lists"
		GroupBox5.Controls.Add(GroupBox19)
		GroupBox5.Controls.Add(GroupBox21)
		GroupBox5.Controls.Add(GroupBox22)
		GroupBox5.Controls.Add(Label75)
		GroupBox5.Controls.Add(btnApplyZooms)
		GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		GroupBox5.ForeColor = System.Drawing.Color.Maroon
		GroupBox5.Location = New System.Drawing.Point(16, 32)
		GroupBox5.Name = "GroupBox5"
		GroupBox5.Size = New System.Drawing.Size(480, 352)
		GroupBox5.TabIndex = 397
		GroupBox5.TabStop = False
		GroupBox5.Text = "Select zoom layer and fields:"
		GroupBox19.Controls.Add(Label76)
		GroupBox19.Controls.Add(cboLJF)
		GroupBox19.Controls.Add(Label72)
		GroupBox19.Controls.Add(C_lbl_3)
		GroupBox19.Controls.Add(C_comboAZlayer)
		GroupBox19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		GroupBox19.ForeColor = System.Drawing.Color.Black
		GroupBox19.Location = New System.Drawing.Point(16, 20)
		GroupBox19.Name = "GroupBox19"
		GroupBox19.Size = New System.Drawing.Size(384, 84)
		GroupBox19.TabIndex = 408
		GroupBox19.TabStop = False
		GroupBox19.Text = "Parcel Layer:"
		Me.Label76.BackColor = System.Drawing.Color.Transparent
		Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label76.ForeColor = System.Drawing.Color.Black
		Me.Label76.Location = New System.Drawing.Point(14, 66)
		Me.Label76.Name = "Label76"
		Me.Label76.Size = New System.Drawing.Size(192, 14)
		Me.Label76.TabIndex = 412
		Me.Label76.Text = "(select NONE to remove lists)"
		Me.cboLJF.BackColor = System.Drawing.Color.White
		Me.cboLJF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboLJF.ItemHeight = 13
		Me.cboLJF.Location = New System.Drawing.Point(208, 38)
		Me.cboLJF.Name = "cboLJF"
		Me.cboLJF.Size = New System.Drawing.Size(168, 21)
		Me.cboLJF.TabIndex = 399
		Me.Label72.BackColor = System.Drawing.Color.Transparent
		Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label72.ForeColor = System.Drawing.Color.Black
		Me.Label72.Location = New System.Drawing.Point(208, 22)
		Me.Label72.Name = "Label72"
		Me.Label72.Size = New System.Drawing.Size(136, 14)
		Me.Label72.TabIndex = 400
		Me.Label72.Text = "Join Field:"
		Me.C_lbl_3.BackColor = System.Drawing.Color.Transparent
		Me.C_lbl_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.C_lbl_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.C_lbl_3.Location = New System.Drawing.Point(16, 22)
		Me.C_lbl_3.Name = "C_lbl_3"
		Me.C_lbl_3.Size = New System.Drawing.Size(96, 15)
		Me.C_lbl_3.TabIndex = 177
		Me.C_lbl_3.Text = "Layer:"
		Me.C_comboAZlayer.BackColor = System.Drawing.SystemColors.Window
		Me.C_comboAZlayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.C_comboAZlayer.ItemHeight = 13
		Me.C_comboAZlayer.Location = New System.Drawing.Point(16, 38)
		Me.C_comboAZlayer.MaxDropDownItems = 16
		Me.C_comboAZlayer.Name = "C_comboAZlayer"
		Me.C_comboAZlayer.Size = New System.Drawing.Size(176, 21)
		Me.C_comboAZlayer.TabIndex = 164
		GroupBox21.Controls.Add(cboTJF)
		GroupBox21.Controls.Add(Label70)
		GroupBox21.Controls.Add(txtJT)
		GroupBox21.Controls.Add(btnOTB)
		GroupBox21.Controls.Add(Label71)
	End Sub
End Class
