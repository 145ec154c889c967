Partial Class frmQueryTool
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents comboLayer As System.Windows.Forms.ComboBox
    Friend WithEvents comboField As System.Windows.Forms.ComboBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents radioLess As System.Windows.Forms.RadioButton
    Friend WithEvents radioGreater As System.Windows.Forms.RadioButton
    Friend WithEvents radioContains As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DG_ALL As System.Windows.Forms.DataGrid
    Friend WithEvents radioEquals As System.Windows.Forms.RadioButton
    Friend WithEvents txtOwnString As System.Windows.Forms.TextBox
    Friend WithEvents lstValues As System.Windows.Forms.ListBox
    Friend WithEvents radioOR As System.Windows.Forms.RadioButton
    Friend WithEvents radioAND As System.Windows.Forms.RadioButton
    Friend WithEvents DG_QUERYOUT As System.Windows.Forms.DataGrid
    Friend WithEvents lstQuery As System.Windows.Forms.ListBox
    Friend WithEvents btnZoomTo As System.Windows.Forms.Button
    Friend WithEvents btnExportShape As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNewQuery As System.Windows.Forms.Button
    Friend WithEvents btnApplyQuery As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnClearPrev As System.Windows.Forms.Button
    Friend WithEvents comboPrev As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddToQuery As System.Windows.Forms.Button
    Friend WithEvents radNotEqual As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExportTable As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmQueryTool))
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DG_ALL = New System.Windows.Forms.DataGrid()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.radioLess = New System.Windows.Forms.RadioButton()
        Me.radNotEqual = New System.Windows.Forms.RadioButton()
        Me.btnAddToQuery = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radioOR = New System.Windows.Forms.RadioButton()
        Me.radioAND = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtOwnString = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lstValues = New System.Windows.Forms.ListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.radioGreater = New System.Windows.Forms.RadioButton()
        Me.radioContains = New System.Windows.Forms.RadioButton()
        Me.radioEquals = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.comboField = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.comboLayer = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnZoomTo = New System.Windows.Forms.Button()
        Me.btnExportShape = New System.Windows.Forms.Button()
        Me.btnExportTable = New System.Windows.Forms.Button()
        Me.DG_QUERYOUT = New System.Windows.Forms.DataGrid()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnNewQuery = New System.Windows.Forms.Button()
        Me.btnApplyQuery = New System.Windows.Forms.Button()
        Me.lstQuery = New System.Windows.Forms.ListBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnClearPrev = New System.Windows.Forms.Button()
        Me.comboPrev = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        CType(Me.DG_ALL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DG_QUERYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        'btnHelp
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackColor = System.Drawing.Color.Silver
        Me.btnHelp.BackgroundImage = CType(resources.GetObject("btnHelp.BackgroundImage"), System.Drawing.Image)
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(232, -176)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(32, 41)
        Me.btnHelp.TabIndex = 165
        Me.btnHelp.Text = "?"
        Me.btnHelp.Visible = False
        'Timer1
        Me.Timer1.Interval = 400
        'DG_ALL
        Me.DG_ALL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DG_ALL.CaptionBackColor = System.Drawing.Color.Gray
        Me.DG_ALL.CaptionForeColor = System.Drawing.Color.WhiteSmoke
        Me.DG_ALL.DataMember = ""
        Me.DG_ALL.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DG_ALL.Location = New System.Drawing.Point(568, 40)
        Me.DG_ALL.Name = "DG_ALL"
        Me.DG_ALL.Size = New System.Drawing.Size(0, 0)
        Me.DG_ALL.TabIndex = 174
        Me.DG_ALL.Visible = False
        'Label3
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(312, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 16)
        Me.Label3.TabIndex = 175
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        'GroupBox3
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.radioLess)
        Me.GroupBox3.Controls.Add(Me.radNotEqual)
        Me.GroupBox3.Controls.Add(Me.btnAddToQuery)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtOwnString)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.lstValues)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.radioGreater)
        Me.GroupBox3.Controls.Add(Me.radioContains)
        Me.GroupBox3.Controls.Add(Me.radioEquals)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.comboField)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.comboLayer)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(184, 496)
        Me.GroupBox3.TabIndex = 181
        Me.GroupBox3.TabStop = False
        'radioLess
        Me.radioLess.BackColor = System.Drawing.Color.Transparent
        Me.radioLess.Cursor = System.Windows.Forms.Cursors.Hand
        Me.radioLess.Enabled = False
        Me.radioLess.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioLess.ForeColor = System.Drawing.Color.Black
        Me.radioLess.Location = New System.Drawing.Point(96, 164)
        Me.radioLess.Name = "radioLess"
        Me.radioLess.Size = New System.Drawing.Size(104, 16)
        Me.radioLess.TabIndex = 190
        Me.radioLess.Text = "Less Than"
        'radNotEqual
        Me.radNotEqual.BackColor = System.Drawing.Color.Transparent
        Me.radNotEqual.Cursor = System.Windows.Forms.Cursors.Hand
        Me.radNotEqual.Enabled = False
        Me.radNotEqual.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radNotEqual.ForeColor = System.Drawing.Color.Black
        Me.radNotEqual.Location = New System.Drawing.Point(96, 144)
        Me.radNotEqual.Name = "radNotEqual"
        Me.radNotEqual.Size = New System.Drawing.Size(88, 16)
        Me.radNotEqual.TabIndex = 198
        Me.radNotEqual.Text = "Not Equal To"
        'btnAddToQuery
        Me.btnAddToQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddToQuery.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddToQuery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddToQuery.Enabled = False
        Me.btnAddToQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddToQuery.Location = New System.Drawing.Point(8, 464)
        Me.btnAddToQuery.Name = "btnAddToQuery"
        Me.btnAddToQuery.Size = New System.Drawing.Size(168, 27)
        Me.btnAddToQuery.TabIndex = 197
        Me.btnAddToQuery.Text = "Add To Query  >>>>"
        'GroupBox1
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.radioOR)
        Me.GroupBox1.Controls.Add(Me.radioAND)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(8, 412)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(168, 40)
        Me.GroupBox1.TabIndex = 196
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Combine values as:"
        'radioOR
        Me.radioOR.Checked = True
        Me.radioOR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.radioOR.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioOR.ForeColor = System.Drawing.Color.Black
        Me.radioOR.Location = New System.Drawing.Point(92, 16)
        Me.radioOR.Name = "radioOR"
        Me.radioOR.Size = New System.Drawing.Size(48, 16)
        Me.radioOR.TabIndex = 160
        Me.radioOR.TabStop = True
        Me.radioOR.Text = "OR"
        'radioAND
        Me.radioAND.Cursor = System.Windows.Forms.Cursors.Hand
        Me.radioAND.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioAND.ForeColor = System.Drawing.Color.Black
        Me.radioAND.Location = New System.Drawing.Point(20, 16)
        Me.radioAND.Name = "radioAND"
        Me.radioAND.Size = New System.Drawing.Size(56, 16)
        Me.radioAND.TabIndex = 159
        Me.radioAND.Text = "AND"
        'Label6
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(8, 232)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(168, 16)
        Me.Label6.TabIndex = 195
        Me.Label6.Text = "Or enter your own:"
        'txtOwnString
        Me.txtOwnString.BackColor = System.Drawing.Color.White
        Me.txtOwnString.Enabled = False
        Me.txtOwnString.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwnString.Location = New System.Drawing.Point(8, 248)
        Me.txtOwnString.Name = "txtOwnString"
        Me.txtOwnString.Size = New System.Drawing.Size(112, 20)
        Me.txtOwnString.TabIndex = 194
        Me.txtOwnString.Text = ""
        'Label5
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 16)
        Me.Label5.TabIndex = 193
        Me.Label5.Text = "Choose Value(s):"
        'lstValues
        Me.lstValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstValues.BackColor = System.Drawing.Color.White
        Me.lstValues.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstValues.Enabled = False
        Me.lstValues.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstValues.HorizontalScrollbar = True
        Me.lstValues.ItemHeight = 14
        Me.lstValues.Location = New System.Drawing.Point(8, 280)
        Me.lstValues.Name = "lstValues"
        Me.lstValues.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstValues.Size = New System.Drawing.Size(168, 116)
        Me.lstValues.TabIndex = 192
        'Label7
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(208, 16)
        Me.Label7.TabIndex = 191
        Me.Label7.Text = "Choose Operator:"
        'radioGreater
        Me.radioGreater.BackColor = System.Drawing.Color.Transparent
        Me.radioGreater.Cursor = System.Windows.Forms.Cursors.Hand
        Me.radioGreater.Enabled = False
        Me.radioGreater.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioGreater.ForeColor = System.Drawing.Color.Black
        Me.radioGreater.Location = New System.Drawing.Point(8, 164)
        Me.radioGreater.Name = "radioGreater"
        Me.radioGreater.Size = New System.Drawing.Size(92, 16)
        Me.radioGreater.TabIndex = 189
        Me.radioGreater.Text = "Greater Than"
        'radioContains
        Me.radioContains.BackColor = System.Drawing.Color.Transparent
        Me.radioContains.Cursor = System.Windows.Forms.Cursors.Hand
        Me.radioContains.Enabled = False
        Me.radioContains.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioContains.ForeColor = System.Drawing.Color.Black
        Me.radioContains.Location = New System.Drawing.Point(8, 184)
        Me.radioContains.Name = "radioContains"
        Me.radioContains.Size = New System.Drawing.Size(72, 16)
        Me.radioContains.TabIndex = 188
        Me.radioContains.Text = "Contains"
        'radioEquals
        Me.radioEquals.BackColor = System.Drawing.Color.Transparent
        Me.radioEquals.Checked = True
        Me.radioEquals.Cursor = System.Windows.Forms.Cursors.Hand
        Me.radioEquals.Enabled = False
        Me.radioEquals.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioEquals.ForeColor = System.Drawing.Color.Black
        Me.radioEquals.Location = New System.Drawing.Point(8, 144)
        Me.radioEquals.Name = "radioEquals"
        Me.radioEquals.Size = New System.Drawing.Size(72, 16)
        Me.radioEquals.TabIndex = 187
        Me.radioEquals.TabStop = True
        Me.radioEquals.Text = "Equals"
        'Label4
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 181
        Me.Label4.Text = "Choose a Field:"
        'comboField
        Me.comboField.BackColor = System.Drawing.Color.White
        Me.comboField.Cursor = System.Windows.Forms.Cursors.Hand
        Me.comboField.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboField.Location = New System.Drawing.Point(8, 88)
        Me.comboField.Name = "comboField"
        Me.comboField.Size = New System.Drawing.Size(144, 22)
        Me.comboField.TabIndex = 180
        'Label1
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 179
        Me.Label1.Text = "Choose a Layer:"
        'comboLayer
        Me.comboLayer.BackColor = System.Drawing.Color.White
        Me.comboLayer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.comboLayer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboLayer.Location = New System.Drawing.Point(8, 40)
        Me.comboLayer.Name = "comboLayer"
        Me.comboLayer.Size = New System.Drawing.Size(144, 22)
        Me.comboLayer.TabIndex = 178
        'GroupBox2
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.ProgressBar1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnZoomTo)
        Me.GroupBox2.Controls.Add(Me.btnExportShape)
        Me.GroupBox2.Controls.Add(Me.btnExportTable)
        Me.GroupBox2.Controls.Add(Me.DG_QUERYOUT)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(200, 216)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(456, 288)
        Me.GroupBox2.TabIndex = 182
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Features in Selection"
        'ProgressBar1
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 233)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(437, 14)
        Me.ProgressBar1.TabIndex = 176
        Me.ProgressBar1.Visible = False
        'Label2
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(272, 16)
        Me.Label2.TabIndex = 167
        'btnZoomTo
        Me.btnZoomTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZoomTo.BackColor = System.Drawing.SystemColors.Control
        Me.btnZoomTo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnZoomTo.Enabled = False
        Me.btnZoomTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZoomTo.Location = New System.Drawing.Point(272, 256)
        Me.btnZoomTo.Name = "btnZoomTo"
        Me.btnZoomTo.Size = New System.Drawing.Size(176, 27)
        Me.btnZoomTo.TabIndex = 166
        Me.btnZoomTo.Text = "Zoom To Selected Feature"
        'btnExportShape
        Me.btnExportShape.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExportShape.BackColor = System.Drawing.SystemColors.Control
        Me.btnExportShape.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExportShape.Enabled = False
        Me.btnExportShape.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportShape.Location = New System.Drawing.Point(128, 256)
        Me.btnExportShape.Name = "btnExportShape"
        Me.btnExportShape.Size = New System.Drawing.Size(136, 27)
        Me.btnExportShape.TabIndex = 165
        Me.btnExportShape.Text = "Export To Shapefile"
        'btnExportTable
        Me.btnExportTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExportTable.BackColor = System.Drawing.SystemColors.Control
        Me.btnExportTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExportTable.Enabled = False
        Me.btnExportTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportTable.Location = New System.Drawing.Point(8, 256)
        Me.btnExportTable.Name = "btnExportTable"
        Me.btnExportTable.Size = New System.Drawing.Size(112, 27)
        Me.btnExportTable.TabIndex = 164
        Me.btnExportTable.Text = "Export Table"
        'DG_QUERYOUT
        Me.DG_QUERYOUT.AlternatingBackColor = System.Drawing.Color.White
        Me.DG_QUERYOUT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DG_QUERYOUT.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DG_QUERYOUT.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.DG_QUERYOUT.CaptionBackColor = System.Drawing.Color.Navy
        Me.DG_QUERYOUT.CaptionForeColor = System.Drawing.Color.WhiteSmoke
        Me.DG_QUERYOUT.DataMember = ""
        Me.DG_QUERYOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DG_QUERYOUT.ForeColor = System.Drawing.Color.Black
        Me.DG_QUERYOUT.GridLineColor = System.Drawing.Color.Gray
        Me.DG_QUERYOUT.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.DG_QUERYOUT.HeaderForeColor = System.Drawing.Color.Maroon
        Me.DG_QUERYOUT.Location = New System.Drawing.Point(8, 40)
        Me.DG_QUERYOUT.Name = "DG_QUERYOUT"
        Me.DG_QUERYOUT.ParentRowsBackColor = System.Drawing.Color.WhiteSmoke
        Me.DG_QUERYOUT.ParentRowsForeColor = System.Drawing.Color.Black
        Me.DG_QUERYOUT.ReadOnly = True
        Me.DG_QUERYOUT.SelectionBackColor = System.Drawing.Color.Yellow
        Me.DG_QUERYOUT.SelectionForeColor = System.Drawing.Color.Black
        Me.DG_QUERYOUT.Size = New System.Drawing.Size(440, 208)
        Me.DG_QUERYOUT.TabIndex = 148
        'GroupBox4
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.btnNewQuery)
        Me.GroupBox4.Controls.Add(Me.btnApplyQuery)
        Me.GroupBox4.Controls.Add(Me.lstQuery)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(200, 64)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(456, 144)
        Me.GroupBox4.TabIndex = 183
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Active Query"
        'btnNewQuery
        Me.btnNewQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNewQuery.BackColor = System.Drawing.SystemColors.Control
        Me.btnNewQuery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNewQuery.Enabled = False
        Me.btnNewQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewQuery.Location = New System.Drawing.Point(8, 112)
        Me.btnNewQuery.Name = "btnNewQuery"
        Me.btnNewQuery.Size = New System.Drawing.Size(112, 27)
        Me.btnNewQuery.TabIndex = 174
        Me.btnNewQuery.Text = "New Query"
        'btnApplyQuery
        Me.btnApplyQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyQuery.BackColor = System.Drawing.SystemColors.Control
        Me.btnApplyQuery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApplyQuery.Enabled = False
        Me.btnApplyQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyQuery.Location = New System.Drawing.Point(128, 112)
        Me.btnApplyQuery.Name = "btnApplyQuery"
        Me.btnApplyQuery.Size = New System.Drawing.Size(320, 27)
        Me.btnApplyQuery.TabIndex = 173
        Me.btnApplyQuery.Text = "Apply Query"
        'lstQuery
        Me.lstQuery.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstQuery.BackColor = System.Drawing.Color.White
        Me.lstQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstQuery.ForeColor = System.Drawing.Color.Navy
        Me.lstQuery.HorizontalScrollbar = True
        Me.lstQuery.ItemHeight = 15
        Me.lstQuery.Location = New System.Drawing.Point(8, 24)
        Me.lstQuery.Name = "lstQuery"
        Me.lstQuery.Size = New System.Drawing.Size(440, 79)
        Me.lstQuery.TabIndex = 172
        'GroupBox5
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.btnClearPrev)
        Me.GroupBox5.Controls.Add(Me.comboPrev)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(200, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(456, 48)
        Me.GroupBox5.TabIndex = 184
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Saved Queries"
        'Button1
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(232, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 21)
        Me.Button1.TabIndex = 182
        Me.Button1.Text = "save"
        'btnClearPrev
        Me.btnClearPrev.BackColor = System.Drawing.SystemColors.Control
        Me.btnClearPrev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearPrev.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearPrev.Location = New System.Drawing.Point(176, 16)
        Me.btnClearPrev.Name = "btnClearPrev"
        Me.btnClearPrev.Size = New System.Drawing.Size(48, 21)
        Me.btnClearPrev.TabIndex = 181
        Me.btnClearPrev.Text = "clear"
        'comboPrev
        Me.comboPrev.BackColor = System.Drawing.Color.White
        Me.comboPrev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.comboPrev.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboPrev.Location = New System.Drawing.Point(16, 16)
        Me.comboPrev.Name = "comboPrev"
        Me.comboPrev.Size = New System.Drawing.Size(152, 22)
        Me.comboPrev.TabIndex = 180
        'Label8
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(480, 216)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(158, 16)
        Me.Label8.TabIndex = 185
        Me.Label8.Text = "(click column name to sort)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'frmQueryTool
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(664, 517)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.DG_ALL)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(672, 544)
        Me.Name = "frmQueryTool"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Query Builder"
        Me.TopMost = True
        CType(Me.DG_ALL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DG_QUERYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
