Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        '
        'Panel1
        '
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(29, 29)
        Me.Panel1.TabIndex = 122
        Me.Panel1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Aqua
        Me.Panel2.Location = New System.Drawing.Point(622, 32)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(29, 29)
        Me.Panel2.TabIndex = 123
        Me.Panel2.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Aqua
        Me.Panel3.Location = New System.Drawing.Point(712, 32)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(29, 29)
        Me.Panel3.TabIndex = 123
        Me.Panel3.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Aqua
        Me.Panel4.Location = New System.Drawing.Point(652, 32)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(29, 29)
        Me.Panel4.TabIndex = 123
        Me.Panel4.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.Aqua
        Me.Panel5.Location = New System.Drawing.Point(682, 32)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(29, 29)
        Me.Panel5.TabIndex = 124
        Me.Panel5.Visible = False
        '
        'pbLegend
        '
        Me.pbLegend.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pbLegend.BackColor = System.Drawing.SystemColors.Window
        Me.pbLegend.Location = New System.Drawing.Point(0, -3)
        Me.pbLegend.Name = "pbLegend"
        Me.pbLegend.Size = New System.Drawing.Size(65, 750)
        Me.pbLegend.TabIndex = 125
        Me.pbLegend.TabStop = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Silver
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(239, 218)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(28, 25)
        Me.Button1.TabIndex = 126
        Me.Button1.Text = "?"
        Me.Button1.Visible = False
        '
        'panelPB1
        '
        Me.panelPB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelPB1.BackColor = System.Drawing.Color.White
        Me.panelPB1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelPB1.Controls.Add(Me.btnClearSelection)
        Me.panelPB1.Controls.Add(Me.btnRemoveFromSelection)
        Me.panelPB1.Controls.Add(Me.btnAddToSelection)
        Me.panelPB1.Controls.Add(Me.txtNotice)
        Me.panelPB1.Controls.Add(Me.txtMeasure)
        Me.panelPB1.Controls.Add(Me.ProgressBar1)
        Me.panelPB1.Controls.Add(Me.txtDrawingText)
        Me.panelPB1.Controls.Add(Me.PB1)
        Me.panelPB1.Controls.Add(Me.pbCover)
        Me.panelPB1.Location = New System.Drawing.Point(0, 0)
        Me.panelPB1.Name = "panelPB1"
        Me.panelPB1.Size = New System.Drawing.Size(670, 496)
        Me.panelPB1.TabIndex = 128
        '
        'btnClearSelection
        '
        Me.btnClearSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSelection.BackColor = System.Drawing.Color.Navy
        Me.btnClearSelection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearSelection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.btnClearSelection.Location = New System.Drawing.Point(589, 8)
        Me.btnClearSelection.Name = "btnClearSelection"
        Me.btnClearSelection.Size = New System.Drawing.Size(73, 20)
        Me.btnClearSelection.TabIndex = 401
        Me.btnClearSelection.Text = "Clear All"
        Me.ToolTip1.SetToolTip(Me.btnClearSelection, "Clear current selection list")
        Me.btnClearSelection.Visible = False
        '
        'btnRemoveFromSelection
        '
        Me.btnRemoveFromSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveFromSelection.BackColor = System.Drawing.Color.Navy
        Me.btnRemoveFromSelection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemoveFromSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveFromSelection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.btnRemoveFromSelection.Location = New System.Drawing.Point(511, 8)
        Me.btnRemoveFromSelection.Name = "btnRemoveFromSelection"
        Me.btnRemoveFromSelection.Size = New System.Drawing.Size(74, 20)
        Me.btnRemoveFromSelection.TabIndex = 400
        Me.btnRemoveFromSelection.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.btnRemoveFromSelection, "Remove highlighted parcels from selection list")
        Me.btnRemoveFromSelection.Visible = False
        '
        'btnAddToSelection
        '
        Me.btnAddToSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddToSelection.BackColor = System.Drawing.Color.Navy
        Me.btnAddToSelection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddToSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddToSelection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.btnAddToSelection.Location = New System.Drawing.Point(511, 32)
        Me.btnAddToSelection.Name = "btnAddToSelection"
        Me.btnAddToSelection.Size = New System.Drawing.Size(152, 20)
        Me.btnAddToSelection.TabIndex = 399
        Me.btnAddToSelection.Text = "Add To Parcel Selection"
        Me.ToolTip1.SetToolTip(Me.btnAddToSelection, "Add highlighted parcels to selection list")
        Me.btnAddToSelection.Visible = False
        '
        'txtNotice
        '
        Me.txtNotice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNotice.AutoSize = True
        Me.txtNotice.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNotice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotice.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtNotice.Location = New System.Drawing.Point(14, 439)
        Me.txtNotice.Name = "txtNotice"
        Me.txtNotice.Size = New System.Drawing.Size(0, 18)
        Me.txtNotice.TabIndex = 155
        Me.txtNotice.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 480)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(668, 14)
        Me.ProgressBar1.TabIndex = 154
        Me.ProgressBar1.Visible = False
        '
        'txtDrawingText
        '
        Me.txtDrawingText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrawingText.Location = New System.Drawing.Point(25, 27)
        Me.txtDrawingText.Name = "txtDrawingText"
        Me.txtDrawingText.Size = New System.Drawing.Size(231, 20)
        Me.txtDrawingText.TabIndex = 68
        Me.txtDrawingText.Text = ""
        Me.txtDrawingText.Visible = False
        '
        'pbCover
        '
        Me.pbCover.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbCover.BackColor = System.Drawing.Color.LightSlateGray
        Me.pbCover.Cursor = System.Windows.Forms.Cursors.No
        Me.pbCover.Location = New System.Drawing.Point(0, 0)
        Me.pbCover.Name = "pbCover"
        Me.pbCover.Size = New System.Drawing.Size(668, 494)
        Me.pbCover.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCover.TabIndex = 402
        Me.pbCover.TabStop = False
        Me.pbCover.Visible = False
        '
        'lblXY
        '
        Me.lblXY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblXY.BackColor = System.Drawing.Color.Transparent
        Me.lblXY.Cursor = System.Windows.Forms.Cursors.No
        Me.lblXY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.lblXY.Location = New System.Drawing.Point(365, 10)
        Me.lblXY.Name = "lblXY"
        Me.lblXY.Size = New System.Drawing.Size(72, 14)
        Me.lblXY.TabIndex = 154
        Me.lblXY.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblXY.Visible = False
        '
        'lblXYY
        '
        Me.lblXYY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblXYY.BackColor = System.Drawing.Color.Transparent
        Me.lblXYY.Cursor = System.Windows.Forms.Cursors.No
        Me.lblXYY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.lblXYY.Location = New System.Drawing.Point(457, 10)
        Me.lblXYY.Name = "lblXYY"
        Me.lblXYY.Size = New System.Drawing.Size(74, 14)
        Me.lblXYY.TabIndex = 382
        Me.lblXYY.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblXYY.Visible = False
        '
        'lblY1
        '
        Me.lblY1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblY1.BackColor = System.Drawing.Color.Transparent
        Me.lblY1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblY1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.lblY1.Location = New System.Drawing.Point(437, 10)
        Me.lblY1.Name = "lblY1"
        Me.lblY1.Size = New System.Drawing.Size(20, 14)
        Me.lblY1.TabIndex = 381
        Me.lblY1.Text = "Y :"
        Me.lblY1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblY1.Visible = False
        '
        'lblX1
        '
        Me.lblX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblX1.BackColor = System.Drawing.Color.Transparent
        Me.lblX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.lblX1.Location = New System.Drawing.Point(345, 10)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(20, 14)
        Me.lblX1.TabIndex = 380
        Me.lblX1.Text = "X :"
        Me.lblX1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblX1.Visible = False
        '
        'btnHandPan
        '
        Me.btnHandPan.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHandPan.BackColor = System.Drawing.Color.Silver
        Me.btnHandPan.BackgroundImage = CType(resources.GetObject("btnHandPan.BackgroundImage"), System.Drawing.Image)
        Me.btnHandPan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHandPan.Enabled = False
        Me.btnHandPan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHandPan.Location = New System.Drawing.Point(654, 34)
        Me.btnHandPan.Name = "btnHandPan"
        Me.btnHandPan.Size = New System.Drawing.Size(25, 25)
        Me.btnHandPan.TabIndex = 129
        Me.ToolTip1.SetToolTip(Me.btnHandPan, "Pan Tool (Click and drag map)")
        '
        'btnPREV
        '
        Me.btnPREV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPREV.BackColor = System.Drawing.Color.White
        Me.btnPREV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPREV.Enabled = False
        Me.btnPREV.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPREV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPREV.Location = New System.Drawing.Point(740, 594)
        Me.btnPREV.Name = "btnPREV"
        Me.btnPREV.Size = New System.Drawing.Size(20, 20)
        Me.btnPREV.TabIndex = 131
        Me.btnPREV.Text = "<"
        Me.ToolTip1.SetToolTip(Me.btnPREV, "Go to previous map location")
        '
        'btnNEXT
        '
        Me.btnNEXT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNEXT.BackColor = System.Drawing.Color.White
        Me.btnNEXT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNEXT.Enabled = False
        Me.btnNEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNEXT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnNEXT.Location = New System.Drawing.Point(762, 594)
        Me.btnNEXT.Name = "btnNEXT"
        Me.btnNEXT.Size = New System.Drawing.Size(20, 20)
        Me.btnNEXT.TabIndex = 130
        Me.btnNEXT.Text = ">"
        Me.ToolTip1.SetToolTip(Me.btnNEXT, "Go to next map location")
        '
        'lstboxAllExtents
        '
        Me.lstboxAllExtents.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstboxAllExtents.ItemHeight = 14
        Me.lstboxAllExtents.Location = New System.Drawing.Point(32, 28)
        Me.lstboxAllExtents.Name = "lstboxAllExtents"
        Me.lstboxAllExtents.Size = New System.Drawing.Size(120, 18)
        Me.lstboxAllExtents.TabIndex = 132
        Me.lstboxAllExtents.Visible = False
        '
        'btnToolHyper
        '
        Me.btnToolHyper.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToolHyper.BackColor = System.Drawing.Color.Silver
        Me.btnToolHyper.BackgroundImage = CType(resources.GetObject("btnToolHyper.BackgroundImage"), System.Drawing.Image)
        Me.btnToolHyper.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnToolHyper.Enabled = False
        Me.btnToolHyper.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToolHyper.Location = New System.Drawing.Point(743, 34)
        Me.btnToolHyper.Name = "btnToolHyper"
        Me.btnToolHyper.Size = New System.Drawing.Size(25, 25)
        Me.btnToolHyper.TabIndex = 135
        Me.ToolTip1.SetToolTip(Me.btnToolHyper, "Hyperlink Tool (Click on a feature to launch hyperlink)")
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BackColor = System.Drawing.Color.Aqua
        Me.Panel6.Location = New System.Drawing.Point(741, 32)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(29, 29)
        Me.Panel6.TabIndex = 136
        Me.Panel6.Visible = False
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel7.Controls.Add(Me.VScrollBar1)
        Me.Panel7.Controls.Add(Me.lstLayers)
        Me.Panel7.Controls.Add(Me.pbLegend)
        Me.Panel7.Location = New System.Drawing.Point(8, 127)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(141, 166)
        Me.Panel7.TabIndex = 137
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VScrollBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.VScrollBar1.Location = New System.Drawing.Point(123, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(14, 162)
        Me.VScrollBar1.TabIndex = 126
        '
        'printfont1
        '
        Me.printfont1.AutoSize = True
        Me.printfont1.BackColor = System.Drawing.Color.Transparent
        Me.printfont1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.printfont1.ForeColor = System.Drawing.Color.White
        Me.printfont1.Location = New System.Drawing.Point(19, 76)
        Me.printfont1.Name = "printfont1"
        Me.printfont1.Size = New System.Drawing.Size(55, 25)
        Me.printfont1.TabIndex = 138
        Me.printfont1.Text = "font1"
        Me.printfont1.Visible = False
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.BackColor = System.Drawing.Color.White
        Me.btnSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSettings.Location = New System.Drawing.Point(847, 677)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(134, 24)
        Me.btnSettings.TabIndex = 139
        Me.btnSettings.Text = "Settings"
        Me.ToolTip1.SetToolTip(Me.btnSettings, "Map and browser settings")
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(105, 334)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(106, 62)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 140
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'DG_ZOOM_R
        '
        Me.DG_ZOOM_R.DataMember = ""
        Me.DG_ZOOM_R.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DG_ZOOM_R.Location = New System.Drawing.Point(217, 280)
        Me.DG_ZOOM_R.Name = "DG_ZOOM_R"
        Me.DG_ZOOM_R.Size = New System.Drawing.Size(48, 14)
        Me.DG_ZOOM_R.TabIndex = 141
        Me.DG_ZOOM_R.Visible = False
        '
        'DG_ZOOM_L
        '
        Me.DG_ZOOM_L.DataMember = ""
        Me.DG_ZOOM_L.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DG_ZOOM_L.Location = New System.Drawing.Point(79, 200)
        Me.DG_ZOOM_L.Name = "DG_ZOOM_L"
        Me.DG_ZOOM_L.Size = New System.Drawing.Size(57, 37)
        Me.DG_ZOOM_L.TabIndex = 143
        Me.DG_ZOOM_L.Visible = False
        '
        'Timer3
        '
        Me.Timer3.Interval = 400
        '
        'panelArea
        '
        Me.panelArea.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panelArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panelArea.Location = New System.Drawing.Point(13, 3)
        Me.panelArea.Name = "panelArea"
        Me.panelArea.Size = New System.Drawing.Size(14, 12)
        Me.panelArea.TabIndex = 144
        Me.panelArea.Visible = False
        '
        'TrackBar1
        '
        Me.TrackBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar1.AutoSize = False
        Me.TrackBar1.BackColor = System.Drawing.Color.Gray
        Me.TrackBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBar1.Enabled = False
        Me.TrackBar1.Location = New System.Drawing.Point(-11, 7)
        Me.TrackBar1.Maximum = 9
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(78, 14)
        Me.TrackBar1.TabIndex = 151
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTip1.SetToolTip(Me.TrackBar1, "ZoomFactor: Move slider to the right to increase Zoom and Pan amount")
        Me.TrackBar1.Value = 1
        Me.TrackBar1.Visible = False
        '
        'btnBuilding
        '
        Me.btnBuilding.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuilding.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnBuilding.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBuilding.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuilding.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnBuilding.Location = New System.Drawing.Point(-46, -101)
        Me.btnBuilding.Name = "btnBuilding"
        Me.btnBuilding.Size = New System.Drawing.Size(60, 101)
        Me.btnBuilding.TabIndex = 132
        Me.btnBuilding.Text = "building"
        Me.ToolTip1.SetToolTip(Me.btnBuilding, "View building information for selected parcel")
        '
        'btnOwner
        '
        Me.btnOwner.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOwner.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnOwner.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOwner.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOwner.Location = New System.Drawing.Point(-46, -123)
        Me.btnOwner.Name = "btnOwner"
        Me.btnOwner.Size = New System.Drawing.Size(60, 101)
        Me.btnOwner.TabIndex = 133
        Me.btnOwner.Text = "owner"
        Me.ToolTip1.SetToolTip(Me.btnOwner, "View owner information for selected parcel")
        '
        'btnLot
        '
        Me.btnLot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnLot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLot.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnLot.Location = New System.Drawing.Point(-46, -79)
        Me.btnLot.Name = "btnLot"
        Me.btnLot.Size = New System.Drawing.Size(60, 85)
        Me.btnLot.TabIndex = 134
        Me.btnLot.Text = "lot"
        Me.ToolTip1.SetToolTip(Me.btnLot, "View property information for selected parcel")
        '
        'btnAll
        '
        Me.btnAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.btnAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAll.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnAll.Location = New System.Drawing.Point(-46, -145)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(60, 101)
        Me.btnAll.TabIndex = 135
        Me.btnAll.Text = "all"
        Me.ToolTip1.SetToolTip(Me.btnAll, "View data table for selected feature")
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.BackColor = System.Drawing.Color.White
        Me.btnRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRefresh.Enabled = False
        Me.btnRefresh.Font = New System.Drawing.Font("Wingdings 3", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnRefresh.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnRefresh.Location = New System.Drawing.Point(788, 594)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(20, 20)
        Me.btnRefresh.TabIndex = 378
        Me.btnRefresh.Text = "P"
        Me.ToolTip1.SetToolTip(Me.btnRefresh, "Refresh map")
        '
        'btnZoomFull
        '
        Me.btnZoomFull.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZoomFull.BackColor = System.Drawing.Color.White
        Me.btnZoomFull.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnZoomFull.Enabled = False
        Me.btnZoomFull.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnZoomFull.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnZoomFull.Location = New System.Drawing.Point(810, 594)
        Me.btnZoomFull.Name = "btnZoomFull"
        Me.btnZoomFull.Size = New System.Drawing.Size(20, 20)
        Me.btnZoomFull.TabIndex = 379
        Me.btnZoomFull.Text = "H"
        Me.ToolTip1.SetToolTip(Me.btnZoomFull, "Return to first map location")
        '
        'txtScale
        '
        Me.txtScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScale.BackColor = System.Drawing.SystemColors.Window
        Me.txtScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtScale.Location = New System.Drawing.Point(880, 590)
        Me.txtScale.Name = "txtScale"
        Me.txtScale.Size = New System.Drawing.Size(66, 20)
        Me.txtScale.TabIndex = 172
        Me.txtScale.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtScale, "Enter a map scale")
        '
        'btnLyrSetMinScale
        '
        Me.btnLyrSetMinScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLyrSetMinScale.BackColor = System.Drawing.Color.White
        Me.btnLyrSetMinScale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLyrSetMinScale.Enabled = False
        Me.btnLyrSetMinScale.Font = New System.Drawing.Font("Wingdings 2", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnLyrSetMinScale.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnLyrSetMinScale.Location = New System.Drawing.Point(960, 590)
        Me.btnLyrSetMinScale.Name = "btnLyrSetMinScale"
        Me.btnLyrSetMinScale.Size = New System.Drawing.Size(19, 19)
        Me.btnLyrSetMinScale.TabIndex = 371
        Me.btnLyrSetMinScale.Text = "P"
        Me.ToolTip1.SetToolTip(Me.btnLyrSetMinScale, "Apply new map scale")
        '
        'lstZoom4
        '
        Me.lstZoom4.Anchor = CType(STYLE_NORMAL, System.Windows.Forms.AnchorStyles)
        Me.lstZoom4.BackColor = System.Drawing.SystemColors.Window
        Me.lstZoom4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstZoom4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstZoom4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstZoom4.HorizontalExtent = 240
        Me.lstZoom4.HorizontalScrollbar = True
        Me.lstZoom4.Location = New System.Drawing.Point(841, 402)
        Me.lstZoom4.Name = "lstZoom4"
        Me.lstZoom4.Size = New System.Drawing.Size(141, 108)
        Me.lstZoom4.Sorted = True
        Me.lstZoom4.TabIndex = 374
        Me.ToolTip1.SetToolTip(Me.lstZoom4, "Zoom to parcel")
        '
        'chkExclude
        '
        Me.chkExclude.BackColor = System.Drawing.Color.Transparent
        Me.chkExclude.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkExclude.Enabled = False
        Me.chkExclude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExclude.ForeColor = System.Drawing.Color.Black
        Me.chkExclude.Location = New System.Drawing.Point(270, 108)
        Me.chkExclude.Name = "chkExclude"
        Me.chkExclude.Size = New System.Drawing.Size(132, 28)
        Me.chkExclude.TabIndex = 358
        Me.chkExclude.Text = "Exclude buffered parcel(s) from output"
        Me.ToolTip1.SetToolTip(Me.chkExclude, "When a buffer is applied to a selected parcel, checking this will keep the inform" & _
        "ation for the parcel that was buffered from the output list.")
        Me.chkExclude.Visible = False
        '
        'txtSearchParcel
        '
        Me.txtSearchParcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchParcel.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchParcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchParcel.Location = New System.Drawing.Point(841, 226)
        Me.txtSearchParcel.Name = "txtSearchParcel"
        Me.txtSearchParcel.Size = New System.Drawing.Size(141, 20)
        Me.txtSearchParcel.TabIndex = 396
        Me.txtSearchParcel.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtSearchParcel, "Search by Parcel ID")
        '
        'txtSearchOwner
        '
        Me.txtSearchOwner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchOwner.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchOwner.Location = New System.Drawing.Point(841, 380)
        Me.txtSearchOwner.Name = "txtSearchOwner"
        Me.txtSearchOwner.Size = New System.Drawing.Size(141, 20)
        Me.txtSearchOwner.TabIndex = 397
        Me.txtSearchOwner.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtSearchOwner, "Search by Owner Name")
        '
        'txtSearchStreet
        '
        Me.txtSearchStreet.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchStreet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchStreet.Location = New System.Drawing.Point(8, 314)
        Me.txtSearchStreet.Name = "txtSearchStreet"
        Me.txtSearchStreet.Size = New System.Drawing.Size(141, 20)
        Me.txtSearchStreet.TabIndex = 398
        Me.txtSearchStreet.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtSearchStreet, "Search by Street Name")
        '
        'btnSelect
        '
        Me.btnSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnSelect.Location = New System.Drawing.Point(28, 50)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(56, 20)
        Me.btnSelect.TabIndex = 340
        Me.btnSelect.Text = "Select"
        Me.ToolTip1.SetToolTip(Me.btnSelect, "Highlight parcels within buffer zone")
        Me.btnSelect.Visible = False
        '
        'btnBuffer
        '
        Me.btnBuffer.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnBuffer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBuffer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBuffer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuffer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnBuffer.Location = New System.Drawing.Point(28, 22)
        Me.btnBuffer.Name = "btnBuffer"
        Me.btnBuffer.Size = New System.Drawing.Size(56, 20)
        Me.btnBuffer.TabIndex = 0
        Me.btnBuffer.Text = "Buffer"
        Me.ToolTip1.SetToolTip(Me.btnBuffer, "Draw buffer zone around highlighted parcels")
        Me.btnBuffer.Visible = False
        '
        'btnClearBuffer
        '
        Me.btnClearBuffer.BackColor = System.Drawing.Color.White
        Me.btnClearBuffer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearBuffer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearBuffer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnClearBuffer.Location = New System.Drawing.Point(12, 48)
        Me.btnClearBuffer.Name = "btnClearBuffer"
        Me.btnClearBuffer.Size = New System.Drawing.Size(76, 20)
        Me.btnClearBuffer.TabIndex = 395
        Me.btnClearBuffer.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btnClearBuffer, "Erase buffer zone")
        '
        'lstSSNo
        '
        Me.lstSSNo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstSSNo.BackColor = System.Drawing.SystemColors.Window
        Me.lstSSNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstSSNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSSNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSSNo.HorizontalScrollbar = True
        Me.lstSSNo.Location = New System.Drawing.Point(6, 162)
        Me.lstSSNo.Name = "lstSSNo"
        Me.lstSSNo.Size = New System.Drawing.Size(126, 121)
        Me.lstSSNo.Sorted = True
        Me.lstSSNo.TabIndex = 375
        Me.ToolTip1.SetToolTip(Me.lstSSNo, "Zoom to parcel")
        '
        'btnSSSearch
        '
        Me.btnSSSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSSSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnSSSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSSSearch.Enabled = False
        Me.btnSSSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSSSearch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSSSearch.Location = New System.Drawing.Point(60, 120)
        Me.btnSSSearch.Name = "btnSSSearch"
        Me.btnSSSearch.Size = New System.Drawing.Size(72, 20)
        Me.btnSSSearch.TabIndex = 378
        Me.btnSSSearch.Text = "Search"
        Me.ToolTip1.SetToolTip(Me.btnSSSearch, "Go to previous map location")
        '
        'btnPSSearch
        '
        Me.btnPSSearch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPSSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnPSSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPSSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPSSearch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPSSearch.Location = New System.Drawing.Point(60, 60)
        Me.btnPSSearch.Name = "btnPSSearch"
        Me.btnPSSearch.Size = New System.Drawing.Size(72, 20)
        Me.btnPSSearch.TabIndex = 381
        Me.btnPSSearch.Text = "Search"
        Me.ToolTip1.SetToolTip(Me.btnPSSearch, "Zoom to Parcel ID")
        '
        'btnOSSearch
        '
        Me.btnOSSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnOSSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOSSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOSSearch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOSSearch.Location = New System.Drawing.Point(60, 60)
        Me.btnOSSearch.Name = "btnOSSearch"
        Me.btnOSSearch.Size = New System.Drawing.Size(72, 20)
        Me.btnOSSearch.TabIndex = 384
        Me.btnOSSearch.Text = "Search"
        Me.ToolTip1.SetToolTip(Me.btnOSSearch, "Search and zoom by Owner Name")
        '
        'btnBufferAndSelect
        '
        Me.btnBufferAndSelect.BackColor = System.Drawing.Color.White
        Me.btnBufferAndSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBufferAndSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBufferAndSelect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnBufferAndSelect.Location = New System.Drawing.Point(12, 21)
        Me.btnBufferAndSelect.Name = "btnBufferAndSelect"
        Me.btnBufferAndSelect.Size = New System.Drawing.Size(76, 20)
        Me.btnBufferAndSelect.TabIndex = 396
        Me.btnBufferAndSelect.Text = "Buffer"
        Me.ToolTip1.SetToolTip(Me.btnBufferAndSelect, "Draw buffer zone around highlighted parcels and select features")
        '
        'chkBuffSel
        '
        Me.chkBuffSel.Checked = True
        Me.chkBuffSel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBuffSel.Location = New System.Drawing.Point(96, 48)
        Me.chkBuffSel.Name = "chkBuffSel"
        Me.chkBuffSel.Size = New System.Drawing.Size(68, 20)
        Me.chkBuffSel.TabIndex = 399
        Me.chkBuffSel.Text = "Select"
    End Sub

End Class
