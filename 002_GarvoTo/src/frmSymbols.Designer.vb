Option Strict Off
Option Explicit On

Partial Class frmSymbols
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents btnFilter As System.Windows.Forms.Button
	Friend WithEvents txtFilter As System.Windows.Forms.TextBox
	Friend WithEvents lblFilter As System.Windows.Forms.Label
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents radioOR As System.Windows.Forms.RadioButton
	Friend WithEvents radioAND As System.Windows.Forms.RadioButton
	Friend WithEvents radioContains As System.Windows.Forms.RadioButton
	Friend WithEvents radioEquals As System.Windows.Forms.RadioButton
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents radioLess As System.Windows.Forms.RadioButton
	Friend WithEvents radioGreater As System.Windows.Forms.RadioButton
	Friend WithEvents txtOwnString As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents comboField As System.Windows.Forms.ComboBox
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents lstValues As System.Windows.Forms.ListBox
	Friend WithEvents DG_ALL As System.Windows.Forms.DataGrid
	Friend WithEvents lstQuery As System.Windows.Forms.ListBox
	Friend WithEvents DG_QUERYOUT As System.Windows.Forms.DataGrid
	Friend WithEvents radioNEQ As System.Windows.Forms.RadioButton
	Friend WithEvents btnClear As System.Windows.Forms.Button
	Friend WithEvents btnAddAll As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSymbols))
		Me.btnFilter = New System.Windows.Forms.Button
		Me.txtFilter = New System.Windows.Forms.TextBox
		Me.lblFilter = New System.Windows.Forms.Label
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.radioOR = New System.Windows.Forms.RadioButton
		Me.radioAND = New System.Windows.Forms.RadioButton
		Me.radioContains = New System.Windows.Forms.RadioButton
		Me.radioEquals = New System.Windows.Forms.RadioButton
		Me.Label7 = New System.Windows.Forms.Label
		Me.radioLess = New System.Windows.Forms.RadioButton
		Me.radioGreater = New System.Windows.Forms.RadioButton
		Me.txtOwnString = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.comboField = New System.Windows.Forms.ComboBox
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.btnAddAll = New System.Windows.Forms.Button
		Me.radioNEQ = New System.Windows.Forms.RadioButton
		Me.lstValues = New System.Windows.Forms.ListBox
		Me.DG_ALL = New System.Windows.Forms.DataGrid
		Me.lstQuery = New System.Windows.Forms.ListBox
		Me.DG_QUERYOUT = New System.Windows.Forms.DataGrid
		Me.btnClear = New System.Windows.Forms.Button
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		CType(Me.DG_ALL, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DG_QUERYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'btnFilter
		'
		Me.btnFilter.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnFilter.BackColor = System.Drawing.SystemColors.Control
		Me.btnFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnFilter.Location = New System.Drawing.Point(168, 208)
		Me.btnFilter.Name = "btnFilter"
		Me.btnFilter.Size = New System.Drawing.Size(192, 23)
		Me.btnFilter.TabIndex = 316
		Me.btnFilter.Text = "Add To Filter String"
		'
		'txtFilter
		'
		Me.txtFilter.AutoSize = False
		Me.txtFilter.BackColor = System.Drawing.Color.WhiteSmoke
		Me.txtFilter.Location = New System.Drawing.Point(96, 256)
		Me.txtFilter.Multiline = True
		Me.txtFilter.Name = "txtFilter"
		Me.txtFilter.ReadOnly = True
		Me.txtFilter.Size = New System.Drawing.Size(280, 72)
		Me.txtFilter.TabIndex = 315
		Me.txtFilter.Text = ""
		'
		'lblFilter
		'
		Me.lblFilter.BackColor = System.Drawing.Color.Transparent
		Me.lblFilter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilter.ImageAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblFilter.Location = New System.Drawing.Point(8, 248)
		Me.lblFilter.Name = "lblFilter"
		Me.lblFilter.Size = New System.Drawing.Size(72, 24)
		Me.lblFilter.TabIndex = 314
		Me.lblFilter.Text = "Filter:"
		Me.lblFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'btnSave
		'
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.Location = New System.Drawing.Point(144, 336)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(232, 24)
		Me.btnSave.TabIndex = 317
		Me.btnSave.Text = "Save"
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.Location = New System.Drawing.Point(8, 336)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(128, 24)
		Me.btnCancel.TabIndex = 318
		Me.btnCancel.Text = "Cancel"
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox1.Controls.Add(Me.radioOR)
		Me.GroupBox1.Controls.Add(Me.radioAND)
		Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.ForeColor = System.Drawing.Color.Black
		Me.GroupBox1.Location = New System.Drawing.Point(168, 160)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(192, 40)
		Me.GroupBox1.TabIndex = 331
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Combine values as:"
		'
		'radioOR
		'
		Me.radioOR.Checked = True
		Me.radioOR.ForeColor = System.Drawing.Color.Black
		Me.radioOR.Location = New System.Drawing.Point(128, 16)
		Me.radioOR.Name = "radioOR"
		Me.radioOR.Size = New System.Drawing.Size(48, 16)
		Me.radioOR.TabIndex = 160
		Me.radioOR.TabStop = True
		Me.radioOR.Text = "OR"
		'
		'radioAND
		'
		Me.radioAND.ForeColor = System.Drawing.Color.Black
		Me.radioAND.Location = New System.Drawing.Point(32, 16)
		Me.radioAND.Name = "radioAND"
		Me.radioAND.Size = New System.Drawing.Size(56, 16)
		Me.radioAND.TabIndex = 159
		Me.radioAND.Text = "AND"
		'
		'radioContains
		'
		Me.radioContains.BackColor = System.Drawing.Color.Transparent
		Me.radioContains.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioContains.ForeColor = System.Drawing.Color.Black
		Me.radioContains.Location = New System.Drawing.Point(24, 128)
		Me.radioContains.Name = "radioContains"
		Me.radioContains.Size = New System.Drawing.Size(80, 16)
		Me.radioContains.TabIndex = 327
		Me.radioContains.Text = "Contains"
		'
		'radioEquals
		'
		Me.radioEquals.BackColor = System.Drawing.Color.Transparent
		Me.radioEquals.Checked = True
		Me.radioEquals.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioEquals.ForeColor = System.Drawing.Color.Black
		Me.radioEquals.Location = New System.Drawing.Point(24, 104)
		Me.radioEquals.Name = "radioEquals"
		Me.radioEquals.Size = New System.Drawing.Size(72, 16)
		Me.radioEquals.TabIndex = 326
		Me.radioEquals.TabStop = True
		Me.radioEquals.Text = "Equals"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(8, 80)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(128, 16)
		Me.Label7.TabIndex = 330
		Me.Label7.Text = "Choose Operator:"
		'
		'radioLess
		'
		Me.radioLess.BackColor = System.Drawing.Color.Transparent
		Me.radioLess.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioLess.ForeColor = System.Drawing.Color.Black
		Me.radioLess.Location = New System.Drawing.Point(24, 176)
		Me.radioLess.Name = "radioLess"
		Me.radioLess.Size = New System.Drawing.Size(96, 16)
		Me.radioLess.TabIndex = 329
		Me.radioLess.Text = "Less Than"
		'
		'radioGreater
		'
		Me.radioGreater.BackColor = System.Drawing.Color.Transparent
		Me.radioGreater.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioGreater.ForeColor = System.Drawing.Color.Black
		Me.radioGreater.Location = New System.Drawing.Point(24, 152)
		Me.radioGreater.Name = "radioGreater"
		Me.radioGreater.Size = New System.Drawing.Size(96, 16)
		Me.radioGreater.TabIndex = 328
		Me.radioGreater.Text = "Greater Than"
		'
		'txtOwnString
		'
		Me.txtOwnString.BackColor = System.Drawing.Color.White
		Me.txtOwnString.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtOwnString.Location = New System.Drawing.Point(176, 168)
		Me.txtOwnString.Name = "txtOwnString"
		Me.txtOwnString.Size = New System.Drawing.Size(168, 20)
		Me.txtOwnString.TabIndex = 325
		Me.txtOwnString.Text = ""
		Me.txtOwnString.Visible = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(152, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(176, 16)
		Me.Label1.TabIndex = 324
		Me.Label1.Text = "Choose Value(s):"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(8, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(136, 16)
		Me.Label4.TabIndex = 322
		Me.Label4.Text = "Choose a Field:"
		'
		'comboField
		'
		Me.comboField.BackColor = System.Drawing.Color.White
		Me.comboField.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboField.Location = New System.Drawing.Point(16, 40)
		Me.comboField.Name = "comboField"
		Me.comboField.Size = New System.Drawing.Size(128, 22)
		Me.comboField.TabIndex = 321
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.btnAddAll)
		Me.GroupBox3.Controls.Add(Me.radioNEQ)
		Me.GroupBox3.Controls.Add(Me.Label7)
		Me.GroupBox3.Controls.Add(Me.radioEquals)
		Me.GroupBox3.Controls.Add(Me.radioContains)
		Me.GroupBox3.Controls.Add(Me.radioLess)
		Me.GroupBox3.Controls.Add(Me.radioGreater)
		Me.GroupBox3.Controls.Add(Me.Label4)
		Me.GroupBox3.Controls.Add(Me.comboField)
		Me.GroupBox3.Controls.Add(Me.Label1)
		Me.GroupBox3.Controls.Add(Me.lstValues)
		Me.GroupBox3.Controls.Add(Me.btnFilter)
		Me.GroupBox3.Controls.Add(Me.GroupBox1)
		Me.GroupBox3.Controls.Add(Me.txtOwnString)
		Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(368, 240)
		Me.GroupBox3.TabIndex = 333
		Me.GroupBox3.TabStop = False
		'
		'btnAddAll
		'
		Me.btnAddAll.Location = New System.Drawing.Point(72, 184)
		Me.btnAddAll.Name = "btnAddAll"
		Me.btnAddAll.Size = New System.Drawing.Size(96, 32)
		Me.btnAddAll.TabIndex = 333
		Me.btnAddAll.Text = "Add All Values"
		'
		'radioNEQ
		'
		Me.radioNEQ.BackColor = System.Drawing.Color.Transparent
		Me.radioNEQ.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioNEQ.ForeColor = System.Drawing.Color.Black
		Me.radioNEQ.Location = New System.Drawing.Point(24, 200)
		Me.radioNEQ.Name = "radioNEQ"
		Me.radioNEQ.Size = New System.Drawing.Size(96, 16)
		Me.radioNEQ.TabIndex = 332
		Me.radioNEQ.Text = "Not Equal To"
		'
		'lstValues
		'
		Me.lstValues.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.lstValues.BackColor = System.Drawing.Color.White
		Me.lstValues.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstValues.HorizontalScrollbar = True
		Me.lstValues.ItemHeight = 14
		Me.lstValues.Location = New System.Drawing.Point(168, 40)
		Me.lstValues.Name = "lstValues"
		Me.lstValues.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.lstValues.Size = New System.Drawing.Size(192, 116)
		Me.lstValues.TabIndex = 323
		'
		'DG_ALL
		'
		Me.DG_ALL.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.DG_ALL.CaptionBackColor = System.Drawing.Color.Gray
		Me.DG_ALL.CaptionForeColor = System.Drawing.Color.WhiteSmoke
		Me.DG_ALL.DataMember = ""
		Me.DG_ALL.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.DG_ALL.Location = New System.Drawing.Point(584, 396)
		Me.DG_ALL.Name = "DG_ALL"
		Me.DG_ALL.Size = New System.Drawing.Size(72, 48)
		Me.DG_ALL.TabIndex = 337
		Me.DG_ALL.Visible = False
		'
		'lstQuery
		'
		Me.lstQuery.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.lstQuery.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(226, Byte), Integer))
		Me.lstQuery.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstQuery.ForeColor = System.Drawing.Color.Maroon
		Me.lstQuery.HorizontalScrollbar = True
		Me.lstQuery.ItemHeight = 15
		Me.lstQuery.Location = New System.Drawing.Point(480, 444)
		Me.lstQuery.Name = "lstQuery"
		Me.lstQuery.Size = New System.Drawing.Size(432, 109)
		Me.lstQuery.TabIndex = 336
		Me.lstQuery.Visible = False
		'
		'DG_QUERYOUT
		'
		Me.DG_QUERYOUT.AllowSorting = False
		Me.DG_QUERYOUT.AlternatingBackColor = System.Drawing.Color.White
		Me.DG_QUERYOUT.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.DG_QUERYOUT.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.DG_QUERYOUT.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(226, Byte), Integer))
		Me.DG_QUERYOUT.CaptionBackColor = System.Drawing.Color.Maroon
		Me.DG_QUERYOUT.CaptionForeColor = System.Drawing.Color.WhiteSmoke
		Me.DG_QUERYOUT.DataMember = ""
		Me.DG_QUERYOUT.ForeColor = System.Drawing.Color.Black
		Me.DG_QUERYOUT.GridLineColor = System.Drawing.Color.Gray
		Me.DG_QUERYOUT.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(226, Byte), Integer))
		Me.DG_QUERYOUT.HeaderForeColor = System.Drawing.Color.Maroon
		Me.DG_QUERYOUT.Location = New System.Drawing.Point(488, 580)
		Me.DG_QUERYOUT.Name = "DG_QUERYOUT"
		Me.DG_QUERYOUT.ParentRowsBackColor = System.Drawing.Color.WhiteSmoke
		Me.DG_QUERYOUT.ParentRowsForeColor = System.Drawing.Color.Black
		Me.DG_QUERYOUT.ReadOnly = True
		Me.DG_QUERYOUT.SelectionBackColor = System.Drawing.Color.Yellow
		Me.DG_QUERYOUT.SelectionForeColor = System.Drawing.Color.Black
		Me.DG_QUERYOUT.Size = New System.Drawing.Size(432, 240)
		Me.DG_QUERYOUT.TabIndex = 335
		Me.DG_QUERYOUT.Visible = False
		'
		'btnClear
		'
		Me.btnClear.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnClear.BackColor = System.Drawing.SystemColors.Control
		Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClear.Location = New System.Drawing.Point(8, 272)
		Me.btnClear.Name = "btnClear"
		Me.btnClear.Size = New System.Drawing.Size(80, 23)
		Me.btnClear.TabIndex = 338
		Me.btnClear.Text = "Clear"
		'
		'frmSymbols
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(386, 368)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnClear)
		Me.Controls.Add(Me.DG_ALL)
		Me.Controls.Add(Me.lstQuery)
		Me.Controls.Add(Me.DG_QUERYOUT)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.txtFilter)
		Me.Controls.Add(Me.lblFilter)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSymbols"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Define Symbol Class"
		Me.TopMost = True
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		CType(Me.DG_ALL, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DG_QUERYOUT, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
