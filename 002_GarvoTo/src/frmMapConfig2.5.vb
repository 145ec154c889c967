Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapConfig2))
        '
        'GroupBox21
        '
        Me.GroupBox21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox21.ForeColor = System.Drawing.Color.Black
        Me.GroupBox21.Location = New System.Drawing.Point(16, 112)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(384, 112)
        Me.GroupBox21.TabIndex = 409
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "CAMA Table:"
        '
        'cboTJF
        '
        Me.cboTJF.BackColor = System.Drawing.Color.White
        Me.cboTJF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTJF.ItemHeight = 13
        Me.cboTJF.Location = New System.Drawing.Point(16, 80)
        Me.cboTJF.Name = "cboTJF"
        Me.cboTJF.Size = New System.Drawing.Size(168, 21)
        Me.cboTJF.TabIndex = 404
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Black
        Me.Label70.Location = New System.Drawing.Point(16, 64)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(128, 14)
        Me.Label70.TabIndex = 405
        Me.Label70.Text = "Join Field:"
        '
        'txtJT
        '
        Me.txtJT.BackColor = System.Drawing.Color.White
        Me.txtJT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJT.Location = New System.Drawing.Point(16, 38)
        Me.txtJT.Name = "txtJT"
        Me.txtJT.ReadOnly = True
        Me.txtJT.Size = New System.Drawing.Size(296, 20)
        Me.txtJT.TabIndex = 403
        Me.txtJT.Text = ""
        '
        'btnOTB
        '
        Me.btnOTB.BackColor = System.Drawing.SystemColors.Control
        Me.btnOTB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOTB.ForeColor = System.Drawing.Color.Black
        Me.btnOTB.Location = New System.Drawing.Point(320, 38)
        Me.btnOTB.Name = "btnOTB"
        Me.btnOTB.Size = New System.Drawing.Size(52, 23)
        Me.btnOTB.TabIndex = 402
        Me.btnOTB.Text = "Open"
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Black
        Me.Label71.Location = New System.Drawing.Point(16, 22)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(200, 14)
        Me.Label71.TabIndex = 401
        Me.Label71.Text = "Table:"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.C_comboAZstreet)
        Me.GroupBox22.Controls.Add(Me.C_lbl_5)
        Me.GroupBox22.Controls.Add(Me.C_comboAddressField)
        Me.GroupBox22.Controls.Add(Me.C_lbl_2)
        Me.GroupBox22.Controls.Add(Me.C_comboRZfield)
        Me.GroupBox22.Controls.Add(Me.Label64)
        Me.GroupBox22.Controls.Add(Me.C_comboRZfield2)
        Me.GroupBox22.Controls.Add(Me.C_lbl_4)
        Me.GroupBox22.Controls.Add(Me.Label73)
        Me.GroupBox22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox22.ForeColor = System.Drawing.Color.Black
        Me.GroupBox22.Location = New System.Drawing.Point(16, 232)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(320, 112)
        Me.GroupBox22.TabIndex = 410
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Zoom Fields:"
        '
        'C_comboAZstreet
        '
        Me.C_comboAZstreet.BackColor = System.Drawing.SystemColors.Window
        Me.C_comboAZstreet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_comboAZstreet.ItemHeight = 13
        Me.C_comboAZstreet.Location = New System.Drawing.Point(16, 40)
        Me.C_comboAZstreet.Name = "C_comboAZstreet"
        Me.C_comboAZstreet.Size = New System.Drawing.Size(136, 21)
        Me.C_comboAZstreet.TabIndex = 166
        '
        'C_lbl_5
        '
        Me.C_lbl_5.BackColor = System.Drawing.Color.Transparent
        Me.C_lbl_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_lbl_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_lbl_5.Location = New System.Drawing.Point(16, 64)
        Me.C_lbl_5.Name = "C_lbl_5"
        Me.C_lbl_5.Size = New System.Drawing.Size(136, 13)
        Me.C_lbl_5.TabIndex = 179
        Me.C_lbl_5.Text = "Address Number Field:"
        '
        'C_comboAddressField
        '
        Me.C_comboAddressField.BackColor = System.Drawing.SystemColors.Window
        Me.C_comboAddressField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_comboAddressField.ItemHeight = 13
        Me.C_comboAddressField.Location = New System.Drawing.Point(16, 80)
        Me.C_comboAddressField.Name = "C_comboAddressField"
        Me.C_comboAddressField.Size = New System.Drawing.Size(136, 21)
        Me.C_comboAddressField.TabIndex = 167
        '
        'C_lbl_2
        '
        Me.C_lbl_2.BackColor = System.Drawing.Color.Transparent
        Me.C_lbl_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_lbl_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_lbl_2.Location = New System.Drawing.Point(168, 24)
        Me.C_lbl_2.Name = "C_lbl_2"
        Me.C_lbl_2.Size = New System.Drawing.Size(128, 13)
        Me.C_lbl_2.TabIndex = 176
        Me.C_lbl_2.Text = "Parcel ID Field:"
        '
        'C_comboRZfield
        '
        Me.C_comboRZfield.BackColor = System.Drawing.SystemColors.Window
        Me.C_comboRZfield.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_comboRZfield.ItemHeight = 13
        Me.C_comboRZfield.Location = New System.Drawing.Point(168, 40)
        Me.C_comboRZfield.Name = "C_comboRZfield"
        Me.C_comboRZfield.Size = New System.Drawing.Size(136, 21)
        Me.C_comboRZfield.TabIndex = 168
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.Location = New System.Drawing.Point(168, 64)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(120, 13)
        Me.Label64.TabIndex = 176
        Me.Label64.Text = "Owner Name Field:"
        '
        'C_comboRZfield2
        '
        Me.C_comboRZfield2.BackColor = System.Drawing.SystemColors.Window
        Me.C_comboRZfield2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_comboRZfield2.ItemHeight = 13
        Me.C_comboRZfield2.Location = New System.Drawing.Point(168, 80)
        Me.C_comboRZfield2.Name = "C_comboRZfield2"
        Me.C_comboRZfield2.Size = New System.Drawing.Size(136, 21)
        Me.C_comboRZfield2.TabIndex = 168
        '
        'C_lbl_4
        '
        Me.C_lbl_4.BackColor = System.Drawing.Color.Transparent
        Me.C_lbl_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_lbl_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_lbl_4.Location = New System.Drawing.Point(16, 24)
        Me.C_lbl_4.Name = "C_lbl_4"
        Me.C_lbl_4.Size = New System.Drawing.Size(128, 13)
        Me.C_lbl_4.TabIndex = 178
        Me.C_lbl_4.Text = "Street Field:"
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(24, 128)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(256, 13)
        Me.Label73.TabIndex = 407
        Me.Label73.Text = "* denotes joined field"
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Black
        Me.Label75.Location = New System.Drawing.Point(344, 248)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(136, 14)
        Me.Label75.TabIndex = 411
        Me.Label75.Text = "* denotes joined field"
        '
        'btnApplyZooms
        '
        Me.btnApplyZooms.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyZooms.BackColor = System.Drawing.SystemColors.Control
        Me.btnApplyZooms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyZooms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnApplyZooms.Location = New System.Drawing.Point(376, 320)
        Me.btnApplyZooms.Name = "btnApplyZooms"
        Me.btnApplyZooms.Size = New System.Drawing.Size(96, 24)
        Me.btnApplyZooms.TabIndex = 398
        Me.btnApplyZooms.Text = "Apply"
        '
        'NOTUSED_5
        '
        Me.NOTUSED_5.Controls.Add(Me.C_txtLZlabel)
        Me.NOTUSED_5.Controls.Add(Me.C_txtLZ)
        Me.NOTUSED_5.Controls.Add(Me.C_txtLZlabel2)
        Me.NOTUSED_5.Controls.Add(Me.C_txtLZ2)
        Me.NOTUSED_5.Controls.Add(Me.Button8)
        Me.NOTUSED_5.Controls.Add(Me.Button9)
        Me.NOTUSED_5.Controls.Add(Me.Button10)
        Me.NOTUSED_5.Controls.Add(Me.C_txtRZlabel)
        Me.NOTUSED_5.Controls.Add(Me.C_txtRZ)
        Me.NOTUSED_5.Controls.Add(Me.Label65)
        Me.NOTUSED_5.Controls.Add(Me.Button3)
        Me.NOTUSED_5.Controls.Add(Me.C_txtRZ2)
        Me.NOTUSED_5.Controls.Add(Me.Label57)
        Me.NOTUSED_5.Controls.Add(Me.radDouble)
        Me.NOTUSED_5.Controls.Add(Me.radSingle)
        Me.NOTUSED_5.Controls.Add(Me.C_lbl_1)
        Me.NOTUSED_5.Controls.Add(Me.C_comboRZlayer)
        Me.NOTUSED_5.Controls.Add(Me.Label63)
        Me.NOTUSED_5.Controls.Add(Me.C_comboRZlayer2)
        Me.NOTUSED_5.Enabled = False
        Me.NOTUSED_5.Location = New System.Drawing.Point(464, 112)
        Me.NOTUSED_5.Name = "NOTUSED_5"
        Me.NOTUSED_5.Size = New System.Drawing.Size(72, 40)
        Me.NOTUSED_5.TabIndex = 396
        Me.NOTUSED_5.TabStop = False
        Me.NOTUSED_5.Text = "GroupBox10"
        Me.NOTUSED_5.Visible = False
        '
        'C_txtLZlabel
        '
        Me.C_txtLZlabel.BackColor = System.Drawing.Color.Transparent
        Me.C_txtLZlabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_txtLZlabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_txtLZlabel.Location = New System.Drawing.Point(40, 16)
        Me.C_txtLZlabel.Name = "C_txtLZlabel"
        Me.C_txtLZlabel.Size = New System.Drawing.Size(96, 13)
        Me.C_txtLZlabel.TabIndex = 172
        Me.C_txtLZlabel.Text = "Text to display:"
        '
        'C_txtLZ
        '
        Me.C_txtLZ.BackColor = System.Drawing.SystemColors.ControlLight
        Me.C_txtLZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_txtLZ.Location = New System.Drawing.Point(48, 40)
        Me.C_txtLZ.Name = "C_txtLZ"
        Me.C_txtLZ.Size = New System.Drawing.Size(128, 20)
        Me.C_txtLZ.TabIndex = 171
        Me.C_txtLZ.Text = ""
        '
        'C_txtLZlabel2
        '
        Me.C_txtLZlabel2.BackColor = System.Drawing.Color.Transparent
        Me.C_txtLZlabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_txtLZlabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_txtLZlabel2.Location = New System.Drawing.Point(40, 64)
        Me.C_txtLZlabel2.Name = "C_txtLZlabel2"
        Me.C_txtLZlabel2.Size = New System.Drawing.Size(104, 13)
        Me.C_txtLZlabel2.TabIndex = 174
        Me.C_txtLZlabel2.Text = "Text to display:"
        '
        'C_txtLZ2
        '
        Me.C_txtLZ2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.C_txtLZ2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_txtLZ2.Location = New System.Drawing.Point(48, 88)
        Me.C_txtLZ2.Name = "C_txtLZ2"
        Me.C_txtLZ2.Size = New System.Drawing.Size(128, 20)
        Me.C_txtLZ2.TabIndex = 173
        Me.C_txtLZ2.Text = ""
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Button8.BackgroundImage = CType(resources.GetObject("Button8.BackgroundImage"), System.Drawing.Image)
        Me.Button8.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.Location = New System.Drawing.Point(176, 80)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(24, 23)
        Me.Button8.TabIndex = 372
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Button9.BackgroundImage = CType(resources.GetObject("Button9.BackgroundImage"), System.Drawing.Image)
        Me.Button9.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(176, 32)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(24, 24)
        Me.Button9.TabIndex = 371
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Button10.BackgroundImage = CType(resources.GetObject("Button10.BackgroundImage"), System.Drawing.Image)
        Me.Button10.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(184, 160)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(24, 23)
        Me.Button10.TabIndex = 373
        '
        'C_txtRZlabel
        '
        Me.C_txtRZlabel.BackColor = System.Drawing.Color.Transparent
        Me.C_txtRZlabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_txtRZlabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_txtRZlabel.Location = New System.Drawing.Point(40, 144)
        Me.C_txtRZlabel.Name = "C_txtRZlabel"
        Me.C_txtRZlabel.Size = New System.Drawing.Size(136, 13)
        Me.C_txtRZlabel.TabIndex = 170
        Me.C_txtRZlabel.Text = "Text to display:"
        '
        'C_txtRZ
        '
        Me.C_txtRZ.BackColor = System.Drawing.SystemColors.ControlLight
        Me.C_txtRZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_txtRZ.Location = New System.Drawing.Point(48, 160)
        Me.C_txtRZ.Name = "C_txtRZ"
        Me.C_txtRZ.Size = New System.Drawing.Size(128, 20)
        Me.C_txtRZ.TabIndex = 169
        Me.C_txtRZ.Text = ""
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(56, 216)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(136, 13)
        Me.Label65.TabIndex = 170
        Me.Label65.Text = "Text to display:"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(192, 232)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(24, 23)
        Me.Button3.TabIndex = 373
        '
        'C_txtRZ2
        '
        Me.C_txtRZ2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.C_txtRZ2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_txtRZ2.Location = New System.Drawing.Point(64, 240)
        Me.C_txtRZ2.Name = "C_txtRZ2"
        Me.C_txtRZ2.Size = New System.Drawing.Size(128, 20)
        Me.C_txtRZ2.TabIndex = 169
        Me.C_txtRZ2.Text = ""
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Enabled = False
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(-8, 48)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(72, 15)
        Me.Label57.TabIndex = 375
        Me.Label57.Text = "Query Type:"
        Me.Label57.Visible = False
        '
        'radDouble
        '
        Me.radDouble.Enabled = False
        Me.radDouble.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radDouble.Location = New System.Drawing.Point(8, 64)
        Me.radDouble.Name = "radDouble"
        Me.radDouble.Size = New System.Drawing.Size(88, 16)
        Me.radDouble.TabIndex = 374
        Me.radDouble.Text = "Double"
        Me.radDouble.Visible = False
        '
        'radSingle
        '
        Me.radSingle.Enabled = False
        Me.radSingle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radSingle.Location = New System.Drawing.Point(0, 64)
        Me.radSingle.Name = "radSingle"
        Me.radSingle.Size = New System.Drawing.Size(80, 16)
        Me.radSingle.TabIndex = 373
        Me.radSingle.Text = "Single"
        Me.radSingle.Visible = False
        '
        'C_lbl_1
        '
        Me.C_lbl_1.BackColor = System.Drawing.Color.Transparent
        Me.C_lbl_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_lbl_1.Location = New System.Drawing.Point(0, 208)
        Me.C_lbl_1.Name = "C_lbl_1"
        Me.C_lbl_1.Size = New System.Drawing.Size(72, 13)
        Me.C_lbl_1.TabIndex = 175
        Me.C_lbl_1.Text = "Layer:"
        '
        'C_comboRZlayer
        '
        Me.C_comboRZlayer.BackColor = System.Drawing.SystemColors.ControlLight
        Me.C_comboRZlayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_comboRZlayer.ItemHeight = 13
        Me.C_comboRZlayer.Location = New System.Drawing.Point(0, 224)
        Me.C_comboRZlayer.Name = "C_comboRZlayer"
        Me.C_comboRZlayer.Size = New System.Drawing.Size(104, 21)
        Me.C_comboRZlayer.TabIndex = 165
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label63.Location = New System.Drawing.Point(24, 264)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(72, 13)
        Me.Label63.TabIndex = 175
        Me.Label63.Text = "Layer:"
        '
        'C_comboRZlayer2
        '
        Me.C_comboRZlayer2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.C_comboRZlayer2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_comboRZlayer2.ItemHeight = 13
        Me.C_comboRZlayer2.Location = New System.Drawing.Point(24, 280)
        Me.C_comboRZlayer2.Name = "C_comboRZlayer2"
        Me.C_comboRZlayer2.Size = New System.Drawing.Size(104, 21)
        Me.C_comboRZlayer2.TabIndex = 165
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(512, 8)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(38, 52)
        Me.PictureBox3.TabIndex = 394
        Me.PictureBox3.TabStop = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(368, 16)
        Me.Label11.TabIndex = 365
        Me.Label11.Text = "Quick Zooms"
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Brown
        Me.Label45.Location = New System.Drawing.Point(72, 96)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(296, 24)
        Me.Label45.TabIndex = 376
        Me.Label45.Text = "current map name"
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(0, 96)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(72, 16)
        Me.Label46.TabIndex = 375
        Me.Label46.Text = "for map:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Brown
        Me.Label49.Location = New System.Drawing.Point(104, 16)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(304, 24)
        Me.Label49.TabIndex = 376
        Me.Label49.Text = "current map name"
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(32, 16)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(72, 16)
        Me.Label50.TabIndex = 375
        Me.Label50.Text = "for map:"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.GroupBox12)
        Me.TabPage5.Controls.Add(Me.NOTUSED_2)
        Me.TabPage5.Controls.Add(Me.PictureBox7)
        Me.TabPage5.Controls.Add(Me.Label36)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(560, 398)
        Me.TabPage5.TabIndex = 6
        Me.TabPage5.Text = "Browser"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.GroupBox23)
        Me.GroupBox12.Controls.Add(Me.C_txtBrowserTitle)
        Me.GroupBox12.Controls.Add(Me.C_txtTitle)
        Me.GroupBox12.Controls.Add(Me.Button4)
        Me.GroupBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox12.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox12.Location = New System.Drawing.Point(16, 32)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(472, 352)
        Me.GroupBox12.TabIndex = 399
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Browser settings:"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label85)
        Me.GroupBox23.Controls.Add(Me.hatchBF)
        Me.GroupBox23.Controls.Add(Me.Label84)
        Me.GroupBox23.Controls.Add(Me.hatchB)
        Me.GroupBox23.Controls.Add(Me.Label83)
        Me.GroupBox23.Controls.Add(Me.hatchSEL)
        Me.GroupBox23.Controls.Add(Me.Button18)
        Me.GroupBox23.Controls.Add(Me.Label80)
        Me.GroupBox23.Controls.Add(Me.cpanelBF)
        Me.GroupBox23.Controls.Add(Me.Button20)
        Me.GroupBox23.Controls.Add(Me.cpanelB)
        Me.GroupBox23.Controls.Add(Me.Button19)
        Me.GroupBox23.Controls.Add(Me.cpanelSEL)
        Me.GroupBox23.Controls.Add(Me.Label78)
        Me.GroupBox23.Controls.Add(Me.Label79)
        Me.GroupBox23.Controls.Add(Me.cpanelGI)
        Me.GroupBox23.Controls.Add(Me.Button17)
        Me.GroupBox23.Controls.Add(Me.Label77)
        Me.GroupBox23.Controls.Add(Me.Label82)
        Me.GroupBox23.Controls.Add(Me.hatchGI)
        Me.GroupBox23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox23.ForeColor = System.Drawing.Color.Black
        Me.GroupBox23.Location = New System.Drawing.Point(16, 96)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(384, 240)
        Me.GroupBox23.TabIndex = 405
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Colors"
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Black
        Me.Label85.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label85.Location = New System.Drawing.Point(224, 184)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(56, 16)
        Me.Label85.TabIndex = 412
        Me.Label85.Text = "Fill Style:"
        '
        'hatchBF
        '
        Me.hatchBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hatchBF.Location = New System.Drawing.Point(224, 200)
        Me.hatchBF.Name = "hatchBF"
        Me.hatchBF.Size = New System.Drawing.Size(144, 21)
        Me.hatchBF.TabIndex = 411
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Black
        Me.Label84.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label84.Location = New System.Drawing.Point(224, 80)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(56, 16)
        Me.Label84.TabIndex = 410
        Me.Label84.Text = "Fill Style:"
        '
        'hatchB
        '
        Me.hatchB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hatchB.Location = New System.Drawing.Point(224, 96)
        Me.hatchB.Name = "hatchB"
        Me.hatchB.Size = New System.Drawing.Size(144, 21)
        Me.hatchB.TabIndex = 409
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Black
        Me.Label83.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label83.Location = New System.Drawing.Point(32, 184)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(56, 16)
        Me.Label83.TabIndex = 408
        Me.Label83.Text = "Fill Style:"
        '
        'hatchSEL
        '
        Me.hatchSEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hatchSEL.Location = New System.Drawing.Point(32, 200)
        Me.hatchSEL.Name = "hatchSEL"
        Me.hatchSEL.Size = New System.Drawing.Size(144, 21)
        Me.hatchSEL.TabIndex = 407
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.SystemColors.Control
        Me.Button18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.ForeColor = System.Drawing.Color.Black
        Me.Button18.Location = New System.Drawing.Point(64, 152)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(64, 24)
        Me.Button18.TabIndex = 391
        Me.Button18.Text = "Select"
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Black
        Me.Label80.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label80.Location = New System.Drawing.Point(208, 128)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(144, 16)
        Me.Label80.TabIndex = 388
        Me.Label80.Text = "Buffered Feature Color:"
        '
        'cpanelBF
        '
        Me.cpanelBF.BackColor = System.Drawing.Color.Transparent
        Me.cpanelBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cpanelBF.Location = New System.Drawing.Point(224, 152)
        Me.cpanelBF.Name = "cpanelBF"
        Me.cpanelBF.Size = New System.Drawing.Size(24, 24)
        Me.cpanelBF.TabIndex = 396
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.SystemColors.Control
        Me.Button20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.ForeColor = System.Drawing.Color.Black
        Me.Button20.Location = New System.Drawing.Point(256, 152)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(64, 24)
        Me.Button20.TabIndex = 395
        Me.Button20.Text = "Select"
        '
        'cpanelB
        '
        Me.cpanelB.BackColor = System.Drawing.Color.Transparent
        Me.cpanelB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cpanelB.Location = New System.Drawing.Point(224, 48)
        Me.cpanelB.Name = "cpanelB"
        Me.cpanelB.Size = New System.Drawing.Size(24, 24)
        Me.cpanelB.TabIndex = 394
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.SystemColors.Control
        Me.Button19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.ForeColor = System.Drawing.Color.Black
        Me.Button19.Location = New System.Drawing.Point(256, 48)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(64, 24)
        Me.Button19.TabIndex = 393
        Me.Button19.Text = "Select"
        '
        'cpanelSEL
        '
        Me.cpanelSEL.BackColor = System.Drawing.Color.Transparent
        Me.cpanelSEL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cpanelSEL.Location = New System.Drawing.Point(32, 152)
        Me.cpanelSEL.Name = "cpanelSEL"
        Me.cpanelSEL.Size = New System.Drawing.Size(24, 24)
        Me.cpanelSEL.TabIndex = 392
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Black
        Me.Label78.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label78.Location = New System.Drawing.Point(8, 128)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(104, 16)
        Me.Label78.TabIndex = 386
        Me.Label78.Text = "Selection Color:"
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Black
        Me.Label79.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label79.Location = New System.Drawing.Point(208, 24)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(96, 16)
        Me.Label79.TabIndex = 387
        Me.Label79.Text = "Buffer Color:"
        '
        'cpanelGI
        '
        Me.cpanelGI.BackColor = System.Drawing.Color.Transparent
        Me.cpanelGI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cpanelGI.Location = New System.Drawing.Point(32, 48)
        Me.cpanelGI.Name = "cpanelGI"
        Me.cpanelGI.Size = New System.Drawing.Size(24, 24)
        Me.cpanelGI.TabIndex = 390
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.SystemColors.Control
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.ForeColor = System.Drawing.Color.Black
        Me.Button17.Location = New System.Drawing.Point(64, 48)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(64, 24)
        Me.Button17.TabIndex = 389
        Me.Button17.Text = "Select"
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Black
        Me.Label77.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label77.Location = New System.Drawing.Point(8, 24)
        Me.Label77.Name = "Label77"
    End Sub
#End Region
End Class
