Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapConfig2))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.NOTUSED_1 = New System.Windows.Forms.GroupBox
        Me.lblImageType = New System.Windows.Forms.Label
        Me.comboImageType = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCustomProjection = New System.Windows.Forms.Button
        Me.comboProjections = New System.Windows.Forms.ComboBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lstMaps = New System.Windows.Forms.ListBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnRename = New System.Windows.Forms.Button
        Me.btnDeleteMap = New System.Windows.Forms.Button
        Me.C_comboDefaultMap = New System.Windows.Forms.ComboBox
        Me.C_txtDefaultMap = New System.Windows.Forms.Label
        Me.txtheader = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.btnNetworkMapDir = New System.Windows.Forms.Button
        Me.txtNetworkMapDir = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.lblMapName = New System.Windows.Forms.Label
        Me.lblCurMap = New System.Windows.Forms.Label
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.NOTUSED_3 = New System.Windows.Forms.GroupBox
        Me.lstRasters = New System.Windows.Forms.ListBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.txtAddLayerLayerName = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.lstLayerOrder = New System.Windows.Forms.ListBox
        Me.btnRenameLayer = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnRemoveLayer = New System.Windows.Forms.Button
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.lstShapefiles = New System.Windows.Forms.ListBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.btnChangeDir = New System.Windows.Forms.Button
        Me.txtCurDataDir = New System.Windows.Forms.TextBox
        Me.btnLayersApply = New System.Windows.Forms.Button
        Me.Label38 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnAddLayerAdd = New System.Windows.Forms.Button
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.comboLayers = New System.Windows.Forms.ComboBox
        Me.btnLayerSave = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.chkLaySelect = New System.Windows.Forms.CheckBox
        Me.btnLyrSetMinScale = New System.Windows.Forms.Button
        Me.btnLyrSetMaxScale = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtLyrMaxScale = New System.Windows.Forms.TextBox
        Me.txtLyrMinScale = New System.Windows.Forms.TextBox
        Me.lblTransparency = New System.Windows.Forms.Label
        Me.comboLyrProjection = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnLyrSetTransparency = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtLyrTransparency = New System.Windows.Forms.TextBox
        Me.chkLayerOn = New System.Windows.Forms.CheckBox
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.lblFilter2 = New System.Windows.Forms.Label
        Me.comboMultiSymbols = New System.Windows.Forms.ComboBox
        Me.btnDeleteSymbol = New System.Windows.Forms.Button
        Me.btnAddSymbol = New System.Windows.Forms.Button
        Me.chkAnnotation = New System.Windows.Forms.CheckBox
        Me.panelOverlayColor = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.panelLyrSymbolOutlineColor = New System.Windows.Forms.Panel
        Me.btnChooseOutlineColor = New System.Windows.Forms.Button
        Me.lblOutlineColor = New System.Windows.Forms.Label
        Me.comboLyrOverlaySize = New System.Windows.Forms.ComboBox
        Me.comboOverlaySymbol = New System.Windows.Forms.ComboBox
        Me.panelLyrColor = New System.Windows.Forms.Panel
        Me.btnLyrColor = New System.Windows.Forms.Button
        Me.lblColor = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.comboSymbolSize = New System.Windows.Forms.ComboBox
        Me.comboLyrSymbol = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnLyrOverlayColor = New System.Windows.Forms.Button
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.chkForceLabels = New System.Windows.Forms.CheckBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtBufferAll = New System.Windows.Forms.TextBox
        Me.lblFont = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.comboShadowSize = New System.Windows.Forms.ComboBox
        Me.Button12 = New System.Windows.Forms.Button
        Me.btnLyrLabelSetMaxScale = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.C_txtListBoxes = New System.Windows.Forms.Label
        Me.txtBufferSame = New System.Windows.Forms.TextBox
        Me.txtLyrLabelMaxScale = New System.Windows.Forms.TextBox
        Me.panelLyrLabelColor = New System.Windows.Forms.Panel
        Me.txtLyrLabelMinScale = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnLyrLabelColor = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.comboLyrLabelField = New System.Windows.Forms.ComboBox
        Me.comboLyrLabelSize = New System.Windows.Forms.ComboBox
        Me.comboLyrLabelFont = New System.Windows.Forms.ComboBox
        Me.comboLyrLabelPosition = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.btnLyrLabelSetMinScale = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.panelLyrLabelShadowColor = New System.Windows.Forms.Panel
        Me.TabPage12 = New System.Windows.Forms.TabPage
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.comboLyrHyp = New System.Windows.Forms.ComboBox
        Me.TabPage13 = New System.Windows.Forms.TabPage
        Me.txtNoticeJ = New System.Windows.Forms.Label
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.comboTableJoinField2 = New System.Windows.Forms.ComboBox
        Me.txtJoinTable2 = New System.Windows.Forms.TextBox
        Me.btnOpenTable2 = New System.Windows.Forms.Button
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.ComboLyrJoin2 = New System.Windows.Forms.ComboBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.comboTableJoinField = New System.Windows.Forms.ComboBox
        Me.txtJoinTable = New System.Windows.Forms.TextBox
        Me.btnOpenTable = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.comboLyrJoin = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblSelectLayer = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.cboLJF = New System.Windows.Forms.ComboBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.C_lbl_3 = New System.Windows.Forms.Label
        Me.C_comboAZlayer = New System.Windows.Forms.ComboBox
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.cboTJF = New System.Windows.Forms.ComboBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.txtJT = New System.Windows.Forms.TextBox
        Me.btnOTB = New System.Windows.Forms.Button
        Me.Label71 = New System.Windows.Forms.Label
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.C_comboAZstreet = New System.Windows.Forms.ComboBox
        Me.C_lbl_5 = New System.Windows.Forms.Label
        Me.C_comboAddressField = New System.Windows.Forms.ComboBox
        Me.C_lbl_2 = New System.Windows.Forms.Label
        Me.C_comboRZfield = New System.Windows.Forms.ComboBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.C_comboRZfield2 = New System.Windows.Forms.ComboBox
        Me.C_lbl_4 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.btnApplyZooms = New System.Windows.Forms.Button
        Me.NOTUSED_5 = New System.Windows.Forms.GroupBox
        Me.C_txtLZlabel = New System.Windows.Forms.Label
        Me.C_txtLZ = New System.Windows.Forms.TextBox
        Me.C_txtLZlabel2 = New System.Windows.Forms.Label
        Me.C_txtLZ2 = New System.Windows.Forms.TextBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.C_txtRZlabel = New System.Windows.Forms.Label
        Me.C_txtRZ = New System.Windows.Forms.TextBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.C_txtRZ2 = New System.Windows.Forms.TextBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.radDouble = New System.Windows.Forms.RadioButton
        Me.radSingle = New System.Windows.Forms.RadioButton
        Me.C_lbl_1 = New System.Windows.Forms.Label
        Me.C_comboRZlayer = New System.Windows.Forms.ComboBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.C_comboRZlayer2 = New System.Windows.Forms.ComboBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.hatchBF = New System.Windows.Forms.ComboBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.hatchB = New System.Windows.Forms.ComboBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.hatchSEL = New System.Windows.Forms.ComboBox
        Me.Button18 = New System.Windows.Forms.Button
        Me.Label80 = New System.Windows.Forms.Label
        Me.cpanelBF = New System.Windows.Forms.Panel
        Me.Button20 = New System.Windows.Forms.Button
        Me.cpanelB = New System.Windows.Forms.Panel
        Me.Button19 = New System.Windows.Forms.Button
        Me.cpanelSEL = New System.Windows.Forms.Panel
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.cpanelGI = New System.Windows.Forms.Panel
        Me.Button17 = New System.Windows.Forms.Button
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.hatchGI = New System.Windows.Forms.ComboBox
        Me.C_txtBrowserTitle = New System.Windows.Forms.TextBox
        Me.C_txtTitle = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.NOTUSED_2 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.C_radioCOLOR = New System.Windows.Forms.RadioButton
        Me.C_radioTILED = New System.Windows.Forms.RadioButton
        Me.C_radioFULL = New System.Windows.Forms.RadioButton
        Me.C_btnColor = New System.Windows.Forms.Button
        Me.C_comboTiledSelect = New System.Windows.Forms.ComboBox
        Me.C_comboFullScreenSelect = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.C_btnListColor = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.C_btnForTextColor = New System.Windows.Forms.Button
        Me.C_txtTextColor = New System.Windows.Forms.Label
        Me.C_btnTextColor = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.C_btnSetPassword = New System.Windows.Forms.Button
        Me.C_chkPasswordProtect = New System.Windows.Forms.CheckBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.TabControl4 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.Button16 = New System.Windows.Forms.Button
        Me.Label40 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label69 = New System.Windows.Forms.Label
        Me.lblMapUnits = New System.Windows.Forms.Label
        Me.comboMapUnits = New System.Windows.Forms.ComboBox
        Me.lblBackColor = New System.Windows.Forms.Label
        Me.panelBackColor = New System.Windows.Forms.Panel
        Me.btnBackgroundColor = New System.Windows.Forms.Button
        Me.GB_SetExtent = New System.Windows.Forms.GroupBox
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.Button13 = New System.Windows.Forms.Button
        Me.lblYmaxFULL = New System.Windows.Forms.Label
        Me.pbFull = New System.Windows.Forms.PictureBox
        Me.lblXmaxFULL = New System.Windows.Forms.Label
        Me.lblXminFULL = New System.Windows.Forms.Label
        Me.lblYminFULL = New System.Windows.Forms.Label
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.lblXmax = New System.Windows.Forms.Label
        Me.lblXmin = New System.Windows.Forms.Label
        Me.lblYmin = New System.Windows.Forms.Label
        Me.lblYmax = New System.Windows.Forms.Label
        Me.pbCurrent = New System.Windows.Forms.PictureBox
        Me.btnSetExtent = New System.Windows.Forms.Button
        Me.btnExtentClose = New System.Windows.Forms.Button
        Me.GB_ScaleBar = New System.Windows.Forms.GroupBox
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.comboScaleType = New System.Windows.Forms.ComboBox
        Me.comboScaleBarLocation = New System.Windows.Forms.ComboBox
        Me.comboScaleBarUnits = New System.Windows.Forms.ComboBox
        Me.comboScaleBarIntervals = New System.Windows.Forms.ComboBox
        Me.lblScaleType = New System.Windows.Forms.Label
        Me.lblScaleBarIntervals = New System.Windows.Forms.Label
        Me.lblScaleBarLocation = New System.Windows.Forms.Label
        Me.lblScaleBarUnits = New System.Windows.Forms.Label
        Me.btnScaleBarApply = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblScalebarTextSize = New System.Windows.Forms.Label
        Me.comboScalebarTextSize = New System.Windows.Forms.ComboBox
        Me.lblScalebarTextColor = New System.Windows.Forms.Label
        Me.panelScalebarTextColor = New System.Windows.Forms.Panel
        Me.btnScalebarTextColor = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblScaleBarColor = New System.Windows.Forms.Label
        Me.panelScaleBarColor = New System.Windows.Forms.Panel
        Me.btnScaleBarColor = New System.Windows.Forms.Button
        Me.txtScalebarOutlineColor = New System.Windows.Forms.Label
        Me.panelScalebarOutlineColor = New System.Windows.Forms.Panel
        Me.btnScaleBarOutlineColor = New System.Windows.Forms.Button
        Me.chkScaleBarTransparent = New System.Windows.Forms.CheckBox
        Me.lblScaleBackgroundColor = New System.Windows.Forms.Label
        Me.panelScalebarBackgroundColor = New System.Windows.Forms.Panel
        Me.btnScalebarBackgroundColor = New System.Windows.Forms.Button
        Me.chkScaleBarVisible = New System.Windows.Forms.CheckBox
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.radioKioskOff = New System.Windows.Forms.RadioButton
        Me.radioKioskOn = New System.Windows.Forms.RadioButton
        Me.chkPMBHideOpenMap = New System.Windows.Forms.CheckBox
        Me.chkPMBHidePlugins = New System.Windows.Forms.CheckBox
        Me.chkPMBShutdown = New System.Windows.Forms.CheckBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.txtPMBtime = New System.Windows.Forms.TextBox
        Me.chkPMBtimer = New System.Windows.Forms.CheckBox
        Me.Button14 = New System.Windows.Forms.Button
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtPMBprice = New System.Windows.Forms.TextBox
        Me.chkPMBAllowPrinting = New System.Windows.Forms.CheckBox
        Me.chkPMBPrintInfo = New System.Windows.Forms.CheckBox
        Me.Button15 = New System.Windows.Forms.Button
        Me.txtPMBmessage = New System.Windows.Forms.TextBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.NOTUSED_4 = New System.Windows.Forms.GroupBox
        Me.chkPMBHideExport = New System.Windows.Forms.CheckBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboMaps = New System.Windows.Forms.ComboBox
        Me.TabPage1.SuspendLayout()
        Me.NOTUSED_1.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.NOTUSED_3.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.NOTUSED_5.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.NOTUSED_2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GB_SetExtent.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GB_ScaleBar.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.NOTUSED_4.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(16, 344)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(288, 192)
        Me.GroupBox4.TabIndex = 345
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Colors"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.White
        Me.Label32.Location = New System.Drawing.Point(16, 392)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(288, 16)
        Me.Label32.TabIndex = 377
        Me.Label32.Text = ".../MuncipalGIS/Background/Tile/"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.White
        Me.Label31.Location = New System.Drawing.Point(16, 376)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(288, 16)
        Me.Label31.TabIndex = 376
        Me.Label31.Text = "Or by placing .bmp images in:"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(16, 352)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(288, 16)
        Me.Label30.TabIndex = 375
        Me.Label30.Text = ".../MuncipalGIS/Backgrounds/Full/"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(16, 336)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(288, 16)
        Me.Label29.TabIndex = 374
        Me.Label29.Text = "Add your own pictures by placing .jpg images in:"
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(16, 416)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(288, 128)
        Me.GroupBox8.TabIndex = 373
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Background"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.NOTUSED_1)
        Me.TabPage1.Controls.Add(Me.GroupBox14)
        Me.TabPage1.Controls.Add(Me.txtheader)
        Me.TabPage1.Controls.Add(Me.PictureBox5)
        Me.TabPage1.Controls.Add(Me.btnNetworkMapDir)
        Me.TabPage1.Controls.Add(Me.txtNetworkMapDir)
        Me.TabPage1.Controls.Add(Me.Label48)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(560, 398)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Maps"
        '
        'NOTUSED_1
        '
        Me.NOTUSED_1.Controls.Add(Me.lblImageType)
        Me.NOTUSED_1.Controls.Add(Me.comboImageType)
        Me.NOTUSED_1.Controls.Add(Me.Label1)
        Me.NOTUSED_1.Controls.Add(Me.btnCustomProjection)
        Me.NOTUSED_1.Controls.Add(Me.comboProjections)
        Me.NOTUSED_1.Location = New System.Drawing.Point(640, 32)
        Me.NOTUSED_1.Name = "NOTUSED_1"
        Me.NOTUSED_1.Size = New System.Drawing.Size(192, 120)
        Me.NOTUSED_1.TabIndex = 398
        Me.NOTUSED_1.TabStop = False
        Me.NOTUSED_1.Text = "NOTUSED_1"
        '
        'lblImageType
        '
        Me.lblImageType.BackColor = System.Drawing.Color.Transparent
        Me.lblImageType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImageType.ForeColor = System.Drawing.Color.Black
        Me.lblImageType.Location = New System.Drawing.Point(0, 48)
        Me.lblImageType.Name = "lblImageType"
        Me.lblImageType.Size = New System.Drawing.Size(88, 16)
        Me.lblImageType.TabIndex = 376
        Me.lblImageType.Text = "Image Type:"
        Me.lblImageType.Visible = False
        '
        'comboImageType
        '
        Me.comboImageType.BackColor = System.Drawing.SystemColors.ControlLight
        Me.comboImageType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboImageType.ItemHeight = 13
        Me.comboImageType.Location = New System.Drawing.Point(16, 72)
        Me.comboImageType.Name = "comboImageType"
        Me.comboImageType.Size = New System.Drawing.Size(96, 21)
        Me.comboImageType.TabIndex = 375
        Me.comboImageType.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(56, 224)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 372
        Me.Label1.Text = "Projection:"
        Me.Label1.Visible = False
        '
        'btnCustomProjection
        '
        Me.btnCustomProjection.BackColor = System.Drawing.SystemColors.Control
        Me.btnCustomProjection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustomProjection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCustomProjection.Location = New System.Drawing.Point(240, 272)
        Me.btnCustomProjection.Name = "btnCustomProjection"
        Me.btnCustomProjection.Size = New System.Drawing.Size(104, 23)
        Me.btnCustomProjection.TabIndex = 373
        Me.btnCustomProjection.Text = "Custom"
        '
        'comboProjections
        '
        Me.comboProjections.BackColor = System.Drawing.SystemColors.ControlLight
        Me.comboProjections.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboProjections.ItemHeight = 13
        Me.comboProjections.Location = New System.Drawing.Point(80, 248)
        Me.comboProjections.MaxDropDownItems = 16
        Me.comboProjections.Name = "comboProjections"
        Me.comboProjections.Size = New System.Drawing.Size(264, 21)
        Me.comboProjections.TabIndex = 371
        Me.comboProjections.Visible = False
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label3)
        Me.GroupBox14.Controls.Add(Me.lstMaps)
        Me.GroupBox14.Controls.Add(Me.Button2)
        Me.GroupBox14.Controls.Add(Me.btnRename)
        Me.GroupBox14.Controls.Add(Me.btnDeleteMap)
        Me.GroupBox14.Controls.Add(Me.C_comboDefaultMap)
        Me.GroupBox14.Controls.Add(Me.C_txtDefaultMap)
        Me.GroupBox14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox14.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox14.Location = New System.Drawing.Point(16, 32)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(344, 176)
        Me.GroupBox14.TabIndex = 396
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Add / Remove Maps:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(128, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 20)
        Me.Label3.TabIndex = 397
        Me.Label3.Text = "* denotes map in network directory"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Visible = False
        '
        'lstMaps
        '
        Me.lstMaps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMaps.Location = New System.Drawing.Point(168, 24)
        Me.lstMaps.Name = "lstMaps"
        Me.lstMaps.Size = New System.Drawing.Size(160, 82)
        Me.lstMaps.TabIndex = 392
        Me.ToolTip1.SetToolTip(Me.lstMaps, "This is a list of maps in the current map directory")
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(16, 24)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(136, 22)
        Me.Button2.TabIndex = 390
        Me.Button2.Text = "Create New Map"
        Me.ToolTip1.SetToolTip(Me.Button2, "Create a new map")
        '
        'btnRename
        '
        Me.btnRename.BackColor = System.Drawing.SystemColors.Control
        Me.btnRename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRename.ForeColor = System.Drawing.Color.Black
        Me.btnRename.Location = New System.Drawing.Point(16, 52)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(136, 22)
        Me.btnRename.TabIndex = 373
        Me.btnRename.Text = "Rename Map"
        Me.ToolTip1.SetToolTip(Me.btnRename, "Rename an existing map")
        '
        'btnDeleteMap
        '
        Me.btnDeleteMap.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteMap.ForeColor = System.Drawing.Color.Black
        Me.btnDeleteMap.Location = New System.Drawing.Point(16, 80)
        Me.btnDeleteMap.Name = "btnDeleteMap"
        Me.btnDeleteMap.Size = New System.Drawing.Size(136, 22)
        Me.btnDeleteMap.TabIndex = 391
        Me.btnDeleteMap.Text = "Delete Map"
        Me.ToolTip1.SetToolTip(Me.btnDeleteMap, "Delete an existing map")
        '
        'C_comboDefaultMap
        '
        Me.C_comboDefaultMap.BackColor = System.Drawing.SystemColors.Window
        Me.C_comboDefaultMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_comboDefaultMap.ItemHeight = 13
        Me.C_comboDefaultMap.Location = New System.Drawing.Point(168, 112)
        Me.C_comboDefaultMap.Name = "C_comboDefaultMap"
        Me.C_comboDefaultMap.Size = New System.Drawing.Size(160, 21)
        Me.C_comboDefaultMap.TabIndex = 380
        Me.C_comboDefaultMap.Text = "NONE"
        Me.ToolTip1.SetToolTip(Me.C_comboDefaultMap, "Choose a map to open when the browser loads")
        '
        'C_txtDefaultMap
        '
        Me.C_txtDefaultMap.BackColor = System.Drawing.Color.Transparent
        Me.C_txtDefaultMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_txtDefaultMap.ForeColor = System.Drawing.Color.Black
        Me.C_txtDefaultMap.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.C_txtDefaultMap.Location = New System.Drawing.Point(52, 116)
        Me.C_txtDefaultMap.Name = "C_txtDefaultMap"
        Me.C_txtDefaultMap.Size = New System.Drawing.Size(96, 16)
        Me.C_txtDefaultMap.TabIndex = 381
        Me.C_txtDefaultMap.Text = "Default Map:"
        Me.C_txtDefaultMap.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.C_txtDefaultMap, "Choose a map to open when the browser loads")
        '
        'txtheader
        '
        Me.txtheader.BackColor = System.Drawing.Color.Transparent
        Me.txtheader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtheader.ForeColor = System.Drawing.Color.Black
        Me.txtheader.Location = New System.Drawing.Point(8, 8)
        Me.txtheader.Name = "txtheader"
        Me.txtheader.Size = New System.Drawing.Size(160, 16)
        Me.txtheader.TabIndex = 363
        Me.txtheader.Text = "Manage Maps"
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(512, 8)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(38, 52)
        Me.PictureBox5.TabIndex = 393
        Me.PictureBox5.TabStop = False
        '
        'btnNetworkMapDir
        '
        Me.btnNetworkMapDir.BackColor = System.Drawing.SystemColors.Control
        Me.btnNetworkMapDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNetworkMapDir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNetworkMapDir.Location = New System.Drawing.Point(440, 248)
        Me.btnNetworkMapDir.Name = "btnNetworkMapDir"
        Me.btnNetworkMapDir.Size = New System.Drawing.Size(64, 22)
        Me.btnNetworkMapDir.TabIndex = 395
        Me.btnNetworkMapDir.Text = "Change"
        Me.ToolTip1.SetToolTip(Me.btnNetworkMapDir, "This is the directory where maps are stored")
        Me.btnNetworkMapDir.Visible = False
        '
        'txtNetworkMapDir
        '
        Me.txtNetworkMapDir.BackColor = System.Drawing.SystemColors.Window
        Me.txtNetworkMapDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetworkMapDir.Location = New System.Drawing.Point(24, 248)
        Me.txtNetworkMapDir.Name = "txtNetworkMapDir"
        Me.txtNetworkMapDir.ReadOnly = True
        Me.txtNetworkMapDir.Size = New System.Drawing.Size(408, 20)
        Me.txtNetworkMapDir.TabIndex = 396
        Me.txtNetworkMapDir.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtNetworkMapDir, "This is the directory where maps are stored")
        Me.txtNetworkMapDir.Visible = False
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Black
        Me.Label48.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label48.Location = New System.Drawing.Point(24, 224)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(172, 16)
        Me.Label48.TabIndex = 394
        Me.Label48.Text = "Network map directory:"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.Label48, "This is the directory where maps are stored")
        Me.Label48.Visible = False
        '
        'lblMapName
        '
        Me.lblMapName.BackColor = System.Drawing.Color.Transparent
        Me.lblMapName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMapName.ForeColor = System.Drawing.Color.Blue
        Me.lblMapName.Location = New System.Drawing.Point(284, 4)
        Me.lblMapName.Name = "lblMapName"
        Me.lblMapName.Size = New System.Drawing.Size(124, 24)
        Me.lblMapName.TabIndex = 374
        Me.lblMapName.Text = "current map name"
        Me.lblMapName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMapName.Visible = False
        '
        'lblCurMap
        '
        Me.lblCurMap.BackColor = System.Drawing.Color.Transparent
        Me.lblCurMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurMap.ForeColor = System.Drawing.Color.Black
        Me.lblCurMap.Location = New System.Drawing.Point(40, 48)
        Me.lblCurMap.Name = "lblCurMap"
        Me.lblCurMap.Size = New System.Drawing.Size(48, 16)
        Me.lblCurMap.TabIndex = 364
        Me.lblCurMap.Text = "for:"
        Me.lblCurMap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage8
        '
        Me.TabPage8.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage8.Controls.Add(Me.NOTUSED_3)
        Me.TabPage8.Controls.Add(Me.GroupBox16)
        Me.TabPage8.Controls.Add(Me.GroupBox9)
        Me.TabPage8.Controls.Add(Me.Label33)
        Me.TabPage8.Controls.Add(Me.btnChangeDir)
        Me.TabPage8.Controls.Add(Me.txtCurDataDir)
        Me.TabPage8.Controls.Add(Me.btnLayersApply)
        Me.TabPage8.Controls.Add(Me.Label38)
        Me.TabPage8.Controls.Add(Me.PictureBox1)
        Me.TabPage8.Controls.Add(Me.btnAddLayerAdd)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(560, 398)
        Me.TabPage8.TabIndex = 2
        Me.TabPage8.Text = "Data"
        '
        'NOTUSED_3
        '
        Me.NOTUSED_3.Controls.Add(Me.lstRasters)
        Me.NOTUSED_3.Controls.Add(Me.Label67)
        Me.NOTUSED_3.Controls.Add(Me.txtAddLayerLayerName)
        Me.NOTUSED_3.Controls.Add(Me.Label39)
        Me.NOTUSED_3.Controls.Add(Me.Button7)
        Me.NOTUSED_3.Controls.Add(Me.Button6)
        Me.NOTUSED_3.Enabled = False
        Me.NOTUSED_3.Location = New System.Drawing.Point(552, 64)
        Me.NOTUSED_3.Name = "NOTUSED_3"
        Me.NOTUSED_3.Size = New System.Drawing.Size(248, 192)
        Me.NOTUSED_3.TabIndex = 396
        Me.NOTUSED_3.TabStop = False
        Me.NOTUSED_3.Text = "GroupBox21"
        Me.NOTUSED_3.Visible = False
        '
        'lstRasters
        '
        Me.lstRasters.BackColor = System.Drawing.SystemColors.Window
        Me.lstRasters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstRasters.HorizontalScrollbar = True
        Me.lstRasters.ItemHeight = 15
        Me.lstRasters.Location = New System.Drawing.Point(0, 72)
        Me.lstRasters.Name = "lstRasters"
        Me.lstRasters.Size = New System.Drawing.Size(176, 109)
        Me.lstRasters.TabIndex = 386
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Black
        Me.Label67.Location = New System.Drawing.Point(32, 48)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(176, 16)
        Me.Label67.TabIndex = 387
        Me.Label67.Text = "Available Image Files:"
        '
        'txtAddLayerLayerName
        '
        Me.txtAddLayerLayerName.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddLayerLayerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddLayerLayerName.Location = New System.Drawing.Point(56, 40)
        Me.txtAddLayerLayerName.Name = "txtAddLayerLayerName"
        Me.txtAddLayerLayerName.Size = New System.Drawing.Size(176, 21)
        Me.txtAddLayerLayerName.TabIndex = 378
        Me.txtAddLayerLayerName.Text = ""
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(48, 16)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(168, 16)
        Me.Label39.TabIndex = 382
        Me.Label39.Text = "Layer will be named:"
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Button7.BackgroundImage = CType(resources.GetObject("Button7.BackgroundImage"), System.Drawing.Image)
        Me.Button7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(136, 120)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(144, 24)
        Me.Button7.TabIndex = 376
        Me.Button7.Text = "Add Layer"
        Me.Button7.Visible = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.SystemColors.Control
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button6.Location = New System.Drawing.Point(-8, 32)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(80, 20)
        Me.Button6.TabIndex = 374
        Me.Button6.Text = "Delete"
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox16.Controls.Add(Me.lstLayerOrder)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub
End Class
