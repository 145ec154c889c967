Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapConfig2))
        Label77.Size = New System.Drawing.Size(120, 16)
        Label77.TabIndex = 385
        Label77.Text = "Get Info Color:"
        Label82.BackColor = System.Drawing.Color.Transparent
        Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label82.ForeColor = System.Drawing.Color.Black
        Label82.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Label82.Location = New System.Drawing.Point(32, 80)
        Label82.Name = "Label82"
        Label82.Size = New System.Drawing.Size(56, 16)
        Label82.TabIndex = 406
        Label82.Text = "Fill Style:"
        hatchGI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        hatchGI.Location = New System.Drawing.Point(32, 96)
        hatchGI.Name = "hatchGI"
        hatchGI.Size = New System.Drawing.Size(144, 21)
        hatchGI.TabIndex = 405
        C_txtBrowserTitle.BackColor = System.Drawing.SystemColors.Window
        C_txtBrowserTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_txtBrowserTitle.Location = New System.Drawing.Point(16, 56)
        C_txtBrowserTitle.Name = "C_txtBrowserTitle"
        C_txtBrowserTitle.Size = New System.Drawing.Size(264, 20)
        C_txtBrowserTitle.TabIndex = 379
        C_txtBrowserTitle.Text = ""
        C_txtTitle.BackColor = System.Drawing.Color.Transparent
        C_txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_txtTitle.ForeColor = System.Drawing.Color.Black
        C_txtTitle.ImageAlign = System.Drawing.ContentAlignment.TopRight
        C_txtTitle.Location = New System.Drawing.Point(16, 32)
        C_txtTitle.Name = "C_txtTitle"
        C_txtTitle.Size = New System.Drawing.Size(96, 16)
        C_txtTitle.TabIndex = 378
        C_txtTitle.Text = "Browser Title:"
        Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Button4.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Button4.Location = New System.Drawing.Point(288, 56)
        Button4.Name = "Button4"
        Button4.Size = New System.Drawing.Size(24, 23)
        Button4.TabIndex = 384
        NOTUSED_2.Controls.Add(GroupBox2)
        NOTUSED_2.Controls.Add(GroupBox7)
        NOTUSED_2.Enabled = False
        NOTUSED_2.Location = New System.Drawing.Point(600, 168)
        NOTUSED_2.Name = "NOTUSED_2"
        NOTUSED_2.Size = New System.Drawing.Size(224, 216)
        NOTUSED_2.TabIndex = 398
        NOTUSED_2.TabStop = False
        NOTUSED_2.Text = "GroupBox19"
        GroupBox2.BackColor = System.Drawing.Color.Transparent
        GroupBox2.Controls.Add(C_radioCOLOR)
        GroupBox2.Controls.Add(C_radioTILED)
        GroupBox2.Controls.Add(C_radioFULL)
        GroupBox2.Controls.Add(C_btnColor)
        GroupBox2.Controls.Add(C_comboTiledSelect)
        GroupBox2.Controls.Add(C_comboFullScreenSelect)
        GroupBox2.Controls.Add(Panel5)
        GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox2.Location = New System.Drawing.Point(24, 120)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(312, 128)
        GroupBox2.TabIndex = 386
        GroupBox2.TabStop = False
        GroupBox2.Text = "Background"
        GroupBox2.Visible = False
        C_radioCOLOR.BackColor = System.Drawing.Color.Transparent
        C_radioCOLOR.Checked = True
        C_radioCOLOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_radioCOLOR.ForeColor = System.Drawing.Color.Black
        C_radioCOLOR.ImageAlign = System.Drawing.ContentAlignment.TopRight
        C_radioCOLOR.Location = New System.Drawing.Point(16, 88)
        C_radioCOLOR.Name = "C_radioCOLOR"
        C_radioCOLOR.Size = New System.Drawing.Size(112, 16)
        C_radioCOLOR.TabIndex = 154
        C_radioCOLOR.TabStop = True
        C_radioCOLOR.Text = "Use Color"
        C_radioTILED.BackColor = System.Drawing.Color.Transparent
        C_radioTILED.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_radioTILED.ForeColor = System.Drawing.Color.Black
        C_radioTILED.ImageAlign = System.Drawing.ContentAlignment.TopRight
        C_radioTILED.Location = New System.Drawing.Point(16, 56)
        C_radioTILED.Name = "C_radioTILED"
        C_radioTILED.Size = New System.Drawing.Size(112, 16)
        C_radioTILED.TabIndex = 153
        C_radioTILED.Text = "Tiled"
        C_radioFULL.BackColor = System.Drawing.Color.Transparent
        C_radioFULL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_radioFULL.ForeColor = System.Drawing.Color.Black
        C_radioFULL.ImageAlign = System.Drawing.ContentAlignment.TopRight
        C_radioFULL.Location = New System.Drawing.Point(16, 24)
        C_radioFULL.Name = "C_radioFULL"
        C_radioFULL.Size = New System.Drawing.Size(120, 16)
        C_radioFULL.TabIndex = 152
        C_radioFULL.Text = "Full Screen"
        C_btnColor.BackColor = System.Drawing.SystemColors.Control
        C_btnColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_btnColor.Location = New System.Drawing.Point(192, 88)
        C_btnColor.Name = "C_btnColor"
        C_btnColor.Size = New System.Drawing.Size(104, 23)
        C_btnColor.TabIndex = 151
        C_btnColor.Text = "Choose Color"
        C_comboTiledSelect.BackColor = System.Drawing.SystemColors.ControlLight
        C_comboTiledSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_comboTiledSelect.ItemHeight = 13
        C_comboTiledSelect.Location = New System.Drawing.Point(160, 56)
        C_comboTiledSelect.Name = "C_comboTiledSelect"
        C_comboTiledSelect.Size = New System.Drawing.Size(136, 21)
        C_comboTiledSelect.TabIndex = 146
        C_comboTiledSelect.Text = "Select Image:"
        C_comboFullScreenSelect.BackColor = System.Drawing.SystemColors.ControlLight
        C_comboFullScreenSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_comboFullScreenSelect.ItemHeight = 13
        C_comboFullScreenSelect.Location = New System.Drawing.Point(160, 24)
        C_comboFullScreenSelect.Name = "C_comboFullScreenSelect"
        C_comboFullScreenSelect.Size = New System.Drawing.Size(136, 21)
        C_comboFullScreenSelect.TabIndex = 145
        C_comboFullScreenSelect.Text = "Select Image:"
        Panel5.BackColor = System.Drawing.Color.Transparent
        Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Panel5.Enabled = False
        Panel5.Location = New System.Drawing.Point(160, 88)
        Panel5.Name = "Panel5"
        Panel5.Size = New System.Drawing.Size(24, 24)
        Panel5.TabIndex = 271
        GroupBox7.BackColor = System.Drawing.Color.Transparent
        GroupBox7.Controls.Add(C_btnListColor)
        GroupBox7.Controls.Add(Label34)
        GroupBox7.Controls.Add(Label35)
        GroupBox7.Controls.Add(Panel4)
        GroupBox7.Controls.Add(Panel3)
        GroupBox7.Controls.Add(C_btnForTextColor)
        GroupBox7.Controls.Add(C_txtTextColor)
        GroupBox7.Controls.Add(C_btnTextColor)
        GroupBox7.Controls.Add(Panel1)
        GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox7.Location = New System.Drawing.Point(40, 64)
        GroupBox7.Name = "GroupBox7"
        GroupBox7.Size = New System.Drawing.Size(312, 152)
        GroupBox7.TabIndex = 385
        GroupBox7.TabStop = False
        GroupBox7.Text = "Colors"
        GroupBox7.Visible = False
        C_btnListColor.BackColor = System.Drawing.SystemColors.Control
        C_btnListColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_btnListColor.Location = New System.Drawing.Point(192, 72)
        C_btnListColor.Name = "C_btnListColor"
        C_btnListColor.Size = New System.Drawing.Size(104, 23)
        C_btnListColor.TabIndex = 156
        C_btnListColor.Text = "Choose Color"
        Label34.BackColor = System.Drawing.Color.Transparent
        Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label34.ForeColor = System.Drawing.Color.Black
        Label34.Location = New System.Drawing.Point(16, 72)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(136, 32)
        Label34.TabIndex = 155
        Label34.Text = "List Box Background:"
        Label35.BackColor = System.Drawing.Color.Transparent
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label35.ForeColor = System.Drawing.Color.Black
        Label35.Location = New System.Drawing.Point(16, 112)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(136, 32)
        Label35.TabIndex = 371
        Label35.Text = "List Box Text:"
        Panel4.BackColor = System.Drawing.Color.Transparent
        Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Panel4.Enabled = False
        Panel4.Location = New System.Drawing.Point(160, 112)
        Panel4.Name = "Panel4"
        Panel4.Size = New System.Drawing.Size(24, 24)
        Panel4.TabIndex = 270
        Panel3.BackColor = System.Drawing.Color.Transparent
        Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Panel3.Enabled = False
        Panel3.Location = New System.Drawing.Point(160, 72)
        Panel3.Name = "Panel3"
        Panel3.Size = New System.Drawing.Size(24, 24)
        Panel3.TabIndex = 269
        C_btnForTextColor.BackColor = System.Drawing.SystemColors.Control
        C_btnForTextColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_btnForTextColor.Location = New System.Drawing.Point(192, 32)
        C_btnForTextColor.Name = "C_btnForTextColor"
        C_btnForTextColor.Size = New System.Drawing.Size(104, 23)
        C_btnForTextColor.TabIndex = 159
        C_btnForTextColor.Text = "Choose Color"
        C_txtTextColor.BackColor = System.Drawing.Color.Transparent
        C_txtTextColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_txtTextColor.ForeColor = System.Drawing.Color.Black
        C_txtTextColor.Location = New System.Drawing.Point(16, 32)
        C_txtTextColor.Name = "C_txtTextColor"
        C_txtTextColor.Size = New System.Drawing.Size(136, 32)
        C_txtTextColor.TabIndex = 158
        C_txtTextColor.Text = "General Text Color:"
        C_btnTextColor.BackColor = System.Drawing.SystemColors.Control
        C_btnTextColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_btnTextColor.Location = New System.Drawing.Point(192, 112)
        C_btnTextColor.Name = "C_btnTextColor"
        C_btnTextColor.Size = New System.Drawing.Size(104, 23)
        C_btnTextColor.TabIndex = 157
        C_btnTextColor.Text = "Choose Color"
        Panel1.BackColor = System.Drawing.Color.Transparent
        Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Panel1.Enabled = False
        Panel1.Location = New System.Drawing.Point(160, 32)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(24, 24)
        Panel1.TabIndex = 378
        PictureBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        PictureBox7.Location = New System.Drawing.Point(512, 8)
        PictureBox7.Name = "PictureBox7"
        PictureBox7.Size = New System.Drawing.Size(38, 52)
        PictureBox7.TabIndex = 397
        PictureBox7.TabStop = False
        Label36.BackColor = System.Drawing.Color.Transparent
        Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label36.ForeColor = System.Drawing.Color.Black
        Label36.Location = New System.Drawing.Point(8, 8)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(104, 24)
        Label36.TabIndex = 383
        Label36.Text = "Browser"
        Label81.Location = New System.Drawing.Point(484, 4)
        Label81.Name = "Label81"
        Label81.Size = New System.Drawing.Size(88, 16)
        Label81.TabIndex = 400
        Label81.Text = "v 2.12"
        Label81.TextAlign = System.Drawing.ContentAlignment.BottomRight
        TabPage6.AllowDrop = True
        TabPage6.BackColor = System.Drawing.SystemColors.Control
        TabPage6.Controls.Add(GroupBox10)
        TabPage6.Controls.Add(PictureBox8)
        TabPage6.Controls.Add(Label37)
        TabPage6.Location = New System.Drawing.Point(4, 22)
        TabPage6.Name = "TabPage6"
        TabPage6.Size = New System.Drawing.Size(560, 398)
        TabPage6.TabIndex = 7
        TabPage6.Text = "Security"
        GroupBox10.Controls.Add(C_btnSetPassword)
        GroupBox10.Controls.Add(C_chkPasswordProtect)
        GroupBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox10.ForeColor = System.Drawing.Color.Maroon
        GroupBox10.Location = New System.Drawing.Point(16, 32)
        GroupBox10.Name = "GroupBox10"
        GroupBox10.Size = New System.Drawing.Size(424, 120)
        GroupBox10.TabIndex = 395
        GroupBox10.TabStop = False
        GroupBox10.Text = "Security settings:"
        C_btnSetPassword.BackColor = System.Drawing.SystemColors.Control
        C_btnSetPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_btnSetPassword.ForeColor = System.Drawing.Color.Black
        C_btnSetPassword.Location = New System.Drawing.Point(24, 72)
        C_btnSetPassword.Name = "C_btnSetPassword"
        C_btnSetPassword.Size = New System.Drawing.Size(168, 23)
        C_btnSetPassword.TabIndex = 374
        C_btnSetPassword.Text = "Change Password"
        C_chkPasswordProtect.BackColor = System.Drawing.Color.Transparent
        C_chkPasswordProtect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        C_chkPasswordProtect.ForeColor = System.Drawing.Color.Black
        C_chkPasswordProtect.Location = New System.Drawing.Point(24, 32)
        C_chkPasswordProtect.Name = "C_chkPasswordProtect"
        C_chkPasswordProtect.Size = New System.Drawing.Size(384, 32)
        C_chkPasswordProtect.TabIndex = 373
        C_chkPasswordProtect.Text = "Password-protect Settings and Close button when in Kiosk Mode"
        PictureBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        PictureBox8.Location = New System.Drawing.Point(512, 8)
        PictureBox8.Name = "PictureBox8"
        PictureBox8.Size = New System.Drawing.Size(38, 52)
        PictureBox8.TabIndex = 394
        PictureBox8.TabStop = False
        Label37.BackColor = System.Drawing.Color.Transparent
        Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label37.ForeColor = System.Drawing.Color.Black
        Label37.Location = New System.Drawing.Point(8, 8)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(128, 24)
        Label37.TabIndex = 375
        Label37.Text = "Security"
        TabControl4.Controls.Add(TabPage1)
        TabControl4.Controls.Add(TabPage8)
        TabControl4.Controls.Add(TabPage2)
        TabControl4.Controls.Add(TabPage3)
        TabControl4.Controls.Add(TabPage4)
        TabControl4.Controls.Add(TabPage7)
        TabControl4.Controls.Add(TabPage6)
        TabControl4.Controls.Add(TabPage5)
        TabControl4.ItemSize = New System.Drawing.Size(42, 18)
        TabControl4.Location = New System.Drawing.Point(8, 32)
        TabControl4.Name = "TabControl4"
        TabControl4.SelectedIndex = 0
        TabControl4.Size = New System.Drawing.Size(568, 424)
        TabControl4.TabIndex = 0
        TabPage3.Controls.Add(PictureBox4)
        TabPage3.Controls.Add(Label51)
        TabPage3.Controls.Add(GroupBox15)
        TabPage3.Location = New System.Drawing.Point(4, 22)
        TabPage3.Name = "TabPage3"
        TabPage3.Size = New System.Drawing.Size(560, 398)
        TabPage3.TabIndex = 9
        TabPage3.Text = "Map Settings"
        PictureBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        PictureBox4.Location = New System.Drawing.Point(512, 8)
        PictureBox4.Name = "PictureBox4"
        PictureBox4.Size = New System.Drawing.Size(38, 52)
        PictureBox4.TabIndex = 398
        PictureBox4.TabStop = False
        Label51.BackColor = System.Drawing.Color.Transparent
        Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label51.ForeColor = System.Drawing.Color.Black
        Label51.Location = New System.Drawing.Point(8, 8)
        Label51.Name = "Label51"
        Label51.Size = New System.Drawing.Size(156, 16)
        Label51.TabIndex = 364
        Label51.Text = "Map Settings"
        GroupBox15.Controls.Add(Button16)
        GroupBox15.Controls.Add(Label40)
        GroupBox15.Controls.Add(Button5)
        GroupBox15.Controls.Add(Label69)
        GroupBox15.Controls.Add(lblMapUnits)
        GroupBox15.Controls.Add(comboMapUnits)
        GroupBox15.Controls.Add(lblBackColor)
        GroupBox15.Controls.Add(panelBackColor)
        GroupBox15.Controls.Add(btnBackgroundColor)
        GroupBox15.Controls.Add(GB_SetExtent)
        GroupBox15.Controls.Add(GB_ScaleBar)
        GroupBox15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox15.ForeColor = System.Drawing.Color.Maroon
        GroupBox15.Location = New System.Drawing.Point(16, 32)
        GroupBox15.Name = "GroupBox15"
        GroupBox15.Size = New System.Drawing.Size(480, 356)
        GroupBox15.TabIndex = 399
        GroupBox15.TabStop = False
        GroupBox15.Text = "Active map settings:"
        Button16.BackColor = System.Drawing.SystemColors.Control
        Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button16.ForeColor = System.Drawing.SystemColors.ControlText
        Button16.Location = New System.Drawing.Point(176, 128)
        Button16.Name = "Button16"
        Button16.Size = New System.Drawing.Size(144, 22)
        Button16.TabIndex = 374
        Button16.Text = "View / Change"
        Label40.BackColor = System.Drawing.Color.Transparent
        Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label40.ForeColor = System.Drawing.Color.Black
        Label40.Location = New System.Drawing.Point(16, 128)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(104, 16)
        Label40.TabIndex = 373
        Label40.Text = "Scalebar:"
        Button5.BackColor = System.Drawing.SystemColors.Control
        Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Button5.Location = New System.Drawing.Point(176, 96)
        Button5.Name = "Button5"
        Button5.Size = New System.Drawing.Size(144, 22)
        Button5.TabIndex = 372
        Button5.Text = "View / Change"
        Label69.BackColor = System.Drawing.Color.Transparent
        Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label69.ForeColor = System.Drawing.Color.Black
        Label69.Location = New System.Drawing.Point(16, 96)
        Label69.Name = "Label69"
        Label69.Size = New System.Drawing.Size(104, 16)
        Label69.TabIndex = 371
        Label69.Text = "Map extent:"
        lblMapUnits.BackColor = System.Drawing.Color.Transparent
        lblMapUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblMapUnits.ForeColor = System.Drawing.Color.Black
        lblMapUnits.Location = New System.Drawing.Point(16, 24)
        lblMapUnits.Name = "lblMapUnits"
        lblMapUnits.Size = New System.Drawing.Size(72, 16)
        lblMapUnits.TabIndex = 367
        lblMapUnits.Text = "Map units:"
        comboMapUnits.BackColor = System.Drawing.SystemColors.Window
        comboMapUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        comboMapUnits.ItemHeight = 13
        comboMapUnits.Location = New System.Drawing.Point(224, 24)
        comboMapUnits.Name = "comboMapUnits"
        comboMapUnits.Size = New System.Drawing.Size(96, 21)
        comboMapUnits.TabIndex = 365
        lblBackColor.BackColor = System.Drawing.Color.Transparent
        lblBackColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblBackColor.ForeColor = System.Drawing.Color.Black
        lblBackColor.Location = New System.Drawing.Point(16, 56)
        lblBackColor.Name = "lblBackColor"
        lblBackColor.Size = New System.Drawing.Size(104, 16)
        lblBackColor.TabIndex = 368
        lblBackColor.Text = "Background color:"
        panelBackColor.BackColor = System.Drawing.Color.Transparent
        panelBackColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        panelBackColor.Enabled = False
        panelBackColor.Location = New System.Drawing.Point(176, 56)
        panelBackColor.Name = "panelBackColor"
        panelBackColor.Size = New System.Drawing.Size(24, 24)
        panelBackColor.TabIndex = 370
        btnBackgroundColor.BackColor = System.Drawing.SystemColors.Control
        btnBackgroundColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnBackgroundColor.ForeColor = System.Drawing.SystemColors.ControlText
        btnBackgroundColor.Location = New System.Drawing.Point(216, 56)
        btnBackgroundColor.Name = "btnBackgroundColor"
        btnBackgroundColor.Size = New System.Drawing.Size(104, 22)
        btnBackgroundColor.TabIndex = 369
        btnBackgroundColor.Text = "Choose Color"
        GB_SetExtent.BackColor = System.Drawing.SystemColors.ControlLight
        GB_SetExtent.Controls.Add(GroupBox18)
        GB_SetExtent.Controls.Add(GroupBox17)
        GB_SetExtent.Controls.Add(btnExtentClose)
        GB_SetExtent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GB_SetExtent.ForeColor = System.Drawing.Color.Blue
        GB_SetExtent.Location = New System.Drawing.Point(16, 20)
        GB_SetExtent.Name = "GB_SetExtent"
        GB_SetExtent.Size = New System.Drawing.Size(448, 324)
        GB_SetExtent.TabIndex = 402
        GB_SetExtent.TabStop = False
        GB_SetExtent.Text = "Map Extent"
        GB_SetExtent.Visible = False
        GroupBox18.BackColor = System.Drawing.SystemColors.ControlLight
        GroupBox18.Controls.Add(Button13)
        GroupBox18.Controls.Add(lblYmaxFULL)
        GroupBox18.Controls.Add(pbFull)
        GroupBox18.Controls.Add(lblXmaxFULL)
        GroupBox18.Controls.Add(lblXminFULL)
        GroupBox18.Controls.Add(lblYminFULL)
        GroupBox18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox18.ForeColor = System.Drawing.SystemColors.ControlText
        GroupBox18.Location = New System.Drawing.Point(16, 176)
        GroupBox18.Name = "GroupBox18"
        GroupBox18.Size = New System.Drawing.Size(320, 136)
        GroupBox18.TabIndex = 391
        GroupBox18.TabStop = False
        GroupBox18.Text = "Full map extent"
        Button13.BackColor = System.Drawing.SystemColors.ControlLight
        Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button13.ForeColor = System.Drawing.SystemColors.ControlText
        Button13.Location = New System.Drawing.Point(8, 104)
        Button13.Name = "Button13"
        Button13.Size = New System.Drawing.Size(112, 22)
        Button13.TabIndex = 389
        Button13.Text = "Custom Extent"
        Button13.Visible = False
        lblYmaxFULL.BackColor = System.Drawing.Color.Transparent
        lblYmaxFULL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblYmaxFULL.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblYmaxFULL.Location = New System.Drawing.Point(72, 12)
        lblYmaxFULL.Name = "lblYmaxFULL"
        lblYmaxFULL.Size = New System.Drawing.Size(144, 15)
        lblYmaxFULL.TabIndex = 381
        lblYmaxFULL.Text = "12345767890123"
        lblYmaxFULL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        pbFull.BackColor = System.Drawing.SystemColors.ControlLight
        pbFull.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pbFull.Enabled = False
        pbFull.Location = New System.Drawing.Point(112, 32)
        pbFull.Name = "pbFull"
        pbFull.Size = New System.Drawing.Size(88, 48)
        pbFull.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        pbFull.TabIndex = 388
        pbFull.TabStop = False
        lblXmaxFULL.BackColor = System.Drawing.Color.Transparent
        lblXmaxFULL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblXmaxFULL.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblXmaxFULL.Location = New System.Drawing.Point(200, 48)
        lblXmaxFULL.Name = "lblXmaxFULL"
        lblXmaxFULL.Size = New System.Drawing.Size(144, 15)
        lblXmaxFULL.TabIndex = 384
        lblXmaxFULL.Text = "12345767890123"
        lblXmaxFULL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        lblXminFULL.BackColor = System.Drawing.Color.Transparent
        lblXminFULL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblXminFULL.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblXminFULL.Location = New System.Drawing.Point(-36, 48)
        lblXminFULL.Name = "lblXminFULL"
        lblXminFULL.Size = New System.Drawing.Size(144, 15)
        lblXminFULL.TabIndex = 383
        lblXminFULL.Text = "12345767890123"
        lblXminFULL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lblYminFULL.BackColor = System.Drawing.Color.Transparent
        lblYminFULL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblYminFULL.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblYminFULL.Location = New System.Drawing.Point(72, 84)
        lblYminFULL.Name = "lblYminFULL"
        lblYminFULL.Size = New System.Drawing.Size(144, 15)
        lblYminFULL.TabIndex = 382
        lblYminFULL.Text = "12345767890123"
        lblYminFULL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        GroupBox17.BackColor = System.Drawing.SystemColors.ControlLight
        GroupBox17.Controls.Add(lblXmax)
        GroupBox17.Controls.Add(lblXmin)
        GroupBox17.Controls.Add(lblYmin)
        GroupBox17.Controls.Add(lblYmax)
        GroupBox17.Controls.Add(pbCurrent)
        GroupBox17.Controls.Add(btnSetExtent)
        GroupBox17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox17.ForeColor = System.Drawing.SystemColors.ControlText
        GroupBox17.Location = New System.Drawing.Point(16, 16)
        GroupBox17.Name = "GroupBox17"
        GroupBox17.Size = New System.Drawing.Size(320, 152)
        GroupBox17.TabIndex = 390
        GroupBox17.TabStop = False
        GroupBox17.Text = "Current map extent"
        lblXmax.BackColor = System.Drawing.Color.Transparent
        lblXmax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblXmax.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblXmax.Location = New System.Drawing.Point(200, 56)
        lblXmax.Name = "lblXmax"
        lblXmax.Size = New System.Drawing.Size(144, 15)
        lblXmax.TabIndex = 380
        lblXmax.Text = "12345767890123"
        lblXmax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        lblXmin.BackColor = System.Drawing.Color.Transparent
        lblXmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblXmin.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblXmin.Location = New System.Drawing.Point(-40, 56)
        lblXmin.Name = "lblXmin"
        lblXmin.Size = New System.Drawing.Size(144, 15)
        lblXmin.TabIndex = 379
        lblXmin.Text = "12345767890123"
        lblXmin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lblYmin.BackColor = System.Drawing.Color.Transparent
        lblYmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblYmin.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblYmin.Location = New System.Drawing.Point(72, 92)
        lblYmin.Name = "lblYmin"
        lblYmin.Size = New System.Drawing.Size(144, 15)
        lblYmin.TabIndex = 378
        lblYmin.Text = "12345767890123"
        lblYmin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        lblYmax.BackColor = System.Drawing.Color.Transparent
        lblYmax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblYmax.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblYmax.Location = New System.Drawing.Point(72, 20)
        lblYmax.Name = "lblYmax"
        lblYmax.Size = New System.Drawing.Size(144, 15)
        lblYmax.TabIndex = 377
        lblYmax.Text = "12345767890123"
        lblYmax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        pbCurrent.BackColor = System.Drawing.SystemColors.ControlLight
        pbCurrent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pbCurrent.Enabled = False
        pbCurrent.Location = New System.Drawing.Point(112, 40)
        pbCurrent.Name = "pbCurrent"
        pbCurrent.Size = New System.Drawing.Size(88, 48)
        pbCurrent.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        pbCurrent.TabIndex = 387
        pbCurrent.TabStop = False
        btnSetExtent.BackColor = System.Drawing.SystemColors.ControlLight
        btnSetExtent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnSetExtent.ForeColor = System.Drawing.SystemColors.ControlText
        btnSetExtent.Location = New System.Drawing.Point(8, 122)
        btnSetExtent.Name = "btnSetExtent"
        btnSetExtent.Size = New System.Drawing.Size(112, 22)
        btnSetExtent.TabIndex = 366
        btnSetExtent.Text = "Set As Full Extent"
        btnExtentClose.BackColor = System.Drawing.SystemColors.Control
        btnExtentClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnExtentClose.ForeColor = System.Drawing.SystemColors.ControlText

    End Sub

End Class
