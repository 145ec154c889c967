Option Compare Text

Imports System.IO
Imports System.ServiceProcess
Imports System.Drawing.Color
Imports ADODB
Imports System.Drawing.SystemIcons
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.ToolTip1.SetToolTip(Me.chkBuffSel, "Add features within buffer zone to selection list")
        Me.cboBufferDist.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboBufferDist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBufferDist.Location = New System.Drawing.Point(96, 20)
        Me.cboBufferDist.Name = "cboBufferDist"
        Me.cboBufferDist.Size = New System.Drawing.Size(52, 21)
        Me.cboBufferDist.TabIndex = 394
        Me.cboBufferDist.Text = "100"
        Me.ToolTip1.SetToolTip(Me.cboBufferDist, "Enter a buffer distance")
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(851, 549)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(133, 14)
        Me.LinkLabel1.TabIndex = 408
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.mapvendor.example"
        Me.ToolTip1.SetToolTip(Me.LinkLabel1, "Click to visit www.mapvendor.example")
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.Blue
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.Color.White
        Me.btnHelp.Location = New System.Drawing.Point(963, 7)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(20, 21)
        Me.btnHelp.TabIndex = 409
        Me.btnHelp.Text = "?"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnHelp, "View help file")
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(847, 677)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(134, 24)
        Me.Button9.TabIndex = 157
        Me.Button9.Text = "Close"
        Me.Button9.Visible = False
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.panelMoreInfo)
        Me.GroupBox1.Controls.Add(Me.panelMultiFeat)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.DG_TEST)
        Me.GroupBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GroupBox1.Location = New System.Drawing.Point(162, 597)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(488, 102)
        Me.GroupBox1.TabIndex = 372
        Me.GroupBox1.TabStop = False
        Me.panelMoreInfo.Location = New System.Drawing.Point(0, 0)
        Me.panelMoreInfo.Name = "panelMoreInfo"
        Me.panelMoreInfo.Size = New System.Drawing.Size(490, 102)
        Me.panelMoreInfo.TabIndex = 381
        Me.panelMoreInfo.Visible = False
        Me.panelMultiFeat.BackColor = System.Drawing.Color.White
        Me.panelMultiFeat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelMultiFeat.Controls.Add(Me.DG_MULTIFEAT)
        Me.panelMultiFeat.Controls.Add(Me.lblMultiFeat3)
        Me.panelMultiFeat.Controls.Add(Me.lblMultiFeat2)
        Me.panelMultiFeat.Controls.Add(Me.lblMultiFeat1)
        Me.panelMultiFeat.Location = New System.Drawing.Point(0, 0)
        Me.panelMultiFeat.Name = "panelMultiFeat"
        Me.panelMultiFeat.Size = New System.Drawing.Size(488, 102)
        Me.panelMultiFeat.TabIndex = 378
        Me.panelMultiFeat.Visible = False
        Me.DG_MULTIFEAT.AllowSorting = False
        Me.DG_MULTIFEAT.AlternatingBackColor = System.Drawing.Color.White
        Me.DG_MULTIFEAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DG_MULTIFEAT.BackgroundColor = System.Drawing.Color.LightGray
        Me.DG_MULTIFEAT.CaptionBackColor = System.Drawing.Color.Navy
        Me.DG_MULTIFEAT.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DG_MULTIFEAT.CaptionForeColor = System.Drawing.Color.WhiteSmoke
        Me.DG_MULTIFEAT.CaptionVisible = False
        Me.DG_MULTIFEAT.DataMember = ""
        Me.DG_MULTIFEAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DG_MULTIFEAT.ForeColor = System.Drawing.Color.Black
        Me.DG_MULTIFEAT.GridLineColor = System.Drawing.Color.Gray
        Me.DG_MULTIFEAT.HeaderBackColor = System.Drawing.Color.White
        Me.DG_MULTIFEAT.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DG_MULTIFEAT.HeaderForeColor = System.Drawing.Color.Maroon
        Me.DG_MULTIFEAT.Location = New System.Drawing.Point(-2, -2)
        Me.DG_MULTIFEAT.Name = "DG_MULTIFEAT"
        Me.DG_MULTIFEAT.ParentRowsBackColor = System.Drawing.Color.WhiteSmoke
        Me.DG_MULTIFEAT.ParentRowsVisible = False
        Me.DG_MULTIFEAT.ReadOnly = True
        Me.DG_MULTIFEAT.SelectionBackColor = System.Drawing.Color.Yellow
        Me.DG_MULTIFEAT.SelectionForeColor = System.Drawing.Color.Black
        Me.DG_MULTIFEAT.Size = New System.Drawing.Size(488, 103)
        Me.DG_MULTIFEAT.TabIndex = 377
        Me.lblMultiFeat3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultiFeat3.Location = New System.Drawing.Point(181, 38)
        Me.lblMultiFeat3.Name = "lblMultiFeat3"
        Me.lblMultiFeat3.Size = New System.Drawing.Size(122, 23)
        Me.lblMultiFeat3.TabIndex = 379
        Me.lblMultiFeat3.Text = "Multiple features found:"
        Me.lblMultiFeat3.Visible = False
        Me.lblMultiFeat2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultiFeat2.Location = New System.Drawing.Point(4, 50)
        Me.lblMultiFeat2.Name = "lblMultiFeat2"
        Me.lblMultiFeat2.Size = New System.Drawing.Size(122, 57)
        Me.lblMultiFeat2.TabIndex = 378
        Me.lblMultiFeat2.Text = "(Select a row to zoom)"
        Me.lblMultiFeat1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultiFeat1.Location = New System.Drawing.Point(4, 4)
        Me.lblMultiFeat1.Name = "lblMultiFeat1"
        Me.lblMultiFeat1.Size = New System.Drawing.Size(122, 28)
        Me.lblMultiFeat1.TabIndex = 1
        Me.lblMultiFeat1.Text = "Multiple features found:"
        Me.DG_TEST.AllowSorting = False
        Me.DG_TEST.AlternatingBackColor = System.Drawing.Color.White
        Me.DG_TEST.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DG_TEST.BackColor = System.Drawing.Color.Silver
        Me.DG_TEST.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DG_TEST.CaptionBackColor = System.Drawing.Color.Maroon
        Me.DG_TEST.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DG_TEST.CaptionForeColor = System.Drawing.Color.WhiteSmoke
        Me.DG_TEST.CaptionVisible = False
        Me.DG_TEST.ColumnHeadersVisible = False
        Me.DG_TEST.ContextMenu = Me.ContextMenu2
        Me.DG_TEST.DataMember = ""
        Me.DG_TEST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DG_TEST.ForeColor = System.Drawing.Color.Black
        Me.DG_TEST.GridLineColor = System.Drawing.Color.Gray
        Me.DG_TEST.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.DG_TEST.HeaderForeColor = System.Drawing.Color.Maroon
        Me.DG_TEST.Location = New System.Drawing.Point(0, 0)
        Me.DG_TEST.Name = "DG_TEST"
        Me.DG_TEST.ParentRowsBackColor = System.Drawing.Color.WhiteSmoke
        Me.DG_TEST.ParentRowsVisible = False
        Me.DG_TEST.PreferredColumnWidth = 233
        Me.DG_TEST.PreferredRowHeight = 3
        Me.DG_TEST.ReadOnly = True
        Me.DG_TEST.RowHeadersVisible = False
        Me.DG_TEST.SelectionBackColor = System.Drawing.Color.Yellow
        Me.DG_TEST.SelectionForeColor = System.Drawing.Color.Black
        Me.DG_TEST.Size = New System.Drawing.Size(488, 102)
        Me.DG_TEST.TabIndex = 159
        Me.DG_GETINFO.DataMember = ""
        Me.DG_GETINFO.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DG_GETINFO.Location = New System.Drawing.Point(155, 166)
        Me.DG_GETINFO.Name = "DG_GETINFO"
        Me.DG_GETINFO.Size = New System.Drawing.Size(52, 19)
        Me.DG_GETINFO.TabIndex = 152
        Me.DG_GETINFO.Visible = False
        Me.DG_HYP.DataMember = ""
        Me.DG_HYP.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DG_HYP.Location = New System.Drawing.Point(223, 165)
        Me.DG_HYP.Name = "DG_HYP"
        Me.DG_HYP.Size = New System.Drawing.Size(49, 29)
        Me.DG_HYP.TabIndex = 153
        Me.DG_HYP.Visible = False
        Me.lblMeasureFont.AutoSize = True
        Me.lblMeasureFont.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeasureFont.ForeColor = System.Drawing.Color.Maroon
        Me.lblMeasureFont.Location = New System.Drawing.Point(7, 8)
        Me.lblMeasureFont.Name = "lblMeasureFont"
        Me.lblMeasureFont.Size = New System.Drawing.Size(18, 25)
        Me.lblMeasureFont.TabIndex = 155
        Me.lblMeasureFont.Text = "1"
        Me.lblMeasureFont.Visible = False
        Me.Timer4.Interval = 1000
        Me.PB_Print.Location = New System.Drawing.Point(72, 10)
        Me.PB_Print.Name = "PB_Print"
        Me.PB_Print.Size = New System.Drawing.Size(39, 25)
        Me.PB_Print.TabIndex = 160
        Me.PB_Print.TabStop = False
        Me.PB_print_logo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_print_logo.BackColor = System.Drawing.Color.Transparent
        Me.PB_print_logo.Image = CType(resources.GetObject("PB_print_logo.Image"), System.Drawing.Image)
        Me.PB_print_logo.Location = New System.Drawing.Point(-223, 161)
        Me.PB_print_logo.Name = "PB_print_logo"
        Me.PB_print_logo.Size = New System.Drawing.Size(80, 24)
        Me.PB_print_logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_print_logo.TabIndex = 161
        Me.PB_print_logo.TabStop = False
        Me.PB_print_logo.Visible = False
        Me.PB_print_arrow_small.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_print_arrow_small.BackColor = System.Drawing.Color.Transparent
        Me.PB_print_arrow_small.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_print_arrow_small.Image = CType(resources.GetObject("PB_print_arrow_small.Image"), System.Drawing.Image)
        Me.PB_print_arrow_small.Location = New System.Drawing.Point(-231, 269)
        Me.PB_print_arrow_small.Name = "PB_print_arrow_small"
        Me.PB_print_arrow_small.Size = New System.Drawing.Size(104, 56)
        Me.PB_print_arrow_small.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_print_arrow_small.TabIndex = 162
        Me.PB_print_arrow_small.TabStop = False
        Me.PB_print_arrow_small.Visible = False
        Me.PB_print_arrow_medium.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_print_arrow_medium.BackColor = System.Drawing.Color.Transparent
        Me.PB_print_arrow_medium.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_print_arrow_medium.Image = CType(resources.GetObject("PB_print_arrow_medium.Image"), System.Drawing.Image)
        Me.PB_print_arrow_medium.Location = New System.Drawing.Point(-242, 12)
        Me.PB_print_arrow_medium.Name = "PB_print_arrow_medium"
        Me.PB_print_arrow_medium.Size = New System.Drawing.Size(108, 115)
        Me.PB_print_arrow_medium.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_print_arrow_medium.TabIndex = 163
        Me.PB_print_arrow_medium.TabStop = False
        Me.PB_print_arrow_medium.Visible = False
        Me.pbCamera.BackColor = System.Drawing.Color.Transparent
        Me.pbCamera.Image = CType(resources.GetObject("pbCamera.Image"), System.Drawing.Image)
        Me.pbCamera.Location = New System.Drawing.Point(114, 269)
        Me.pbCamera.Name = "pbCamera"
        Me.pbCamera.Size = New System.Drawing.Size(18, 16)
        Me.pbCamera.TabIndex = 164
        Me.pbCamera.TabStop = False
        Me.pbCamera.Visible = False
        Me.comboPlugsTest.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboPlugsTest.Location = New System.Drawing.Point(102, 102)
        Me.comboPlugsTest.Name = "comboPlugsTest"
        Me.comboPlugsTest.Size = New System.Drawing.Size(158, 26)
        Me.comboPlugsTest.TabIndex = 165
        Me.comboPlugsTest.Visible = False
        Me.txtQuick.Location = New System.Drawing.Point(20, 367)
        Me.txtQuick.Name = "txtQuick"
        Me.txtQuick.Size = New System.Drawing.Size(72, 29)
        Me.txtQuick.TabIndex = 166
        Me.txtQuick.Text = "1.18"
        Me.txtQuick.Visible = False
        Me.pbPrinting.Location = New System.Drawing.Point(7, 0)
        Me.pbPrinting.Name = "pbPrinting"
        Me.pbPrinting.Size = New System.Drawing.Size(147, 95)
        Me.pbPrinting.TabIndex = 167
        Me.pbPrinting.TabStop = False
        Me.pbArrowGreySM.BackColor = System.Drawing.Color.Transparent
        Me.pbArrowGreySM.Image = CType(resources.GetObject("pbArrowGreySM.Image"), System.Drawing.Image)
        Me.pbArrowGreySM.Location = New System.Drawing.Point(33, 282)
        Me.pbArrowGreySM.Name = "pbArrowGreySM"
        Me.pbArrowGreySM.Size = New System.Drawing.Size(26, 65)
        Me.pbArrowGreySM.TabIndex = 168
        Me.pbArrowGreySM.TabStop = False
        Me.pbArrowGreySM.Visible = False
        Me.pbArrowGreyMID.BackColor = System.Drawing.Color.Transparent
        Me.pbArrowGreyMID.Image = CType(resources.GetObject("pbArrowGreyMID.Image"), System.Drawing.Image)
        Me.pbArrowGreyMID.Location = New System.Drawing.Point(22, 169)
        Me.pbArrowGreyMID.Name = "pbArrowGreyMID"
        Me.pbArrowGreyMID.Size = New System.Drawing.Size(35, 86)
        Me.pbArrowGreyMID.TabIndex = 169
        Me.pbArrowGreyMID.TabStop = False
        Me.pbArrowGreyMID.Visible = False
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(847, 594)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 174
        Me.Label2.Text = "1 in ="
        Me.Timer5.Interval = 1000
        Me.Timer6.Interval = 6000
        Me.fontPrintLegendText.AutoSize = True
        Me.fontPrintLegendText.BackColor = System.Drawing.Color.Transparent
        Me.fontPrintLegendText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fontPrintLegendText.ForeColor = System.Drawing.Color.Black
        Me.fontPrintLegendText.Location = New System.Drawing.Point(28, 113)
        Me.fontPrintLegendText.Name = "fontPrintLegendText"
        Me.fontPrintLegendText.Size = New System.Drawing.Size(29, 16)
        Me.fontPrintLegendText.TabIndex = 373
        Me.fontPrintLegendText.Text = "font1"
        Me.fontPrintLegendText.Visible = False
        Me.lblZoomR2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblZoomR2.BackColor = System.Drawing.Color.Transparent
        Me.lblZoomR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoomR2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblZoomR2.Location = New System.Drawing.Point(841, 363)
        Me.lblZoomR2.Name = "lblZoomR2"
        Me.lblZoomR2.Size = New System.Drawing.Size(141, 16)
        Me.lblZoomR2.TabIndex = 375
        Me.lblZoomR2.Text = "Select Owner:"
        Me.lblZoomR2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNext.BackColor = System.Drawing.Color.Transparent
        Me.lblNext.Cursor = System.Windows.Forms.Cursors.No
        Me.lblNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNext.ForeColor = System.Drawing.Color.Black
        Me.lblNext.Location = New System.Drawing.Point(-186, -183)
        Me.lblNext.Name = "lblNext"
        Me.lblNext.Size = New System.Drawing.Size(172, 138)
        Me.lblNext.TabIndex = 134
        Me.lblNext.Text = "next"
        Me.lblNext.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblNext.Visible = False
        Me.lblLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLast.BackColor = System.Drawing.Color.Transparent
        Me.lblLast.Cursor = System.Windows.Forms.Cursors.No
        Me.lblLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLast.ForeColor = System.Drawing.Color.Black
        Me.lblLast.Location = New System.Drawing.Point(-233, -191)
        Me.lblLast.Name = "lblLast"
        Me.lblLast.Size = New System.Drawing.Size(172, 140)
        Me.lblLast.TabIndex = 133
        Me.lblLast.Text = "last"
        Me.lblLast.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLast.Visible = False
        Me.DG_ZOOM_R2.DataMember = ""
        Me.DG_ZOOM_R2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DG_ZOOM_R2.Location = New System.Drawing.Point(80, 165)
        Me.DG_ZOOM_R2.Name = "DG_ZOOM_R2"
        Me.DG_ZOOM_R2.Size = New System.Drawing.Size(63, 20)
        Me.DG_ZOOM_R2.TabIndex = 376
        Me.DG_ZOOM_R2.Visible = False
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.btnAll)
        Me.GroupBox2.Controls.Add(Me.btnLot)
        Me.GroupBox2.Controls.Add(Me.btnOwner)
        Me.GroupBox2.Controls.Add(Me.btnBuilding)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(458, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(56, 28)
        Me.GroupBox2.TabIndex = 377
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "info"
        Me.GroupBox2.Visible = False
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(948, 594)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 16)
        Me.Label3.TabIndex = 380
        Me.Label3.Text = "ft"
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(858, 653)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 14)
        Me.Label4.TabIndex = 381
        Me.Label4.Text = "Export"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(926, 654)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 14)
        Me.Label5.TabIndex = 382
        Me.Label5.Text = "Print"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.DG_ZOOM.DataMember = ""
        Me.DG_ZOOM.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DG_ZOOM.Location = New System.Drawing.Point(217, 260)
        Me.DG_ZOOM.Name = "DG_ZOOM"
        Me.DG_ZOOM.Size = New System.Drawing.Size(48, 14)
        Me.DG_ZOOM.TabIndex = 383
        Me.DG_ZOOM.Visible = False
        Me.panelTHINGS.BackColor = System.Drawing.Color.Red
        Me.panelTHINGS.Controls.Add(Me.txtQuick)
        Me.panelTHINGS.Controls.Add(Me.DG_ZOOM_R2)
        Me.panelTHINGS.Controls.Add(Me.comboPlugsTest)
        Me.panelTHINGS.Controls.Add(Me.fontPrintLegendText)
        Me.panelTHINGS.Controls.Add(Me.printfont1)
        Me.panelTHINGS.Controls.Add(Me.DG_ZOOM)
        Me.panelTHINGS.Controls.Add(Me.PB_print_logo)
        Me.panelTHINGS.Controls.Add(Me.PB_print_arrow_medium)
        Me.panelTHINGS.Controls.Add(Me.pbArrowGreySM)
        Me.panelTHINGS.Controls.Add(Me.pbArrowGreyMID)
        Me.panelTHINGS.Controls.Add(Me.pbCamera)
        Me.panelTHINGS.Controls.Add(Me.PB_print_arrow_small)
        Me.panelTHINGS.Controls.Add(Me.PictureBox2)
        Me.panelTHINGS.Controls.Add(Me.DG_ZOOM_R)
        Me.panelTHINGS.Controls.Add(Me.btnPrint)
        Me.panelTHINGS.Controls.Add(Me.btnSetup)
        Me.panelTHINGS.Controls.Add(Me.Button1)
        Me.panelTHINGS.Controls.Add(Me.DG_ZOOM_L)
        Me.panelTHINGS.Controls.Add(Me.DG_GETINFO)
        Me.panelTHINGS.Controls.Add(Me.DG_HYP)
        Me.panelTHINGS.Controls.Add(Me.lblMeasureFont)
        Me.panelTHINGS.Controls.Add(Me.lstboxAllExtents)
        Me.panelTHINGS.Controls.Add(Me.PB_Print)
        Me.panelTHINGS.Controls.Add(Me.lblNext)
        Me.panelTHINGS.Controls.Add(Me.lblLast)
        Me.panelTHINGS.Controls.Add(Me.TrackBar1)
        Me.panelTHINGS.Controls.Add(Me.comboFactor)
        Me.panelTHINGS.Controls.Add(Me.lblX)
        Me.panelTHINGS.Controls.Add(Me.txtOutOfBounds)
        Me.panelTHINGS.Controls.Add(Me.panelArea)
        Me.panelTHINGS.Controls.Add(Me.pbPrinting)
        Me.panelTHINGS.Controls.Add(Me.pbSite)
        Me.panelTHINGS.Controls.Add(Me.fontPrintLegendTextB)
        Me.panelTHINGS.Location = New System.Drawing.Point(513, 1)
        Me.panelTHINGS.Name = "panelTHINGS"
        Me.panelTHINGS.Size = New System.Drawing.Size(28, 22)
        Me.panelTHINGS.TabIndex = 384
        Me.panelTHINGS.Visible = False
        Me.pbSite.BackColor = System.Drawing.Color.Silver
        Me.pbSite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbSite.Location = New System.Drawing.Point(-80, -13)
        Me.pbSite.Name = "pbSite"
        Me.pbSite.Size = New System.Drawing.Size(280, 208)
        Me.pbSite.TabIndex = 402
        Me.pbSite.TabStop = False
        Me.pbSite.Visible = False
        Me.fontPrintLegendTextB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fontPrintLegendTextB.Location = New System.Drawing.Point(-17, 3)
        Me.fontPrintLegendTextB.Name = "fontPrintLegendTextB"
        Me.fontPrintLegendTextB.Size = New System.Drawing.Size(90, 18)
        Me.fontPrintLegendTextB.TabIndex = 402
        Me.fontPrintLegendTextB.Visible = False
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(842, 574)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 14)
        Me.Label6.TabIndex = 385
        Me.Label6.Text = "Scale:"
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(250, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(143, 18)
        Me.Label8.TabIndex = 389
        Me.Label8.Text = "Desktop"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(590, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 14)
        Me.Label9.TabIndex = 390
        Me.Label9.Text = "Tools:"
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.No
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Gray
        Me.Label7.Location = New System.Drawing.Point(726, 631)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 14)
        Me.Label7.TabIndex = 387
        Me.Label7.Text = "v1.0 beta"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label7.Visible = False
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.No
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(706, 677)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 14)
        Me.Label1.TabIndex = 386
        Me.Label1.Text = "www.mapvendor.example"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.Visible = False
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.Map)
        Me.TabControl1.Controls.Add(Me.Info)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(157, 66)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(678, 522)
        Me.TabControl1.TabIndex = 391
        Me.Map.BackColor = System.Drawing.SystemColors.Control
        Me.Map.Controls.Add(Me.panelPB1)
        Me.Map.Location = New System.Drawing.Point(4, 22)
        Me.Map.Name = "Map"
        Me.Map.Size = New System.Drawing.Size(670, 496)
        Me.Map.TabIndex = 0
        Me.Map.Text = "Map"
        Me.Info.BackColor = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Info.Controls.Add(Me.GroupBox3)
        Me.Info.Location = New System.Drawing.Point(4, 22)
        Me.Info.Name = "Info"
        Me.Info.Size = New System.Drawing.Size(670, 496)
        Me.Info.TabIndex = 1
        Me.Info.Text = "Parcel Selection"
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(660, 486)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.btnLaunchLabels)
        Me.GroupBox4.Controls.Add(Me.btnViewTextTable)
        Me.GroupBox4.Controls.Add(Me.lstSelGISIDs)
        Me.GroupBox4.Controls.Add(Me.pbSelectionLocation)
        Me.GroupBox4.Controls.Add(Me.txtNoPhoto)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.btnSelectionFindOnMap)
        Me.GroupBox4.Controls.Add(Me.btnClearSelection2)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.btnRemoveSelection2)
        Me.GroupBox4.Controls.Add(Me.lstSelParcelIDs)
        Me.GroupBox4.Controls.Add(Me.txtSelCurAll)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.txtOWNER)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.txtBUILDING)
        Me.GroupBox4.Controls.Add(Me.txtLOT)
        Me.GroupBox4.Controls.Add(Me.pbHousePhoto)
        Me.GroupBox4.Controls.Add(Me.comboLabelType)
        Me.GroupBox4.Controls.Add(Me.btnExportTable)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.btnPrintRecord)
        Me.GroupBox4.Controls.Add(Me.btnPrintAllRecords)
        Me.GroupBox4.Controls.Add(Me.btnLabelsII)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(648, 468)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Selected Parcels:"
        Me.btnLaunchLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLaunchLabels.BackColor = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.btnLaunchLabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLaunchLabels.ForeColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.btnLaunchLabels.Location = New System.Drawing.Point(388, 432)
        Me.btnLaunchLabels.Name = "btnLaunchLabels"
        Me.btnLaunchLabels.Size = New System.Drawing.Size(60, 22)
        Me.btnLaunchLabels.TabIndex = 402
        Me.btnLaunchLabels.Text = "View"
        Me.btnViewTextTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewTextTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.btnViewTextTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewTextTable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.btnViewTextTable.Location = New System.Drawing.Point(216, 372)
        Me.btnViewTextTable.Name = "btnViewTextTable"
        Me.btnViewTextTable.Size = New System.Drawing.Size(120, 22)
        Me.btnViewTextTable.TabIndex = 401
        Me.btnViewTextTable.Text = "View Text Table"
        Me.lstSelGISIDs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSelGISIDs.Location = New System.Drawing.Point(212, 16)
        Me.lstSelGISIDs.Name = "lstSelGISIDs"
        Me.lstSelGISIDs.Size = New System.Drawing.Size(88, 82)
        Me.lstSelGISIDs.TabIndex = 0
        Me.lstSelGISIDs.Visible = False
        Me.pbSelectionLocation.BackColor = System.Drawing.Color.White
        Me.pbSelectionLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbSelectionLocation.Location = New System.Drawing.Point(204, 40)
        Me.pbSelectionLocation.Name = "pbSelectionLocation"
        Me.pbSelectionLocation.Size = New System.Drawing.Size(216, 158)
        Me.pbSelectionLocation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbSelectionLocation.TabIndex = 400
        Me.pbSelectionLocation.TabStop = False
        Me.txtNoPhoto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNoPhoto.BackColor = System.Drawing.Color.White
        Me.txtNoPhoto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNoPhoto.ForeColor = System.Drawing.Color.DimGray
        Me.txtNoPhoto.Location = New System.Drawing.Point(20, 380)
        Me.txtNoPhoto.Name = "txtNoPhoto"
        Me.txtNoPhoto.Size = New System.Drawing.Size(160, 16)
        Me.txtNoPhoto.TabIndex = 399
        Me.txtNoPhoto.Text = "No photo available"
        Me.txtNoPhoto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtNoPhoto.Visible = False
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(200, 208)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(128, 16)
    End Sub

#End Region

End Class
