Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.openD1 = New System.Windows.Forms.OpenFileDialog
        Me.lblZoomL = New System.Windows.Forms.Label
        Me.MyPrintDialog = New System.Windows.Forms.PrintDialog
        Me.MyPrintDocument = New System.Drawing.Printing.PrintDocument
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.txtMeasure = New System.Windows.Forms.Label
        Me.pbLogo = New System.Windows.Forms.PictureBox
        Me.comboPlugins = New System.Windows.Forms.ComboBox
        Me.btnExport = New System.Windows.Forms.Button
        Me.comboOpenMap = New System.Windows.Forms.ComboBox
        Me.btnToolIdentify = New System.Windows.Forms.Button
        Me.btnToolZoomOut = New System.Windows.Forms.Button
        Me.btnToolZoomIn = New System.Windows.Forms.Button
        Me.lblZoomAddress = New System.Windows.Forms.Label
        Me.lstAddress = New System.Windows.Forms.ListBox
        Me.btnZoomOut = New System.Windows.Forms.Button
        Me.btnEast = New System.Windows.Forms.Button
        Me.btnWest = New System.Windows.Forms.Button
        Me.btnZoomIn = New System.Windows.Forms.Button
        Me.btnSouth = New System.Windows.Forms.Button
        Me.btnNorth = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnToolMeasure = New System.Windows.Forms.Button
        Me.btnToolPan = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lblZoomR = New System.Windows.Forms.Label
        Me.lblLayers = New System.Windows.Forms.Label
        Me.lstZoom2 = New System.Windows.Forms.ListBox
        Me.lstStreet = New System.Windows.Forms.ListBox
        Me.lstLayers = New System.Windows.Forms.ListBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txtHeader = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.Label
        Me.PB1 = New System.Windows.Forms.PictureBox
        Me.pbLocus = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtOutOfBounds = New System.Windows.Forms.Label
        Me.comboFactor = New System.Windows.Forms.ComboBox
        Me.lblX = New System.Windows.Forms.Label
        Me.btnPreview = New System.Windows.Forms.Button
        Me.btnSetup = New System.Windows.Forms.Button
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.lblLoadMap = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lblPlugin = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.pbLegend = New System.Windows.Forms.PictureBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.panelPB1 = New System.Windows.Forms.Panel
        Me.btnClearSelection = New System.Windows.Forms.Button
        Me.btnRemoveFromSelection = New System.Windows.Forms.Button
        Me.btnAddToSelection = New System.Windows.Forms.Button
        Me.txtNotice = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.txtDrawingText = New System.Windows.Forms.TextBox
        Me.pbCover = New System.Windows.Forms.PictureBox
        Me.lblXY = New System.Windows.Forms.Label
        Me.lblXYY = New System.Windows.Forms.Label
        Me.lblY1 = New System.Windows.Forms.Label
        Me.lblX1 = New System.Windows.Forms.Label
        Me.btnHandPan = New System.Windows.Forms.Button
        Me.btnPREV = New System.Windows.Forms.Button
        Me.btnNEXT = New System.Windows.Forms.Button
        Me.lstboxAllExtents = New System.Windows.Forms.ListBox
        Me.btnToolHyper = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.printfont1 = New System.Windows.Forms.Label
        Me.btnSettings = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.DG_ZOOM_R = New System.Windows.Forms.DataGrid
        Me.DG_ZOOM_L = New System.Windows.Forms.DataGrid
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.panelArea = New System.Windows.Forms.Panel
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBuilding = New System.Windows.Forms.Button
        Me.btnOwner = New System.Windows.Forms.Button
        Me.btnLot = New System.Windows.Forms.Button
        Me.btnAll = New System.Windows.Forms.Button
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnZoomFull = New System.Windows.Forms.Button
        Me.txtScale = New System.Windows.Forms.TextBox
        Me.btnLyrSetMinScale = New System.Windows.Forms.Button
        Me.lstZoom4 = New System.Windows.Forms.ListBox
        Me.chkExclude = New System.Windows.Forms.CheckBox
        Me.txtSearchParcel = New System.Windows.Forms.TextBox
        Me.txtSearchOwner = New System.Windows.Forms.TextBox
        Me.txtSearchStreet = New System.Windows.Forms.TextBox
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnBuffer = New System.Windows.Forms.Button
        Me.btnClearBuffer = New System.Windows.Forms.Button
        Me.lstSSNo = New System.Windows.Forms.ListBox
        Me.btnSSSearch = New System.Windows.Forms.Button
        Me.btnPSSearch = New System.Windows.Forms.Button
        Me.btnOSSearch = New System.Windows.Forms.Button
        Me.btnBufferAndSelect = New System.Windows.Forms.Button
        Me.chkBuffSel = New System.Windows.Forms.CheckBox
        Me.cboBufferDist = New System.Windows.Forms.ComboBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.btnHelp = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.panelMoreInfo = New System.Windows.Forms.Panel
        Me.panelMultiFeat = New System.Windows.Forms.Panel
        Me.DG_MULTIFEAT = New System.Windows.Forms.DataGrid
        Me.lblMultiFeat3 = New System.Windows.Forms.Label
        Me.lblMultiFeat2 = New System.Windows.Forms.Label
        Me.lblMultiFeat1 = New System.Windows.Forms.Label
        Me.DG_TEST = New System.Windows.Forms.DataGrid
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.DG_GETINFO = New System.Windows.Forms.DataGrid
        Me.DG_HYP = New System.Windows.Forms.DataGrid
        Me.lblMeasureFont = New System.Windows.Forms.Label
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.PB_Print = New System.Windows.Forms.PictureBox
        Me.PB_print_logo = New System.Windows.Forms.PictureBox
        Me.PB_print_arrow_small = New System.Windows.Forms.PictureBox
        Me.PB_print_arrow_medium = New System.Windows.Forms.PictureBox
        Me.pbCamera = New System.Windows.Forms.PictureBox
        Me.comboPlugsTest = New System.Windows.Forms.ComboBox
        Me.txtQuick = New System.Windows.Forms.TextBox
        Me.pbPrinting = New System.Windows.Forms.PictureBox
        Me.pbArrowGreySM = New System.Windows.Forms.PictureBox
        Me.pbArrowGreyMID = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.fontPrintLegendText = New System.Windows.Forms.Label
        Me.lblZoomR2 = New System.Windows.Forms.Label
        Me.lblNext = New System.Windows.Forms.Label
        Me.lblLast = New System.Windows.Forms.Label
        Me.DG_ZOOM_R2 = New System.Windows.Forms.DataGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.DG_ZOOM = New System.Windows.Forms.DataGrid
        Me.panelTHINGS = New System.Windows.Forms.Panel
        Me.pbSite = New System.Windows.Forms.PictureBox
        Me.fontPrintLegendTextB = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Map = New System.Windows.Forms.TabPage
        Me.Info = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnLaunchLabels = New System.Windows.Forms.Button
        Me.btnViewTextTable = New System.Windows.Forms.Button
        Me.lstSelGISIDs = New System.Windows.Forms.ListBox
        Me.pbSelectionLocation = New System.Windows.Forms.PictureBox
        Me.txtNoPhoto = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnSelectionFindOnMap = New System.Windows.Forms.Button
        Me.btnClearSelection2 = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnRemoveSelection2 = New System.Windows.Forms.Button
        Me.lstSelParcelIDs = New System.Windows.Forms.ListBox
        Me.txtSelCurAll = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtOWNER = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtBUILDING = New System.Windows.Forms.TextBox
        Me.txtLOT = New System.Windows.Forms.TextBox
        Me.pbHousePhoto = New System.Windows.Forms.PictureBox
        Me.comboLabelType = New System.Windows.Forms.ComboBox
        Me.btnExportTable = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnPrintRecord = New System.Windows.Forms.Button
        Me.btnPrintAllRecords = New System.Windows.Forms.Button
        Me.btnLabelsII = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnText = New System.Windows.Forms.Button
        Me.btnTable = New System.Windows.Forms.Button
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.cboSELDo = New System.Windows.Forms.ComboBox
        Me.txtSEL = New System.Windows.Forms.Label
        Me.txtHL = New System.Windows.Forms.Label
        Me.cboHLDo = New System.Windows.Forms.ComboBox
        Me.panelHL = New System.Windows.Forms.Panel
        Me.panelSEL = New System.Windows.Forms.Panel
        Me.cboSetScale = New System.Windows.Forms.ComboBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.radioBufferSEL = New System.Windows.Forms.RadioButton
        Me.radioBufferHL = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.MyPrintDocument2 = New System.Drawing.Printing.PrintDocument
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.btnExportLists = New System.Windows.Forms.Button
        Me.GroupSS = New System.Windows.Forms.GroupBox
        Me.lblSS = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtSSZip = New System.Windows.Forms.TextBox
        Me.txtSSName = New System.Windows.Forms.TextBox
        Me.GroupPS = New System.Windows.Forms.GroupBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtPSParcelID = New System.Windows.Forms.TextBox
        Me.GroupOS = New System.Windows.Forms.GroupBox
        Me.lstboxMultiOwner = New System.Windows.Forms.ListBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtOSName = New System.Windows.Forms.TextBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.ProductLogo = New System.Windows.Forms.PictureBox
        Me.logoSignPrint = New System.Windows.Forms.PictureBox
        Me.txtHeaderPrint = New System.Windows.Forms.Label
        Me.Label8Print = New System.Windows.Forms.Label
        Me.txtTitlePrint = New System.Windows.Forms.Label
        Me.panelPB1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.DG_ZOOM_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_ZOOM_L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.panelMultiFeat.SuspendLayout()
        CType(Me.DG_MULTIFEAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_TEST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_GETINFO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_HYP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_ZOOM_R2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DG_ZOOM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTHINGS.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Map.SuspendLayout()
        Me.Info.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupSS.SuspendLayout()
        Me.GroupPS.SuspendLayout()
        Me.GroupOS.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblZoomL
        '
        Me.lblZoomL.BackColor = System.Drawing.Color.Transparent
        Me.lblZoomL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoomL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblZoomL.Location = New System.Drawing.Point(8, 299)
        Me.lblZoomL.Name = "lblZoomL"
        Me.lblZoomL.Size = New System.Drawing.Size(141, 15)
        Me.lblZoomL.TabIndex = 17
        Me.lblZoomL.Text = "Select Street:"
        Me.lblZoomL.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtMeasure
        '
        Me.txtMeasure.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMeasure.AutoSize = True
        Me.txtMeasure.BackColor = System.Drawing.Color.White
        Me.txtMeasure.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMeasure.ForeColor = System.Drawing.Color.Black
        Me.txtMeasure.Location = New System.Drawing.Point(8, 458)
        Me.txtMeasure.Name = "txtMeasure"
        Me.txtMeasure.Size = New System.Drawing.Size(50, SE_ERR_NOASSOC)
        Me.txtMeasure.TabIndex = 100
        Me.txtMeasure.Text = "123"
        Me.txtMeasure.Visible = False
        '
        'pbLogo
        '
        Me.pbLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbLogo.Location = New System.Drawing.Point(9, 5)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(90, 62)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo.TabIndex = 99
        Me.pbLogo.TabStop = False
        '
        'comboPlugins
        '
        Me.comboPlugins.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboPlugins.BackColor = System.Drawing.SystemColors.Window
        Me.comboPlugins.Cursor = System.Windows.Forms.Cursors.Hand
        Me.comboPlugins.DropDownWidth = 100
        Me.comboPlugins.Enabled = False
        Me.comboPlugins.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboPlugins.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboPlugins.Location = New System.Drawing.Point(841, 34)
        Me.comboPlugins.MaxDropDownItems = 16
        Me.comboPlugins.Name = "comboPlugins"
        Me.comboPlugins.Size = New System.Drawing.Size(112, 21)
        Me.comboPlugins.TabIndex = 98
        Me.ToolTip1.SetToolTip(Me.comboPlugins, "Launch a plug-in")
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.BackColor = System.Drawing.Color.White
        Me.btnExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExport.Enabled = False
        Me.btnExport.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnExport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(SWP_SHOWWINDOW, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnExport.Location = New System.Drawing.Point(847, 618)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(SWP_SHOWWINDOW, 53)
        Me.btnExport.TabIndex = 95
        Me.btnExport.Text = "="
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.btnExport, "Export current map to image file")
        '
        'comboOpenMap
        '
        Me.comboOpenMap.BackColor = System.Drawing.SystemColors.Window
        Me.comboOpenMap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.comboOpenMap.DropDownWidth = 100
        Me.comboOpenMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboOpenMap.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboOpenMap.Location = New System.Drawing.Point(8, 84)
        Me.comboOpenMap.MaxDropDownItems = 12
        Me.comboOpenMap.Name = "comboOpenMap"
        Me.comboOpenMap.Size = New System.Drawing.Size(120, 21)
        Me.comboOpenMap.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.comboOpenMap, "Select a map to load")
        '
        'btnToolIdentify
        '
        Me.btnToolIdentify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToolIdentify.BackColor = System.Drawing.Color.Silver
        Me.btnToolIdentify.BackgroundImage = CType(resources.GetObject("btnToolIdentify.BackgroundImage"), System.Drawing.Image)
        Me.btnToolIdentify.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnToolIdentify.Enabled = False
        Me.btnToolIdentify.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToolIdentify.Location = New System.Drawing.Point(684, 34)
        Me.btnToolIdentify.Name = "btnToolIdentify"
        Me.btnToolIdentify.Size = New System.Drawing.Size(25, 25)
        Me.btnToolIdentify.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.btnToolIdentify, "Selection Tool (Click on map to select feature)")
        '
        'btnToolZoomOut
        '
        Me.btnToolZoomOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToolZoomOut.BackColor = System.Drawing.Color.Silver
        Me.btnToolZoomOut.BackgroundImage = CType(resources.GetObject("btnToolZoomOut.BackgroundImage"), System.Drawing.Image)
        Me.btnToolZoomOut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnToolZoomOut.Enabled = False
        Me.btnToolZoomOut.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToolZoomOut.Location = New System.Drawing.Point(624, 34)
        Me.btnToolZoomOut.Name = "btnToolZoomOut"
        Me.btnToolZoomOut.Size = New System.Drawing.Size(25, 25)
        Me.btnToolZoomOut.TabIndex = 90
        Me.ToolTip1.SetToolTip(Me.btnToolZoomOut, "Zoom Out Tool (Click on map)")
        '
        'btnToolZoomIn
        '
        Me.btnToolZoomIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToolZoomIn.BackColor = System.Drawing.Color.Silver
        Me.btnToolZoomIn.BackgroundImage = CType(resources.GetObject("btnToolZoomIn.BackgroundImage"), System.Drawing.Image)
        Me.btnToolZoomIn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnToolZoomIn.Enabled = False
        Me.btnToolZoomIn.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToolZoomIn.ForeColor = System.Drawing.Color.Black
        Me.btnToolZoomIn.Location = New System.Drawing.Point(594, 34)
        Me.btnToolZoomIn.Name = "btnToolZoomIn"
        Me.btnToolZoomIn.Size = New System.Drawing.Size(25, 25)
        Me.btnToolZoomIn.TabIndex = 89
        Me.ToolTip1.SetToolTip(Me.btnToolZoomIn, "Zoom In Tool (Click on map or draw box)")
        '
        'lblZoomAddress
        '
        Me.lblZoomAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblZoomAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblZoomAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoomAddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblZoomAddress.Location = New System.Drawing.Point(8, 465)
        Me.lblZoomAddress.Name = "lblZoomAddress"
        Me.lblZoomAddress.Size = New System.Drawing.Size(141, 14)
        Me.lblZoomAddress.TabIndex = 88
        Me.lblZoomAddress.Text = "Zoom To Address:"
        Me.lblZoomAddress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstAddress
        '
        Me.lstAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstAddress.BackColor = System.Drawing.SystemColors.Window
        Me.lstAddress.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstAddress.HorizontalScrollbar = True
        Me.lstAddress.Location = New System.Drawing.Point(8, 480)
        Me.lstAddress.Name = "lstAddress"
        Me.lstAddress.Size = New System.Drawing.Size(141, 108)
        Me.lstAddress.Sorted = True
        Me.lstAddress.TabIndex = 87
        Me.ToolTip1.SetToolTip(Me.lstAddress, "Select an address to zoom to")
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZoomOut.BackColor = System.Drawing.Color.Silver
        Me.btnZoomOut.BackgroundImage = CType(resources.GetObject("btnZoomOut.BackgroundImage"), System.Drawing.Image)
        Me.btnZoomOut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnZoomOut.Enabled = False
        Me.btnZoomOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZoomOut.Location = New System.Drawing.Point(873, 139)
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(78, SE_ERR_ASSOCINCOMPLETE)
        Me.btnZoomOut.TabIndex = 86
        Me.btnZoomOut.Text = "Zoom Out"
        '
        'btnEast
        '
        Me.btnEast.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEast.BackColor = System.Drawing.Color.Silver
        Me.btnEast.BackgroundImage = CType(resources.GetObject("btnEast.BackgroundImage"), System.Drawing.Image)
        Me.btnEast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEast.Enabled = False
        Me.btnEast.Font = New System.Drawing.Font("Webdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnEast.Location = New System.Drawing.Point(954, 122)
        Me.btnEast.Name = "btnEast"
        Me.btnEast.Size = New System.Drawing.Size(SE_ERR_SHARE, SE_ERR_DDEFAIL)
        Me.btnEast.TabIndex = 85
        Me.btnEast.Text = "4"
        '
        'btnWest
        '
        Me.btnWest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWest.BackColor = System.Drawing.Color.Silver
        Me.btnWest.BackgroundImage = CType(resources.GetObject("btnWest.BackgroundImage"), System.Drawing.Image)
        Me.btnWest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWest.Enabled = False
        Me.btnWest.Font = New System.Drawing.Font("Webdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnWest.Location = New System.Drawing.Point(844, 122)
        Me.btnWest.Name = "btnWest"
        Me.btnWest.Size = New System.Drawing.Size(SE_ERR_SHARE, SE_ERR_DDEFAIL)
        Me.btnWest.TabIndex = 84
        Me.btnWest.Text = "3"
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZoomIn.BackColor = System.Drawing.Color.Silver
        Me.btnZoomIn.BackgroundImage = CType(resources.GetObject("btnZoomIn.BackgroundImage"), System.Drawing.Image)
        Me.btnZoomIn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnZoomIn.Enabled = False
        Me.btnZoomIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZoomIn.Location = New System.Drawing.Point(873, 109)
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(78, SE_ERR_ASSOCINCOMPLETE)
        Me.btnZoomIn.TabIndex = 83
        Me.btnZoomIn.Text = "Zoom In"
        '
        'btnSouth
        '
        Me.btnSouth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSouth.BackColor = System.Drawing.Color.Silver
        Me.btnSouth.BackgroundImage = CType(resources.GetObject("btnSouth.BackgroundImage"), System.Drawing.Image)
        Me.btnSouth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSouth.Enabled = False
        Me.btnSouth.Font = New System.Drawing.Font("Webdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnSouth.Location = New System.Drawing.Point(898, 170)
        Me.btnSouth.Name = "btnSouth"
        Me.btnSouth.Size = New System.Drawing.Size(SE_ERR_DDEFAIL, SE_ERR_SHARE)
        Me.btnSouth.TabIndex = 82
        Me.btnSouth.Text = "6"
        '
        'btnNorth
        '
        Me.btnNorth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNorth.BackColor = System.Drawing.Color.Silver
        Me.btnNorth.BackgroundImage = CType(resources.GetObject("btnNorth.BackgroundImage"), System.Drawing.Image)
        Me.btnNorth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNorth.Enabled = False
        Me.btnNorth.Font = New System.Drawing.Font("Webdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnNorth.Location = New System.Drawing.Point(898, 79)
        Me.btnNorth.Name = "btnNorth"
        Me.btnNorth.Size = New System.Drawing.Size(SE_ERR_DDEFAIL, SE_ERR_ASSOCINCOMPLETE)
        Me.btnNorth.TabIndex = 81
        Me.btnNorth.Text = "5"
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.Silver
        Me.btnPrint.BackgroundImage = CType(resources.GetObject("btnPrint.BackgroundImage"), System.Drawing.Image)
        Me.btnPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrint.Enabled = False
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(173, 211)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(53, 23)
        Me.btnPrint.TabIndex = 80
        Me.btnPrint.Text = "Print"
        Me.btnPrint.Visible = False
        '
        'btnToolMeasure
        '
        Me.btnToolMeasure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToolMeasure.BackColor = System.Drawing.Color.Silver
        Me.btnToolMeasure.BackgroundImage = CType(resources.GetObject("btnToolMeasure.BackgroundImage"), System.Drawing.Image)
        Me.btnToolMeasure.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnToolMeasure.Enabled = False
        Me.btnToolMeasure.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToolMeasure.Location = New System.Drawing.Point(714, 34)
        Me.btnToolMeasure.Name = "btnToolMeasure"
        Me.btnToolMeasure.Size = New System.Drawing.Size(25, 25)
        Me.btnToolMeasure.TabIndex = 79
        Me.ToolTip1.SetToolTip(Me.btnToolMeasure, "Measure Tool (Click on map and drag)")
        '
        'btnToolPan
        '
        Me.btnToolPan.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToolPan.BackColor = System.Drawing.Color.Silver
        Me.btnToolPan.BackgroundImage = CType(resources.GetObject("btnToolPan.BackgroundImage"), System.Drawing.Image)
        Me.btnToolPan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnToolPan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToolPan.Location = New System.Drawing.Point(654, 34)
        Me.btnToolPan.Name = "btnToolPan"
        Me.btnToolPan.Size = New System.Drawing.Size(25, 25)
        Me.btnToolPan.TabIndex = 78
        Me.btnToolPan.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(SWP_SHOWWINDOW, Byte), Integer), CType(CType(SWP_SHOWWINDOW, Byte), Integer), CType(CType(SWP_SHOWWINDOW, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(488, 102)
        Me.TextBox1.TabIndex = 68
        Me.TextBox1.Text = ""
        Me.TextBox1.Visible = False
        Me.TextBox1.WordWrap = False
        '
        'lblZoomR
        '
        Me.lblZoomR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblZoomR.BackColor = System.Drawing.Color.Transparent
        Me.lblZoomR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoomR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblZoomR.Location = New System.Drawing.Point(841, 209)
        Me.lblZoomR.Name = "lblZoomR"
        Me.lblZoomR.Size = New System.Drawing.Size(141, 16)
        Me.lblZoomR.TabIndex = 75
        Me.lblZoomR.Text = "Select Parcel ID:"
        Me.lblZoomR.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLayers
        '
        Me.lblLayers.BackColor = System.Drawing.Color.Transparent
        Me.lblLayers.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLayers.Location = New System.Drawing.Point(8, 109)
        Me.lblLayers.Name = "lblLayers"
        Me.lblLayers.Size = New System.Drawing.Size(141, 19)
        Me.lblLayers.TabIndex = 74
        Me.lblLayers.Text = "Layers:"
        '
        'lstZoom2
        '
        Me.lstZoom2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstZoom2.BackColor = System.Drawing.SystemColors.Window
        Me.lstZoom2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstZoom2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstZoom2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstZoom2.HorizontalScrollbar = True
        Me.lstZoom2.Location = New System.Drawing.Point(841, 248)
        Me.lstZoom2.Name = "lstZoom2"
        Me.lstZoom2.Size = New System.Drawing.Size(141, 108)
        Me.lstZoom2.Sorted = True
        Me.lstZoom2.TabIndex = 71
        Me.ToolTip1.SetToolTip(Me.lstZoom2, "Zoom to parcel")
        '
        'lstStreet
        '
        Me.lstStreet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstStreet.BackColor = System.Drawing.SystemColors.Window
        Me.lstStreet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstStreet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstStreet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstStreet.HorizontalExtent = 240
        Me.lstStreet.HorizontalScrollbar = True
        Me.lstStreet.Location = New System.Drawing.Point(8, 336)
        Me.lstStreet.Name = "lstStreet"
        Me.lstStreet.Size = New System.Drawing.Size(141, 121)
        Me.lstStreet.Sorted = True
        Me.lstStreet.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.lstStreet, "Select a street name to show a list of addresses")
        '
        'lstLayers
        '
        Me.lstLayers.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lstLayers.BackColor = System.Drawing.SystemColors.Window
        Me.lstLayers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLayers.ContextMenu = Me.ContextMenu1
        Me.lstLayers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstLayers.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLayers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstLayers.HorizontalScrollbar = True
        Me.lstLayers.ItemHeight = 15
        Me.lstLayers.Location = New System.Drawing.Point(21, 0)
        Me.lstLayers.Name = "lstLayers"
        Me.lstLayers.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLayers.Size = New System.Drawing.Size(116, 780)
        Me.lstLayers.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.lstLayers, "Click to turn layers on / off")
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(722, 649)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 73
        Me.PictureBox1.TabStop = False
        '
        'txtHeader
        '
        Me.txtHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHeader.BackColor = System.Drawing.Color.Transparent
        Me.txtHeader.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtHeader.Location = New System.Drawing.Point(SWP_HIDEWINDOW, SE_ERR_DDEBUSY)
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.Size = New System.Drawing.Size(143, SE_ERR_DDEBUSY)
        Me.txtHeader.TabIndex = 72
        Me.txtHeader.Text = "MunicipalGIS"
        Me.txtHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.BackColor = System.Drawing.Color.Transparent
        Me.txtTitle.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(7, Byte), Integer), CType(CType(9, Byte), Integer))
        Me.txtTitle.Location = New System.Drawing.Point(105, 3)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(342, SE_ERR_DDEFAIL)
        Me.txtTitle.TabIndex = 76
        Me.txtTitle.Text = "Exampleton Township"
        Me.txtTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PB1
        '
        Me.PB1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB1.BackColor = System.Drawing.Color.LightSlateGray
        Me.PB1.Cursor = System.Windows.Forms.Cursors.No
        Me.PB1.Location = New System.Drawing.Point(0, 0)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(668, 494)
        Me.PB1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB1.TabIndex = 67
        Me.PB1.TabStop = False
        '
        'pbLocus
        '
        Me.pbLocus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbLocus.BackColor = System.Drawing.Color.Gainsboro
        Me.pbLocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbLocus.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbLocus.Location = New System.Drawing.Point(8, 596)
        Me.pbLocus.Name = "pbLocus"
        Me.pbLocus.Size = New System.Drawing.Size(141, 106)
        Me.pbLocus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLocus.TabIndex = 97
        Me.pbLocus.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbLocus, "This area shows your current map location in red")
        '
        'txtOutOfBounds
        '
        Me.txtOutOfBounds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutOfBounds.BackColor = System.Drawing.Color.Gray
        Me.txtOutOfBounds.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtOutOfBounds.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutOfBounds.ForeColor = System.Drawing.Color.LightCyan
        Me.txtOutOfBounds.Location = New System.Drawing.Point(-43, -8)
        Me.txtOutOfBounds.Name = "txtOutOfBounds"
        Me.txtOutOfBounds.Size = New System.Drawing.Size(141, 22)
        Me.txtOutOfBounds.TabIndex = 101
        Me.txtOutOfBounds.Text = "out of bounds"
        Me.txtOutOfBounds.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtOutOfBounds.Visible = False
        '
        'comboFactor
        '
        Me.comboFactor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboFactor.BackColor = System.Drawing.Color.Silver
        Me.comboFactor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.comboFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboFactor.ForeColor = System.Drawing.Color.Black
        Me.comboFactor.Location = New System.Drawing.Point(-26, 12)
        Me.comboFactor.MaxDropDownItems = STYLE_NORMAL
        Me.comboFactor.Name = "comboFactor"
        Me.comboFactor.Size = New System.Drawing.Size(38, 21)
        Me.comboFactor.Sorted = True
        Me.comboFactor.TabIndex = 102
        Me.comboFactor.Visible = False
        '
        'lblX
        '
        Me.lblX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblX.BackColor = System.Drawing.Color.Transparent
        Me.lblX.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX.ForeColor = System.Drawing.Color.Black
        Me.lblX.Location = New System.Drawing.Point(14, STYLE_NORMAL)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(SW_SHOWDEFAULT, 18)
        Me.lblX.TabIndex = 103
        Me.lblX.Text = "x"
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblX.Visible = False
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.BackColor = System.Drawing.Color.White
        Me.btnPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPreview.Enabled = False
        Me.btnPreview.Font = New System.Drawing.Font("Wingdings 2", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPreview.ForeColor = System.Drawing.Color.FromArgb(CType(CType(SWP_SHOWWINDOW, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPreview.Location = New System.Drawing.Point(917, 618)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(SWP_SHOWWINDOW, 53)
        Me.btnPreview.TabIndex = 104
        Me.btnPreview.Text = "6"
        Me.btnPreview.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.btnPreview, "Print a map")
        '
        'btnSetup
        '
        Me.btnSetup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetup.BackColor = System.Drawing.Color.Silver
        Me.btnSetup.BackgroundImage = CType(resources.GetObject("btnSetup.BackgroundImage"), System.Drawing.Image)
        Me.btnSetup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetup.Location = New System.Drawing.Point(-289, -25)
        Me.btnSetup.Name = "btnSetup"
        Me.btnSetup.Size = New System.Drawing.Size(219, 25)
        Me.btnSetup.TabIndex = 105
        Me.btnSetup.Text = "Page Setup"
        Me.btnSetup.Visible = False
        '
        'lblLoadMap
        '
        Me.lblLoadMap.BackColor = System.Drawing.Color.Transparent
        Me.lblLoadMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadMap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLoadMap.Location = New System.Drawing.Point(8, 69)
        Me.lblLoadMap.Name = "lblLoadMap"
        Me.lblLoadMap.Size = New System.Drawing.Size(56, 14)
        Me.lblLoadMap.TabIndex = 120
        Me.lblLoadMap.Text = "Maps:"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'lblPlugin
        '
        Me.lblPlugin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPlugin.BackColor = System.Drawing.Color.Transparent
        Me.lblPlugin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlugin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPlugin.Location = New System.Drawing.Point(841, 16)
        Me.lblPlugin.Name = "lblPlugin"
        Me.lblPlugin.Size = New System.Drawing.Size(72, 14)
        Me.lblPlugin.TabIndex = 121
        Me.lblPlugin.Text = "Plug-ins:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Aqua
        Me.Panel1.Location = New System.Drawing.Point(592, SE_ERR_DLLNOTFOUND)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
