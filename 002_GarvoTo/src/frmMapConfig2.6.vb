Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapConfig2))
        Me.btnExtentClose.Location = New System.Drawing.Point(352, 288)
        Me.btnExtentClose.Name = "btnExtentClose"
        Me.btnExtentClose.Size = New System.Drawing.Size(84, 24)
        Me.btnExtentClose.TabIndex = 389
        Me.btnExtentClose.Text = "Hide"
        Me.GB_ScaleBar.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GB_ScaleBar.Controls.Add(Me.GroupBox20)
        Me.GB_ScaleBar.Controls.Add(Me.btnScaleBarApply)
        Me.GB_ScaleBar.Controls.Add(Me.GroupBox3)
        Me.GB_ScaleBar.Controls.Add(Me.GroupBox1)
        Me.GB_ScaleBar.Controls.Add(Me.chkScaleBarVisible)
        Me.GB_ScaleBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_ScaleBar.ForeColor = System.Drawing.Color.Blue
        Me.GB_ScaleBar.Location = New System.Drawing.Point(16, 20)
        Me.GB_ScaleBar.Name = "GB_ScaleBar"
        Me.GB_ScaleBar.Size = New System.Drawing.Size(448, 324)
        Me.GB_ScaleBar.TabIndex = 401
        Me.GB_ScaleBar.TabStop = False
        Me.GB_ScaleBar.Text = "Scale bar settings:"
        Me.GB_ScaleBar.Visible = False
        Me.GroupBox20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GroupBox20.Controls.Add(Me.comboScaleType)
        Me.GroupBox20.Controls.Add(Me.comboScaleBarLocation)
        Me.GroupBox20.Controls.Add(Me.comboScaleBarUnits)
        Me.GroupBox20.Controls.Add(Me.comboScaleBarIntervals)
        Me.GroupBox20.Controls.Add(Me.lblScaleType)
        Me.GroupBox20.Controls.Add(Me.lblScaleBarIntervals)
        Me.GroupBox20.Controls.Add(Me.lblScaleBarLocation)
        Me.GroupBox20.Controls.Add(Me.lblScaleBarUnits)
        Me.GroupBox20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox20.Location = New System.Drawing.Point(16, 48)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(192, 144)
        Me.GroupBox20.TabIndex = 388
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "General"
        Me.comboScaleType.BackColor = System.Drawing.SystemColors.Window
        Me.comboScaleType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboScaleType.ItemHeight = 13
        Me.comboScaleType.Location = New System.Drawing.Point(96, 16)
        Me.comboScaleType.Name = "comboScaleType"
        Me.comboScaleType.Size = New System.Drawing.Size(88, 21)
        Me.comboScaleType.TabIndex = 346
        Me.comboScaleBarLocation.BackColor = System.Drawing.SystemColors.Window
        Me.comboScaleBarLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboScaleBarLocation.ItemHeight = 13
        Me.comboScaleBarLocation.Location = New System.Drawing.Point(96, 48)
        Me.comboScaleBarLocation.Name = "comboScaleBarLocation"
        Me.comboScaleBarLocation.Size = New System.Drawing.Size(88, 21)
        Me.comboScaleBarLocation.TabIndex = 352
        Me.comboScaleBarUnits.BackColor = System.Drawing.SystemColors.Window
        Me.comboScaleBarUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboScaleBarUnits.ItemHeight = 13
        Me.comboScaleBarUnits.Location = New System.Drawing.Point(96, 80)
        Me.comboScaleBarUnits.Name = "comboScaleBarUnits"
        Me.comboScaleBarUnits.Size = New System.Drawing.Size(88, 21)
        Me.comboScaleBarUnits.TabIndex = 350
        Me.comboScaleBarIntervals.BackColor = System.Drawing.SystemColors.Window
        Me.comboScaleBarIntervals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboScaleBarIntervals.ItemHeight = 13
        Me.comboScaleBarIntervals.Location = New System.Drawing.Point(96, 112)
        Me.comboScaleBarIntervals.Name = "comboScaleBarIntervals"
        Me.comboScaleBarIntervals.Size = New System.Drawing.Size(88, 21)
        Me.comboScaleBarIntervals.TabIndex = 354
        Me.lblScaleType.BackColor = System.Drawing.Color.Transparent
        Me.lblScaleType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScaleType.ForeColor = System.Drawing.Color.Black
        Me.lblScaleType.Location = New System.Drawing.Point(8, 24)
        Me.lblScaleType.Name = "lblScaleType"
        Me.lblScaleType.Size = New System.Drawing.Size(48, 16)
        Me.lblScaleType.TabIndex = 347
        Me.lblScaleType.Text = "Style:"
        Me.lblScaleBarIntervals.BackColor = System.Drawing.Color.Transparent
        Me.lblScaleBarIntervals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScaleBarIntervals.ForeColor = System.Drawing.Color.Black
        Me.lblScaleBarIntervals.Location = New System.Drawing.Point(8, 112)
        Me.lblScaleBarIntervals.Name = "lblScaleBarIntervals"
        Me.lblScaleBarIntervals.Size = New System.Drawing.Size(56, 15)
        Me.lblScaleBarIntervals.TabIndex = 355
        Me.lblScaleBarIntervals.Text = "Intervals:"
        Me.lblScaleBarLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblScaleBarLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScaleBarLocation.ForeColor = System.Drawing.Color.Black
        Me.lblScaleBarLocation.Location = New System.Drawing.Point(8, 48)
        Me.lblScaleBarLocation.Name = "lblScaleBarLocation"
        Me.lblScaleBarLocation.Size = New System.Drawing.Size(56, 15)
        Me.lblScaleBarLocation.TabIndex = 353
        Me.lblScaleBarLocation.Text = "Location:"
        Me.lblScaleBarUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblScaleBarUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScaleBarUnits.ForeColor = System.Drawing.Color.Black
        Me.lblScaleBarUnits.Location = New System.Drawing.Point(8, 80)
        Me.lblScaleBarUnits.Name = "lblScaleBarUnits"
        Me.lblScaleBarUnits.Size = New System.Drawing.Size(56, 15)
        Me.lblScaleBarUnits.TabIndex = 351
        Me.lblScaleBarUnits.Text = "Units:"
        Me.btnScaleBarApply.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnScaleBarApply.BackColor = System.Drawing.SystemColors.Control
        Me.btnScaleBarApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScaleBarApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnScaleBarApply.Location = New System.Drawing.Point(352, 288)
        Me.btnScaleBarApply.Name = "btnScaleBarApply"
        Me.btnScaleBarApply.Size = New System.Drawing.Size(84, 24)
        Me.btnScaleBarApply.TabIndex = 386
        Me.btnScaleBarApply.Text = "Hide"
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GroupBox3.Controls.Add(Me.lblScalebarTextSize)
        Me.GroupBox3.Controls.Add(Me.comboScalebarTextSize)
        Me.GroupBox3.Controls.Add(Me.lblScalebarTextColor)
        Me.GroupBox3.Controls.Add(Me.panelScalebarTextColor)
        Me.GroupBox3.Controls.Add(Me.btnScalebarTextColor)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(16, 208)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(192, 88)
        Me.GroupBox3.TabIndex = 357
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Label"
        Me.lblScalebarTextSize.BackColor = System.Drawing.Color.Transparent
        Me.lblScalebarTextSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScalebarTextSize.ForeColor = System.Drawing.Color.Black
        Me.lblScalebarTextSize.Location = New System.Drawing.Point(8, 24)
        Me.lblScalebarTextSize.Name = "lblScalebarTextSize"
        Me.lblScalebarTextSize.Size = New System.Drawing.Size(64, 24)
        Me.lblScalebarTextSize.TabIndex = 342
        Me.lblScalebarTextSize.Text = "Text size:"
        Me.comboScalebarTextSize.BackColor = System.Drawing.SystemColors.Window
        Me.comboScalebarTextSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboScalebarTextSize.ItemHeight = 13
        Me.comboScalebarTextSize.Location = New System.Drawing.Point(96, 24)
        Me.comboScalebarTextSize.Name = "comboScalebarTextSize"
        Me.comboScalebarTextSize.Size = New System.Drawing.Size(88, 21)
        Me.comboScalebarTextSize.TabIndex = 341
        Me.lblScalebarTextColor.BackColor = System.Drawing.Color.Transparent
        Me.lblScalebarTextColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScalebarTextColor.ForeColor = System.Drawing.Color.Black
        Me.lblScalebarTextColor.Location = New System.Drawing.Point(8, 56)
        Me.lblScalebarTextColor.Name = "lblScalebarTextColor"
        Me.lblScalebarTextColor.Size = New System.Drawing.Size(64, 16)
        Me.lblScalebarTextColor.TabIndex = 340
        Me.lblScalebarTextColor.Text = "Text color:"
        Me.panelScalebarTextColor.BackColor = System.Drawing.Color.Transparent
        Me.panelScalebarTextColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelScalebarTextColor.Enabled = False
        Me.panelScalebarTextColor.Location = New System.Drawing.Point(96, 56)
        Me.panelScalebarTextColor.Name = "panelScalebarTextColor"
        Me.panelScalebarTextColor.Size = New System.Drawing.Size(22, 22)
        Me.panelScalebarTextColor.TabIndex = 339
        Me.btnScalebarTextColor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnScalebarTextColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScalebarTextColor.Location = New System.Drawing.Point(120, 56)
        Me.btnScalebarTextColor.Name = "btnScalebarTextColor"
        Me.btnScalebarTextColor.Size = New System.Drawing.Size(64, 22)
        Me.btnScalebarTextColor.TabIndex = 338
        Me.btnScalebarTextColor.Text = "Select"
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GroupBox1.Controls.Add(Me.lblScaleBarColor)
        Me.GroupBox1.Controls.Add(Me.panelScaleBarColor)
        Me.GroupBox1.Controls.Add(Me.btnScaleBarColor)
        Me.GroupBox1.Controls.Add(Me.txtScalebarOutlineColor)
        Me.GroupBox1.Controls.Add(Me.panelScalebarOutlineColor)
        Me.GroupBox1.Controls.Add(Me.btnScaleBarOutlineColor)
        Me.GroupBox1.Controls.Add(Me.chkScaleBarTransparent)
        Me.GroupBox1.Controls.Add(Me.lblScaleBackgroundColor)
        Me.GroupBox1.Controls.Add(Me.panelScalebarBackgroundColor)
        Me.GroupBox1.Controls.Add(Me.btnScalebarBackgroundColor)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(224, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 144)
        Me.GroupBox1.TabIndex = 358
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Colors"
        Me.lblScaleBarColor.BackColor = System.Drawing.Color.Transparent
        Me.lblScaleBarColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScaleBarColor.ForeColor = System.Drawing.Color.Black
        Me.lblScaleBarColor.Location = New System.Drawing.Point(8, 24)
        Me.lblScaleBarColor.Name = "lblScaleBarColor"
        Me.lblScaleBarColor.Size = New System.Drawing.Size(64, 16)
        Me.lblScaleBarColor.TabIndex = 337
        Me.lblScaleBarColor.Text = "Main color:"
        Me.panelScaleBarColor.BackColor = System.Drawing.Color.Transparent
        Me.panelScaleBarColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelScaleBarColor.Enabled = False
        Me.panelScaleBarColor.Location = New System.Drawing.Point(96, 24)
        Me.panelScaleBarColor.Name = "panelScaleBarColor"
        Me.panelScaleBarColor.Size = New System.Drawing.Size(22, 22)
        Me.panelScaleBarColor.TabIndex = 336
        Me.btnScaleBarColor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnScaleBarColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScaleBarColor.Location = New System.Drawing.Point(128, 24)
        Me.btnScaleBarColor.Name = "btnScaleBarColor"
        Me.btnScaleBarColor.Size = New System.Drawing.Size(64, 22)
        Me.btnScaleBarColor.TabIndex = 335
        Me.btnScaleBarColor.Text = "Select"
        Me.txtScalebarOutlineColor.BackColor = System.Drawing.Color.Transparent
        Me.txtScalebarOutlineColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScalebarOutlineColor.ForeColor = System.Drawing.Color.Black
        Me.txtScalebarOutlineColor.Location = New System.Drawing.Point(8, 112)
        Me.txtScalebarOutlineColor.Name = "txtScalebarOutlineColor"
        Me.txtScalebarOutlineColor.Size = New System.Drawing.Size(72, 24)
        Me.txtScalebarOutlineColor.TabIndex = 334
        Me.txtScalebarOutlineColor.Text = "Outline color:"
        Me.panelScalebarOutlineColor.BackColor = System.Drawing.Color.Transparent
        Me.panelScalebarOutlineColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelScalebarOutlineColor.Enabled = False
        Me.panelScalebarOutlineColor.Location = New System.Drawing.Point(96, 112)
        Me.panelScalebarOutlineColor.Name = "panelScalebarOutlineColor"
        Me.panelScalebarOutlineColor.Size = New System.Drawing.Size(22, 22)
        Me.panelScalebarOutlineColor.TabIndex = 333
        Me.btnScaleBarOutlineColor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnScaleBarOutlineColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScaleBarOutlineColor.Location = New System.Drawing.Point(128, 112)
        Me.btnScaleBarOutlineColor.Name = "btnScaleBarOutlineColor"
        Me.btnScaleBarOutlineColor.Size = New System.Drawing.Size(64, 22)
        Me.btnScaleBarOutlineColor.TabIndex = 332
        Me.btnScaleBarOutlineColor.Text = "Select"
        Me.chkScaleBarTransparent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScaleBarTransparent.ForeColor = System.Drawing.Color.Black
        Me.chkScaleBarTransparent.Location = New System.Drawing.Point(96, 80)
        Me.chkScaleBarTransparent.Name = "chkScaleBarTransparent"
        Me.chkScaleBarTransparent.Size = New System.Drawing.Size(92, 24)
        Me.chkScaleBarTransparent.TabIndex = 327
        Me.chkScaleBarTransparent.Text = "transparent"
        Me.chkScaleBarTransparent.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblScaleBackgroundColor.BackColor = System.Drawing.Color.Transparent
        Me.lblScaleBackgroundColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScaleBackgroundColor.ForeColor = System.Drawing.Color.Black
        Me.lblScaleBackgroundColor.Location = New System.Drawing.Point(8, 56)
        Me.lblScaleBackgroundColor.Name = "lblScaleBackgroundColor"
        Me.lblScaleBackgroundColor.Size = New System.Drawing.Size(72, 24)
        Me.lblScaleBackgroundColor.TabIndex = 324
        Me.lblScaleBackgroundColor.Text = "Background color:"
        Me.panelScalebarBackgroundColor.BackColor = System.Drawing.Color.Transparent
        Me.panelScalebarBackgroundColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelScalebarBackgroundColor.Enabled = False
        Me.panelScalebarBackgroundColor.Location = New System.Drawing.Point(96, 56)
        Me.panelScalebarBackgroundColor.Name = "panelScalebarBackgroundColor"
        Me.panelScalebarBackgroundColor.Size = New System.Drawing.Size(22, 22)
        Me.panelScalebarBackgroundColor.TabIndex = 321
        Me.btnScalebarBackgroundColor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnScalebarBackgroundColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScalebarBackgroundColor.Location = New System.Drawing.Point(128, 56)
        Me.btnScalebarBackgroundColor.Name = "btnScalebarBackgroundColor"
        Me.btnScalebarBackgroundColor.Size = New System.Drawing.Size(64, 22)
        Me.btnScalebarBackgroundColor.TabIndex = 320
        Me.btnScalebarBackgroundColor.Text = "Select"
        Me.chkScaleBarVisible.BackColor = System.Drawing.Color.Transparent
        Me.chkScaleBarVisible.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScaleBarVisible.ForeColor = System.Drawing.Color.Black
        Me.chkScaleBarVisible.Location = New System.Drawing.Point(16, 24)
        Me.chkScaleBarVisible.Name = "chkScaleBarVisible"
        Me.chkScaleBarVisible.Size = New System.Drawing.Size(96, 18)
        Me.chkScaleBarVisible.TabIndex = 349
        Me.chkScaleBarVisible.Text = "Visible"
        Me.TabPage7.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage7.Controls.Add(Me.GroupBox6)
        Me.TabPage7.Controls.Add(Me.NOTUSED_4)
        Me.TabPage7.Controls.Add(Me.PictureBox6)
        Me.TabPage7.Controls.Add(Me.Label56)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(560, 398)
        Me.TabPage7.TabIndex = 8
        Me.TabPage7.Text = "Kiosk Mode"
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.Label52)
        Me.GroupBox6.Controls.Add(Me.Label74)
        Me.GroupBox6.Controls.Add(Me.radioKioskOff)
        Me.GroupBox6.Controls.Add(Me.radioKioskOn)
        Me.GroupBox6.Controls.Add(Me.chkPMBHideOpenMap)
        Me.GroupBox6.Controls.Add(Me.chkPMBHidePlugins)
        Me.GroupBox6.Controls.Add(Me.chkPMBShutdown)
        Me.GroupBox6.Controls.Add(Me.Label66)
        Me.GroupBox6.Controls.Add(Me.txtPMBtime)
        Me.GroupBox6.Controls.Add(Me.chkPMBtimer)
        Me.GroupBox6.Controls.Add(Me.Button14)
        Me.GroupBox6.Controls.Add(Me.Label47)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.txtPMBprice)
        Me.GroupBox6.Controls.Add(Me.chkPMBAllowPrinting)
        Me.GroupBox6.Controls.Add(Me.chkPMBPrintInfo)
        Me.GroupBox6.Controls.Add(Me.Button15)
        Me.GroupBox6.Controls.Add(Me.txtPMBmessage)
        Me.GroupBox6.Controls.Add(Me.Label62)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox6.Location = New System.Drawing.Point(16, 32)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(480, 352)
        Me.GroupBox6.TabIndex = 429
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Public browser settings:"
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(368, 168)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(136, 16)
        Me.Label21.TabIndex = 428
        Me.Label21.Text = "* enter ""NONE"" to cancel"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label21.Visible = False
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label52.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label52.Location = New System.Drawing.Point(208, 16)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(264, 56)
        Me.Label52.TabIndex = 420
        Me.Label52.Text = "Changes to kiosk configuration will be applied the next time the browser is laun" & _
        "ched."
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(368, 200)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(136, 16)
        Me.Label74.TabIndex = 429
        Me.Label74.Text = "* enter ""NONE"" to cancel"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label74.Visible = False
        Me.radioKioskOff.BackColor = System.Drawing.Color.Transparent
        Me.radioKioskOff.Checked = True
        Me.radioKioskOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioKioskOff.ForeColor = System.Drawing.Color.Black
        Me.radioKioskOff.Location = New System.Drawing.Point(112, 24)
        Me.radioKioskOff.Name = "radioKioskOff"
        Me.radioKioskOff.Size = New System.Drawing.Size(96, 16)
        Me.radioKioskOff.TabIndex = 407
        Me.radioKioskOff.TabStop = True
        Me.radioKioskOff.Text = "Disabled"
        Me.radioKioskOn.BackColor = System.Drawing.Color.Transparent
        Me.radioKioskOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioKioskOn.ForeColor = System.Drawing.Color.Black
        Me.radioKioskOn.Location = New System.Drawing.Point(16, 24)
        Me.radioKioskOn.Name = "radioKioskOn"
        Me.radioKioskOn.Size = New System.Drawing.Size(80, 16)
        Me.radioKioskOn.TabIndex = 406
        Me.radioKioskOn.Text = "Enabled"
        Me.chkPMBHideOpenMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPMBHideOpenMap.ForeColor = System.Drawing.Color.Black
        Me.chkPMBHideOpenMap.Location = New System.Drawing.Point(16, 56)
        Me.chkPMBHideOpenMap.Name = "chkPMBHideOpenMap"
        Me.chkPMBHideOpenMap.Size = New System.Drawing.Size(288, 16)
        Me.chkPMBHideOpenMap.TabIndex = 416
        Me.chkPMBHideOpenMap.Text = "Disable Open Map menu"
        Me.chkPMBHidePlugins.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPMBHidePlugins.ForeColor = System.Drawing.Color.Black
        Me.chkPMBHidePlugins.Location = New System.Drawing.Point(16, 80)
        Me.chkPMBHidePlugins.Name = "chkPMBHidePlugins"
        Me.chkPMBHidePlugins.Size = New System.Drawing.Size(288, 16)
        Me.chkPMBHidePlugins.TabIndex = 411
        Me.chkPMBHidePlugins.Text = "Hide Plugins menu"
        Me.chkPMBShutdown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPMBShutdown.ForeColor = System.Drawing.Color.Black
        Me.chkPMBShutdown.Location = New System.Drawing.Point(16, 104)
        Me.chkPMBShutdown.Name = "chkPMBShutdown"
        Me.chkPMBShutdown.Size = New System.Drawing.Size(288, 16)
        Me.chkPMBShutdown.TabIndex = 408
        Me.chkPMBShutdown.Text = "Shutdown computer on browser close"
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Black
        Me.Label66.Location = New System.Drawing.Point(208, 128)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(136, 16)
        Me.Label66.TabIndex = 427
        Me.Label66.Text = "minutes of inactivity"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label66.Visible = False
        Me.txtPMBtime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPMBtime.Location = New System.Drawing.Point(160, 128)
        Me.txtPMBtime.Name = "txtPMBtime"
        Me.txtPMBtime.Size = New System.Drawing.Size(40, 20)
        Me.txtPMBtime.TabIndex = 426
        Me.txtPMBtime.Text = ""
        Me.txtPMBtime.Visible = False
        Me.chkPMBtimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPMBtimer.ForeColor = System.Drawing.Color.Black
        Me.chkPMBtimer.Location = New System.Drawing.Point(16, 128)
        Me.chkPMBtimer.Name = "chkPMBtimer"
        Me.chkPMBtimer.Size = New System.Drawing.Size(160, 16)
        Me.chkPMBtimer.TabIndex = 425
        Me.chkPMBtimer.Text = "Return map to start after"
        Me.chkPMBtimer.Visible = False
        Me.Button14.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Button14.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.Location = New System.Drawing.Point(232, 208)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(24, 23)
        Me.Button14.TabIndex = 417
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label47.Location = New System.Drawing.Point(-16, 240)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(264, 16)
        Me.Label47.TabIndex = 414
        Me.Label47.Text = "Message to user after printing is complete:"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label25.Location = New System.Drawing.Point(0, 184)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(176, 16)
        Me.Label25.TabIndex = 413
        Me.Label25.Text = "Price for printout: (ex: $5.00)"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.txtPMBprice.BackColor = System.Drawing.SystemColors.Window
        Me.txtPMBprice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPMBprice.Location = New System.Drawing.Point(120, 208)
        Me.txtPMBprice.Name = "txtPMBprice"
    End Sub

#End Region

End Class
