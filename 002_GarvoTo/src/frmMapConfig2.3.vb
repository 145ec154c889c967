Option Strict Off
Option Explicit On

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapConfig2))
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.btnRenameLayer)
        Me.GroupBox16.Controls.Add(Me.btnUp)
        Me.GroupBox16.Controls.Add(Me.btnDown)
        Me.GroupBox16.Controls.Add(Me.Label2)
        Me.GroupBox16.Controls.Add(Me.btnRemoveLayer)
        Me.GroupBox16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox16.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox16.Location = New System.Drawing.Point(288, 48)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(208, 224)
        Me.GroupBox16.TabIndex = 395
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Layers in active map"
        '
        'lstLayerOrder
        '
        Me.lstLayerOrder.BackColor = System.Drawing.SystemColors.Window
        Me.lstLayerOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLayerOrder.ItemHeight = 15
        Me.lstLayerOrder.Location = New System.Drawing.Point(16, 24)
        Me.lstLayerOrder.Name = "lstLayerOrder"
        Me.lstLayerOrder.Size = New System.Drawing.Size(176, 139)
        Me.lstLayerOrder.TabIndex = 373
        Me.ToolTip1.SetToolTip(Me.lstLayerOrder, "This is a list of layers in the active map")
        '
        'btnRenameLayer
        '
        Me.btnRenameLayer.BackColor = System.Drawing.SystemColors.Control
        Me.btnRenameLayer.Enabled = False
        Me.btnRenameLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRenameLayer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRenameLayer.Location = New System.Drawing.Point(16, 168)
        Me.btnRenameLayer.Name = "btnRenameLayer"
        Me.btnRenameLayer.Size = New System.Drawing.Size(84, 20)
        Me.btnRenameLayer.TabIndex = 388
        Me.btnRenameLayer.Text = "Rename"
        Me.ToolTip1.SetToolTip(Me.btnRenameLayer, "Rename layer")
        Me.btnRenameLayer.Visible = False
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.SystemColors.Control
        Me.btnUp.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUp.Location = New System.Drawing.Point(108, 192)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(40, 20)
        Me.btnUp.TabIndex = 371
        Me.btnUp.Text = "5"
        Me.ToolTip1.SetToolTip(Me.btnUp, "Move layer up")
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.SystemColors.Control
        Me.btnDown.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDown.Location = New System.Drawing.Point(152, 192)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(40, 20)
        Me.btnDown.TabIndex = 374
        Me.btnDown.Text = "6"
        Me.ToolTip1.SetToolTip(Me.btnDown, "Move layer down")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(112, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 390
        Me.Label2.Text = "Layer order:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRemoveLayer
        '
        Me.btnRemoveLayer.BackColor = System.Drawing.SystemColors.Control
        Me.btnRemoveLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveLayer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRemoveLayer.Location = New System.Drawing.Point(16, 192)
        Me.btnRemoveLayer.Name = "btnRemoveLayer"
        Me.btnRemoveLayer.Size = New System.Drawing.Size(84, 20)
        Me.btnRemoveLayer.TabIndex = 397
        Me.btnRemoveLayer.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.btnRemoveLayer, "Remove layer from map")
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox9.Controls.Add(Me.lstShapefiles)
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox9.Location = New System.Drawing.Point(16, 48)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(208, 224)
        Me.GroupBox9.TabIndex = 388
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Available data files"
        '
        'lstShapefiles
        '
        Me.lstShapefiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstShapefiles.BackColor = System.Drawing.SystemColors.Window
        Me.lstShapefiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstShapefiles.HorizontalScrollbar = True
        Me.lstShapefiles.ItemHeight = 15
        Me.lstShapefiles.Location = New System.Drawing.Point(16, 24)
        Me.lstShapefiles.Name = "lstShapefiles"
        Me.lstShapefiles.Size = New System.Drawing.Size(176, 184)
        Me.lstShapefiles.TabIndex = 377
        Me.ToolTip1.SetToolTip(Me.lstShapefiles, "This is a list of data files that can be added to the map.  They are located in th" & _
                "e directory shown below.")
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(8, 8)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(200, 16)
        Me.Label33.TabIndex = 370
        Me.Label33.Text = "Add / Remove Data"
        '
        'btnChangeDir
        '
        Me.btnChangeDir.BackColor = System.Drawing.SystemColors.Control
        Me.btnChangeDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangeDir.Location = New System.Drawing.Point(440, 312)
        Me.btnChangeDir.Name = "btnChangeDir"
        Me.btnChangeDir.Size = New System.Drawing.Size(64, 20)
        Me.btnChangeDir.TabIndex = 387
        Me.btnChangeDir.Text = "Change"
        Me.btnChangeDir.Visible = False
        '
        'txtCurDataDir
        '
        Me.txtCurDataDir.BackColor = System.Drawing.SystemColors.Window
        Me.txtCurDataDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurDataDir.Location = New System.Drawing.Point(16, 312)
        Me.txtCurDataDir.Name = "txtCurDataDir"
        Me.txtCurDataDir.ReadOnly = True
        Me.txtCurDataDir.Size = New System.Drawing.Size(416, 21)
        Me.txtCurDataDir.TabIndex = 379
        Me.txtCurDataDir.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtCurDataDir, "This is your current data directory.  It can be local or on a network.")
        Me.txtCurDataDir.Visible = False
        '
        'btnLayersApply
        '
        Me.btnLayersApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLayersApply.BackColor = System.Drawing.SystemColors.Control
        Me.btnLayersApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLayersApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLayersApply.Location = New System.Drawing.Point(456, 368)
        Me.btnLayersApply.Name = "btnLayersApply"
        Me.btnLayersApply.Size = New System.Drawing.Size(96, 24)
        Me.btnLayersApply.TabIndex = 385
        Me.btnLayersApply.Text = "Apply"
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(16, 288)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(128, 21)
        Me.Label38.TabIndex = 381
        Me.Label38.Text = "Data directory:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label38.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(512, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(38, 52)
        Me.PictureBox1.TabIndex = 394
        Me.PictureBox1.TabStop = False
        '
        'btnAddLayerAdd
        '
        Me.btnAddLayerAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddLayerAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddLayerAdd.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnAddLayerAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddLayerAdd.Location = New System.Drawing.Point(232, 104)
        Me.btnAddLayerAdd.Name = "btnAddLayerAdd"
        Me.btnAddLayerAdd.Size = New System.Drawing.Size(48, 22)
        Me.btnAddLayerAdd.TabIndex = 380
        Me.btnAddLayerAdd.Text = "4"
        Me.ToolTip1.SetToolTip(Me.btnAddLayerAdd, "Add layer to map")
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Brown
        Me.Label41.Location = New System.Drawing.Point(32, 56)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(304, 24)
        Me.Label41.TabIndex = 385
        Me.Label41.Text = "current map name"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(-32, 56)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(72, 16)
        Me.Label42.TabIndex = 384
        Me.Label42.Text = "for map:"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.comboLayers)
        Me.TabPage2.Controls.Add(Me.btnLayerSave)
        Me.TabPage2.Controls.Add(Me.PictureBox2)
        Me.TabPage2.Controls.Add(Me.TabControl2)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.lblSelectLayer)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(560, 398)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Layer Properties"
        '
        'comboLayers
        '
        Me.comboLayers.BackColor = System.Drawing.Color.White
        Me.comboLayers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboLayers.ForeColor = System.Drawing.Color.Blue
        Me.comboLayers.ItemHeight = 13
        Me.comboLayers.Location = New System.Drawing.Point(88, 40)
        Me.comboLayers.MaxDropDownItems = 16
        Me.comboLayers.Name = "comboLayers"
        Me.comboLayers.Size = New System.Drawing.Size(160, 21)
        Me.comboLayers.TabIndex = 372
        '
        'btnLayerSave
        '
        Me.btnLayerSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnLayerSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLayerSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLayerSave.Location = New System.Drawing.Point(432, 368)
        Me.btnLayerSave.Name = "btnLayerSave"
        Me.btnLayerSave.Size = New System.Drawing.Size(112, 24)
        Me.btnLayerSave.TabIndex = 395
        Me.btnLayerSave.Text = "Apply"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(512, 8)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(38, 52)
        Me.PictureBox2.TabIndex = 394
        Me.PictureBox2.TabStop = False
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage9)
        Me.TabControl2.Controls.Add(Me.TabPage10)
        Me.TabControl2.Controls.Add(Me.TabPage11)
        Me.TabControl2.Controls.Add(Me.TabPage12)
        Me.TabControl2.Controls.Add(Me.TabPage13)
        Me.TabControl2.Enabled = False
        Me.TabControl2.ItemSize = New System.Drawing.Size(49, 18)
        Me.TabControl2.Location = New System.Drawing.Point(16, 72)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(528, 288)
        Me.TabControl2.TabIndex = 377
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage9.Controls.Add(Me.chkLaySelect)
        Me.TabPage9.Controls.Add(Me.btnLyrSetMinScale)
        Me.TabPage9.Controls.Add(Me.btnLyrSetMaxScale)
        Me.TabPage9.Controls.Add(Me.Label13)
        Me.TabPage9.Controls.Add(Me.Label14)
        Me.TabPage9.Controls.Add(Me.txtLyrMaxScale)
        Me.TabPage9.Controls.Add(Me.txtLyrMinScale)
        Me.TabPage9.Controls.Add(Me.lblTransparency)
        Me.TabPage9.Controls.Add(Me.comboLyrProjection)
        Me.TabPage9.Controls.Add(Me.Label12)
        Me.TabPage9.Controls.Add(Me.btnLyrSetTransparency)
        Me.TabPage9.Controls.Add(Me.Label6)
        Me.TabPage9.Controls.Add(Me.txtLyrTransparency)
        Me.TabPage9.Controls.Add(Me.chkLayerOn)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(520, 262)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "General"
        '
        'chkLaySelect
        '
        Me.chkLaySelect.BackColor = System.Drawing.Color.Transparent
        Me.chkLaySelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLaySelect.Location = New System.Drawing.Point(16, 40)
        Me.chkLaySelect.Name = "chkLaySelect"
        Me.chkLaySelect.Size = New System.Drawing.Size(296, 24)
        Me.chkLaySelect.TabIndex = 371
        Me.chkLaySelect.Text = "Layer is selectable"
        '
        'btnLyrSetMinScale
        '
        Me.btnLyrSetMinScale.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnLyrSetMinScale.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnLyrSetMinScale.Image = CType(resources.GetObject("btnLyrSetMinScale.Image"), System.Drawing.Image)
        Me.btnLyrSetMinScale.Location = New System.Drawing.Point(184, 160)
        Me.btnLyrSetMinScale.Name = "btnLyrSetMinScale"
        Me.btnLyrSetMinScale.Size = New System.Drawing.Size(24, 23)
        Me.btnLyrSetMinScale.TabIndex = 370
        '
        'btnLyrSetMaxScale
        '
        Me.btnLyrSetMaxScale.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnLyrSetMaxScale.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnLyrSetMaxScale.Image = CType(resources.GetObject("btnLyrSetMaxScale.Image"), System.Drawing.Image)
        Me.btnLyrSetMaxScale.Location = New System.Drawing.Point(184, 120)
        Me.btnLyrSetMaxScale.Name = "btnLyrSetMaxScale"
        Me.btnLyrSetMaxScale.Size = New System.Drawing.Size(24, 23)
        Me.btnLyrSetMaxScale.TabIndex = 369
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label13.Location = New System.Drawing.Point(16, 160)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 368
        Me.Label13.Text = "Min Scale:"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label14.Location = New System.Drawing.Point(16, 120)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 13)
        Me.Label14.TabIndex = 367
        Me.Label14.Text = "Max Scale:"
        '
        'txtLyrMaxScale
        '
        Me.txtLyrMaxScale.BackColor = System.Drawing.Color.White
        Me.txtLyrMaxScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLyrMaxScale.Location = New System.Drawing.Point(88, 120)
        Me.txtLyrMaxScale.Name = "txtLyrMaxScale"
        Me.txtLyrMaxScale.Size = New System.Drawing.Size(88, 20)
        Me.txtLyrMaxScale.TabIndex = 366
        Me.txtLyrMaxScale.Text = ""
        '
        'txtLyrMinScale
        '
        Me.txtLyrMinScale.BackColor = System.Drawing.Color.White
        Me.txtLyrMinScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLyrMinScale.Location = New System.Drawing.Point(88, 160)
        Me.txtLyrMinScale.Name = "txtLyrMinScale"
        Me.txtLyrMinScale.Size = New System.Drawing.Size(88, 20)
        Me.txtLyrMinScale.TabIndex = 365
        Me.txtLyrMinScale.Text = ""
        '
        'lblTransparency
        '
        Me.lblTransparency.BackColor = System.Drawing.Color.Transparent
        Me.lblTransparency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransparency.Location = New System.Drawing.Point(248, 120)
        Me.lblTransparency.Name = "lblTransparency"
        Me.lblTransparency.Size = New System.Drawing.Size(88, 16)
        Me.lblTransparency.TabIndex = 259
        Me.lblTransparency.Text = "Transparency:"
        '
        'comboLyrProjection
        '
        Me.comboLyrProjection.BackColor = System.Drawing.Color.White
        Me.comboLyrProjection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboLyrProjection.ItemHeight = 13
        Me.comboLyrProjection.Location = New System.Drawing.Point(200, 224)
        Me.comboLyrProjection.MaxDropDownItems = 16
        Me.comboLyrProjection.Name = "comboLyrProjection"
        Me.comboLyrProjection.Size = New System.Drawing.Size(312, 21)
        Me.comboLyrProjection.TabIndex = 363
        Me.comboLyrProjection.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(128, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 364
        Me.Label12.Text = "Projection:"
        Me.Label12.Visible = False
        '
        'btnLyrSetTransparency
        '
        Me.btnLyrSetTransparency.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnLyrSetTransparency.Font = New System.Drawing.Font("Wingdings 2", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnLyrSetTransparency.Image = CType(resources.GetObject("btnLyrSetTransparency.Image"), System.Drawing.Image)
        Me.btnLyrSetTransparency.Location = New System.Drawing.Point(432, 120)
        Me.btnLyrSetTransparency.Name = "btnLyrSetTransparency"
        Me.btnLyrSetTransparency.Size = New System.Drawing.Size(24, 23)
        Me.btnLyrSetTransparency.TabIndex = 280
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label6.Location = New System.Drawing.Point(408, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 16)
        Me.Label6.TabIndex = 276
        Me.Label6.Text = "%"
        '
        'txtLyrTransparency
        '
        Me.txtLyrTransparency.BackColor = System.Drawing.Color.White
        Me.txtLyrTransparency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLyrTransparency.Location = New System.Drawing.Point(336, 120)
        Me.txtLyrTransparency.Name = "txtLyrTransparency"
        Me.txtLyrTransparency.Size = New System.Drawing.Size(72, 20)
        Me.txtLyrTransparency.TabIndex = 275
        Me.txtLyrTransparency.Text = ""
        '
        'chkLayerOn
        '
        Me.chkLayerOn.BackColor = System.Drawing.Color.Transparent
        Me.chkLayerOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLayerOn.Location = New System.Drawing.Point(16, 16)
        Me.chkLayerOn.Name = "chkLayerOn"
        Me.chkLayerOn.Size = New System.Drawing.Size(296, 24)
        Me.chkLayerOn.TabIndex = 268
        Me.chkLayerOn.Text = "Layer is visible when map loads"
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage10.Controls.Add(Me.lblFilter2)
        Me.TabPage10.Controls.Add(Me.comboMultiSymbols)
        Me.TabPage10.Controls.Add(Me.btnDeleteSymbol)
        Me.TabPage10.Controls.Add(Me.btnAddSymbol)
        Me.TabPage10.Controls.Add(Me.chkAnnotation)
        Me.TabPage10.Controls.Add(Me.panelOverlayColor)
        Me.TabPage10.Controls.Add(Me.Label18)
        Me.TabPage10.Controls.Add(Me.Label20)
        Me.TabPage10.Controls.Add(Me.panelLyrSymbolOutlineColor)
        Me.TabPage10.Controls.Add(Me.btnChooseOutlineColor)
        Me.TabPage10.Controls.Add(Me.lblOutlineColor)
        Me.TabPage10.Controls.Add(Me.comboLyrOverlaySize)
        Me.TabPage10.Controls.Add(Me.comboOverlaySymbol)
        Me.TabPage10.Controls.Add(Me.panelLyrColor)
        Me.TabPage10.Controls.Add(Me.btnLyrColor)
        Me.TabPage10.Controls.Add(Me.lblColor)
        Me.TabPage10.Controls.Add(Me.Label19)
        Me.TabPage10.Controls.Add(Me.Label17)
        Me.TabPage10.Controls.Add(Me.comboSymbolSize)
        Me.TabPage10.Controls.Add(Me.comboLyrSymbol)
        Me.TabPage10.Controls.Add(Me.Label5)
        Me.TabPage10.Controls.Add(Me.btnLyrOverlayColor)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(520, 262)
        Me.TabPage10.TabIndex = 1
        Me.TabPage10.Text = "Symbol"
        Me.TabPage10.Visible = False
        '
        'lblFilter2
        '
        Me.lblFilter2.BackColor = System.Drawing.Color.Transparent
        Me.lblFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilter2.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblFilter2.Location = New System.Drawing.Point(24, 56)
        Me.lblFilter2.Name = "lblFilter2"
        Me.lblFilter2.Size = New System.Drawing.Size(80, 13)
        Me.lblFilter2.TabIndex = 306
        Me.lblFilter2.Text = "Filter:"
        '
        'comboMultiSymbols
        '
        Me.comboMultiSymbols.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboMultiSymbols.Location = New System.Drawing.Point(112, 56)
        Me.comboMultiSymbols.Name = "comboMultiSymbols"
        Me.comboMultiSymbols.Size = New System.Drawing.Size(184, 21)
        Me.comboMultiSymbols.TabIndex = 305
        '
        'btnDeleteSymbol
        '
        Me.btnDeleteSymbol.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteSymbol.Location = New System.Drawing.Point(360, 56)
        Me.btnDeleteSymbol.Name = "btnDeleteSymbol"
        Me.btnDeleteSymbol.Size = New System.Drawing.Size(56, 23)
        Me.btnDeleteSymbol.TabIndex = 299
        Me.btnDeleteSymbol.Text = "Remove"
        '
        'btnAddSymbol
        '
        Me.btnAddSymbol.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSymbol.Location = New System.Drawing.Point(304, 56)
        Me.btnAddSymbol.Name = "btnAddSymbol"
        Me.btnAddSymbol.Size = New System.Drawing.Size(48, 23)
        Me.btnAddSymbol.TabIndex = 298
        Me.btnAddSymbol.Text = "Add"
        '
        'chkAnnotation
        '
        Me.chkAnnotation.BackColor = System.Drawing.Color.Transparent
        Me.chkAnnotation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnnotation.Location = New System.Drawing.Point(16, 16)
        Me.chkAnnotation.Name = "chkAnnotation"
        Me.chkAnnotation.Size = New System.Drawing.Size(256, 16)
        Me.chkAnnotation.TabIndex = 290
        Me.chkAnnotation.Text = "Annotation Only"
        '
        'panelOverlayColor
        '
        Me.panelOverlayColor.BackColor = System.Drawing.Color.Transparent
        Me.panelOverlayColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelOverlayColor.Enabled = False
        Me.panelOverlayColor.Location = New System.Drawing.Point(368, 208)
        Me.panelOverlayColor.Name = "panelOverlayColor"
        Me.panelOverlayColor.Size = New System.Drawing.Size(24, 24)
        Me.panelOverlayColor.TabIndex = 285
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(272, 208)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 16)
        Me.Label18.TabIndex = 283
        Me.Label18.Text = "Overlay Color:"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(272, 176)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 14)
        Me.Label20.TabIndex = 289
        Me.Label20.Text = "Overlay Size:"
        '
        'panelLyrSymbolOutlineColor
        '
        Me.panelLyrSymbolOutlineColor.BackColor = System.Drawing.Color.Transparent
        Me.panelLyrSymbolOutlineColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelLyrSymbolOutlineColor.Enabled = False
        Me.panelLyrSymbolOutlineColor.Location = New System.Drawing.Point(112, 208)
        Me.panelLyrSymbolOutlineColor.Name = "panelLyrSymbolOutlineColor"
        Me.panelLyrSymbolOutlineColor.Size = New System.Drawing.Size(24, 24)
        Me.panelLyrSymbolOutlineColor.TabIndex = 267
        '
        'btnChooseOutlineColor
        '
        Me.btnChooseOutlineColor.BackColor = System.Drawing.SystemColors.Control
        Me.btnChooseOutlineColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChooseOutlineColor.Location = New System.Drawing.Point(152, 208)
        Me.btnChooseOutlineColor.Name = "btnChooseOutlineColor"
        Me.btnChooseOutlineColor.Size = New System.Drawing.Size(64, 23)
        Me.btnChooseOutlineColor.TabIndex = 266
        Me.btnChooseOutlineColor.Text = "Select"
        '
        'lblOutlineColor
        '
        Me.lblOutlineColor.BackColor = System.Drawing.Color.Transparent
        Me.lblOutlineColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutlineColor.ForeColor = System.Drawing.Color.Black
        Me.lblOutlineColor.Location = New System.Drawing.Point(24, 208)
        Me.lblOutlineColor.Name = "lblOutlineColor"
        Me.lblOutlineColor.Size = New System.Drawing.Size(80, 15)
        Me.lblOutlineColor.TabIndex = 265
        Me.lblOutlineColor.Text = "Outline Color:"
        '
        'comboLyrOverlaySize
        '
        Me.comboLyrOverlaySize.BackColor = System.Drawing.Color.White
        Me.comboLyrOverlaySize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboLyrOverlaySize.ItemHeight = 13
        Me.comboLyrOverlaySize.Location = New System.Drawing.Point(368, 176)
        Me.comboLyrOverlaySize.Name = "comboLyrOverlaySize"
        Me.comboLyrOverlaySize.Size = New System.Drawing.Size(72, 21)
        Me.comboLyrOverlaySize.TabIndex = 288
        '
        'comboOverlaySymbol
        '
        Me.comboOverlaySymbol.BackColor = System.Drawing.Color.White
        Me.comboOverlaySymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboOverlaySymbol.ItemHeight = 13
        Me.comboOverlaySymbol.Location = New System.Drawing.Point(368, 144)
        Me.comboOverlaySymbol.Name = "comboOverlaySymbol"
        Me.comboOverlaySymbol.Size = New System.Drawing.Size(112, 21)
        Me.comboOverlaySymbol.TabIndex = 286
        '
        'panelLyrColor
        '
        Me.panelLyrColor.BackColor = System.Drawing.Color.Transparent
        Me.panelLyrColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelLyrColor.Enabled = False
        Me.panelLyrColor.Location = New System.Drawing.Point(112, 176)
        Me.panelLyrColor.Name = "panelLyrColor"
        Me.panelLyrColor.Size = New System.Drawing.Size(24, 24)
        Me.panelLyrColor.TabIndex = 238
        '
        'btnLyrColor
        '
        Me.btnLyrColor.BackColor = System.Drawing.SystemColors.Control
        Me.btnLyrColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLyrColor.Location = New System.Drawing.Point(152, 176)
        Me.btnLyrColor.Name = "btnLyrColor"
        Me.btnLyrColor.Size = New System.Drawing.Size(64, 23)
        Me.btnLyrColor.TabIndex = 236
        Me.btnLyrColor.Text = "Select"
        '
        'lblColor
        '
        Me.lblColor.BackColor = System.Drawing.Color.Transparent
        Me.lblColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColor.ForeColor = System.Drawing.Color.Black
        Me.lblColor.Location = New System.Drawing.Point(24, 176)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(80, 15)
        Me.lblColor.TabIndex = 234
        Me.lblColor.Text = "Fill Color:"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label19.Location = New System.Drawing.Point(272, 144)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 16)
        Me.Label19.TabIndex = 287
        Me.Label19.Text = "Overlay Symbol:"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(24, 144)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 14)
        Me.Label17.TabIndex = 282
        Me.Label17.Text = "Symbol Size:"
        '
        'comboSymbolSize
        '
        Me.comboSymbolSize.BackColor = System.Drawing.Color.White
        Me.comboSymbolSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboSymbolSize.ItemHeight = 13
        Me.comboSymbolSize.Location = New System.Drawing.Point(112, 144)
        Me.comboSymbolSize.Name = "comboSymbolSize"
        Me.comboSymbolSize.Size = New System.Drawing.Size(64, 21)
        Me.comboSymbolSize.TabIndex = 281
        '
        'comboLyrSymbol
        '
        Me.comboLyrSymbol.BackColor = System.Drawing.Color.White
        Me.comboLyrSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboLyrSymbol.ItemHeight = 13
        Me.comboLyrSymbol.Location = New System.Drawing.Point(112, 112)
        Me.comboLyrSymbol.Name = "comboLyrSymbol"
        Me.comboLyrSymbol.Size = New System.Drawing.Size(136, 21)
        Me.comboLyrSymbol.TabIndex = 273
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label5.Location = New System.Drawing.Point(24, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 274
        Me.Label5.Text = "Symbol:"
        '
        'btnLyrOverlayColor
        '
        Me.btnLyrOverlayColor.BackColor = System.Drawing.SystemColors.Control
        Me.btnLyrOverlayColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLyrOverlayColor.Location = New System.Drawing.Point(400, 208)
        Me.btnLyrOverlayColor.Name = "btnLyrOverlayColor"
        Me.btnLyrOverlayColor.Size = New System.Drawing.Size(64, 24)
        Me.btnLyrOverlayColor.TabIndex = 284
        Me.btnLyrOverlayColor.Text = "Select"
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage11.Controls.Add(Me.chkForceLabels)
        Me.TabPage11.Controls.Add(Me.Button11)
        Me.TabPage11.Controls.Add(Me.Button1)
        Me.TabPage11.Controls.Add(Me.Label26)
        Me.TabPage11.Controls.Add(Me.txtBufferAll)
        Me.TabPage11.Controls.Add(Me.lblFont)
        Me.TabPage11.Controls.Add(Me.Label28)
        Me.TabPage11.Controls.Add(Me.comboShadowSize)
        Me.TabPage11.Controls.Add(Me.Button12)
        Me.TabPage11.Controls.Add(Me.btnLyrLabelSetMaxScale)
        Me.TabPage11.Controls.Add(Me.Label27)
        Me.TabPage11.Controls.Add(Me.C_txtListBoxes)
        Me.TabPage11.Controls.Add(Me.txtBufferSame)
        Me.TabPage11.Controls.Add(Me.txtLyrLabelMaxScale)
    End Sub

End Class
