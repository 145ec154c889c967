Partial Class frmDrawing
#Region "Windows Form Designer generated code "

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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDrawing))
		Me.Button1 = New System.Windows.Forms.Button
		Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
		Me.Button2 = New System.Windows.Forms.Button
		Me.fraType = New System.Windows.Forms.GroupBox
		Me.RadioButton4 = New System.Windows.Forms.RadioButton
		Me.RadioButton3 = New System.Windows.Forms.RadioButton
		Me.RadioButton2 = New System.Windows.Forms.RadioButton
		Me.RadioButton1 = New System.Windows.Forms.RadioButton
		Me.comboPointSize = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.comboPaintBrush = New System.Windows.Forms.ComboBox
		Me.comboLineWidth = New System.Windows.Forms.ComboBox
		Me.chkStrike = New System.Windows.Forms.CheckBox
		Me.chkIt = New System.Windows.Forms.CheckBox
		Me.chkUnder = New System.Windows.Forms.CheckBox
		Me.chkBold = New System.Windows.Forms.CheckBox
		Me.lblFont = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.comboFonts = New System.Windows.Forms.ComboBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.comboFontSize = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.panelColor = New System.Windows.Forms.Panel
		Me.btnBackgroundColor = New System.Windows.Forms.Button
		Me.fraPoint = New System.Windows.Forms.GroupBox
		Me.fraLine = New System.Windows.Forms.GroupBox
		Me.fraPaint = New System.Windows.Forms.GroupBox
		Me.fraText = New System.Windows.Forms.GroupBox
		Me.fraType.SuspendLayout()
		Me.fraPoint.SuspendLayout()
		Me.fraLine.SuspendLayout()
		Me.fraPaint.SuspendLayout()
		Me.fraText.SuspendLayout()
		Me.SuspendLayout()
		'
		'Button1
		'
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
		Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.Location = New System.Drawing.Point(116, 184)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(72, 23)
		Me.Button1.TabIndex = 397
		Me.Button1.Text = "Clear"
		'
		'Button2
		'
		Me.Button2.BackColor = System.Drawing.SystemColors.Control
		Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
		Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button2.Location = New System.Drawing.Point(196, 184)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(72, 23)
		Me.Button2.TabIndex = 398
		Me.Button2.Text = "Undo"
		'
		'fraType
		'
		Me.fraType.BackColor = System.Drawing.SystemColors.Control
		Me.fraType.Controls.Add(Me.RadioButton4)
		Me.fraType.Controls.Add(Me.RadioButton3)
		Me.fraType.Controls.Add(Me.RadioButton2)
		Me.fraType.Controls.Add(Me.RadioButton1)
		Me.fraType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraType.Location = New System.Drawing.Point(6, 8)
		Me.fraType.Name = "fraType"
		Me.fraType.Size = New System.Drawing.Size(98, 168)
		Me.fraType.TabIndex = 399
		Me.fraType.TabStop = False
		Me.fraType.Text = "Select Tool"
		'
		'RadioButton4
		'
		Me.RadioButton4.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton4.Cursor = System.Windows.Forms.Cursors.Hand
		Me.RadioButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RadioButton4.Location = New System.Drawing.Point(8, 120)
		Me.RadioButton4.Name = "RadioButton4"
		Me.RadioButton4.Size = New System.Drawing.Size(88, 24)
		Me.RadioButton4.TabIndex = 408
		Me.RadioButton4.Text = "Text"
		'
		'RadioButton3
		'
		Me.RadioButton3.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton3.Cursor = System.Windows.Forms.Cursors.Hand
		Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RadioButton3.Location = New System.Drawing.Point(8, 88)
		Me.RadioButton3.Name = "RadioButton3"
		Me.RadioButton3.TabIndex = 401
		Me.RadioButton3.Text = "Brush"
		'
		'RadioButton2
		'
		Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton2.Cursor = System.Windows.Forms.Cursors.Hand
		Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RadioButton2.Location = New System.Drawing.Point(8, 56)
		Me.RadioButton2.Name = "RadioButton2"
		Me.RadioButton2.Size = New System.Drawing.Size(72, 24)
		Me.RadioButton2.TabIndex = 400
		Me.RadioButton2.Text = "Line"
		'
		'RadioButton1
		'
		Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton1.Cursor = System.Windows.Forms.Cursors.Hand
		Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RadioButton1.Location = New System.Drawing.Point(8, 24)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(72, 24)
		Me.RadioButton1.TabIndex = 399
		Me.RadioButton1.Text = "Point"
		'
		'comboPointSize
		'
		Me.comboPointSize.BackColor = System.Drawing.Color.White
		Me.comboPointSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboPointSize.Location = New System.Drawing.Point(32, 56)
		Me.comboPointSize.Name = "comboPointSize"
		Me.comboPointSize.Size = New System.Drawing.Size(64, 21)
		Me.comboPointSize.TabIndex = 402
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(16, 32)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(56, 16)
		Me.Label1.TabIndex = 405
		Me.Label1.Text = "Size:"
		'
		'comboPaintBrush
		'
		Me.comboPaintBrush.BackColor = System.Drawing.Color.White
		Me.comboPaintBrush.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboPaintBrush.Location = New System.Drawing.Point(32, 56)
		Me.comboPaintBrush.Name = "comboPaintBrush"
		Me.comboPaintBrush.Size = New System.Drawing.Size(64, 21)
		Me.comboPaintBrush.TabIndex = 404
		'
		'comboLineWidth
		'
		Me.comboLineWidth.BackColor = System.Drawing.Color.White
		Me.comboLineWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboLineWidth.Location = New System.Drawing.Point(32, 56)
		Me.comboLineWidth.Name = "comboLineWidth"
		Me.comboLineWidth.Size = New System.Drawing.Size(64, 21)
		Me.comboLineWidth.TabIndex = 403
		'
		'chkStrike
		'
		Me.chkStrike.BackColor = System.Drawing.Color.Transparent
		Me.chkStrike.Cursor = System.Windows.Forms.Cursors.Hand
		Me.chkStrike.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkStrike.Location = New System.Drawing.Point(80, 144)
		Me.chkStrike.Name = "chkStrike"
		Me.chkStrike.Size = New System.Drawing.Size(104, 16)
		Me.chkStrike.TabIndex = 417
		Me.chkStrike.Text = "Strikeout"
		'
		'chkIt
		'
		Me.chkIt.BackColor = System.Drawing.Color.Transparent
		Me.chkIt.Cursor = System.Windows.Forms.Cursors.Hand
		Me.chkIt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkIt.Location = New System.Drawing.Point(8, 144)
		Me.chkIt.Name = "chkIt"
		Me.chkIt.Size = New System.Drawing.Size(72, 16)
		Me.chkIt.TabIndex = 416
		Me.chkIt.Text = "Italics"
		'
		'chkUnder
		'
		Me.chkUnder.BackColor = System.Drawing.Color.Transparent
		Me.chkUnder.Cursor = System.Windows.Forms.Cursors.Hand
		Me.chkUnder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkUnder.Location = New System.Drawing.Point(80, 128)
		Me.chkUnder.Name = "chkUnder"
		Me.chkUnder.Size = New System.Drawing.Size(104, 16)
		Me.chkUnder.TabIndex = 415
		Me.chkUnder.Text = "Underline"
		'
		'chkBold
		'
		Me.chkBold.BackColor = System.Drawing.Color.Transparent
		Me.chkBold.Cursor = System.Windows.Forms.Cursors.Hand
		Me.chkBold.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBold.Location = New System.Drawing.Point(8, 128)
		Me.chkBold.Name = "chkBold"
		Me.chkBold.Size = New System.Drawing.Size(64, 16)
		Me.chkBold.TabIndex = 414
		Me.chkBold.Text = "Bold"
		'
		'lblFont
		'
		Me.lblFont.BackColor = System.Drawing.SystemColors.ControlDark
		Me.lblFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFont.Location = New System.Drawing.Point(8, 24)
		Me.lblFont.Name = "lblFont"
		Me.lblFont.Size = New System.Drawing.Size(136, 24)
		Me.lblFont.TabIndex = 413
		Me.lblFont.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(8, 48)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(64, 16)
		Me.Label4.TabIndex = 412
		Me.Label4.Text = "Font:"
		'
		'comboFonts
		'
		Me.comboFonts.BackColor = System.Drawing.Color.White
		Me.comboFonts.Cursor = System.Windows.Forms.Cursors.Hand
		Me.comboFonts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboFonts.Location = New System.Drawing.Point(8, 64)
		Me.comboFonts.Name = "comboFonts"
		Me.comboFonts.Size = New System.Drawing.Size(136, 21)
		Me.comboFonts.TabIndex = 411
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(8, 96)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(64, 16)
		Me.Label5.TabIndex = 410
		Me.Label5.Text = "Size:"
		'
		'comboFontSize
		'
		Me.comboFontSize.BackColor = System.Drawing.Color.White
		Me.comboFontSize.Cursor = System.Windows.Forms.Cursors.Hand
		Me.comboFontSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboFontSize.Location = New System.Drawing.Point(80, 96)
		Me.comboFontSize.Name = "comboFontSize"
		Me.comboFontSize.Size = New System.Drawing.Size(64, 21)
		Me.comboFontSize.TabIndex = 409
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(16, 32)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(64, 16)
		Me.Label3.TabIndex = 407
		Me.Label3.Text = "Size:"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(16, 32)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(64, 16)
		Me.Label2.TabIndex = 406
		Me.Label2.Text = "Width:"
		'
		'panelColor
		'
		Me.panelColor.BackColor = System.Drawing.Color.Transparent
		Me.panelColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.panelColor.Enabled = False
		Me.panelColor.Location = New System.Drawing.Point(76, 184)
		Me.panelColor.Name = "panelColor"
		Me.panelColor.Size = New System.Drawing.Size(24, 24)
		Me.panelColor.TabIndex = 398
		'
		'btnBackgroundColor
		'
		Me.btnBackgroundColor.BackColor = System.Drawing.SystemColors.Control
		Me.btnBackgroundColor.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnBackgroundColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnBackgroundColor.Location = New System.Drawing.Point(8, 184)
		Me.btnBackgroundColor.Name = "btnBackgroundColor"
		Me.btnBackgroundColor.Size = New System.Drawing.Size(60, 23)
		Me.btnBackgroundColor.TabIndex = 397
		Me.btnBackgroundColor.Text = "Color"
		'
		'fraPoint
		'
		Me.fraPoint.Controls.Add(Me.Label1)
		Me.fraPoint.Controls.Add(Me.comboPointSize)
		Me.fraPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraPoint.Location = New System.Drawing.Point(112, 8)
		Me.fraPoint.Name = "fraPoint"
		Me.fraPoint.Size = New System.Drawing.Size(160, 168)
		Me.fraPoint.TabIndex = 400
		Me.fraPoint.TabStop = False
		Me.fraPoint.Text = "Draw Point"
		Me.fraPoint.Visible = False
		'
		'fraLine
		'
		Me.fraLine.Controls.Add(Me.comboLineWidth)
		Me.fraLine.Controls.Add(Me.Label2)
		Me.fraLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraLine.Location = New System.Drawing.Point(112, 8)
		Me.fraLine.Name = "fraLine"
		Me.fraLine.Size = New System.Drawing.Size(160, 168)
		Me.fraLine.TabIndex = 401
		Me.fraLine.TabStop = False
		Me.fraLine.Text = "Draw Line"
		'
		'fraPaint
		'
		Me.fraPaint.Controls.Add(Me.Label3)
		Me.fraPaint.Controls.Add(Me.comboPaintBrush)
		Me.fraPaint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraPaint.Location = New System.Drawing.Point(112, 8)
		Me.fraPaint.Name = "fraPaint"
		Me.fraPaint.Size = New System.Drawing.Size(160, 168)
		Me.fraPaint.TabIndex = 402
		Me.fraPaint.TabStop = False
		Me.fraPaint.Text = "Paintbrush"
		Me.fraPaint.Visible = False
		'
		'fraText
		'
		Me.fraText.Controls.Add(Me.comboFonts)
		Me.fraText.Controls.Add(Me.chkBold)
		Me.fraText.Controls.Add(Me.lblFont)
		Me.fraText.Controls.Add(Me.Label5)
		Me.fraText.Controls.Add(Me.chkIt)
		Me.fraText.Controls.Add(Me.Label4)
		Me.fraText.Controls.Add(Me.comboFontSize)
		Me.fraText.Controls.Add(Me.chkStrike)
		Me.fraText.Controls.Add(Me.chkUnder)
		Me.fraText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraText.Location = New System.Drawing.Point(112, 8)
		Me.fraText.Name = "fraText"
		Me.fraText.Size = New System.Drawing.Size(160, 168)
		Me.fraText.TabIndex = 403
		Me.fraText.TabStop = False
		Me.fraText.Text = "Draw Text"
		'
		'frmDrawing
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(278, 212)
		Me.Controls.Add(Me.fraType)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.panelColor)
		Me.Controls.Add(Me.btnBackgroundColor)
		Me.Controls.Add(Me.fraText)
		Me.Controls.Add(Me.fraPaint)
		Me.Controls.Add(Me.fraLine)
		Me.Controls.Add(Me.fraPoint)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmDrawing"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = " Drawing"
		Me.TopMost = True
		Me.fraType.ResumeLayout(False)
		Me.fraPoint.ResumeLayout(False)
		Me.fraLine.ResumeLayout(False)
		Me.fraPaint.ResumeLayout(False)
		Me.fraText.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents chkStrike As System.Windows.Forms.CheckBox
	Friend WithEvents chkIt As System.Windows.Forms.CheckBox
	Friend WithEvents chkUnder As System.Windows.Forms.CheckBox
	Friend WithEvents chkBold As System.Windows.Forms.CheckBox
	Friend WithEvents lblFont As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents comboFonts As System.Windows.Forms.ComboBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents comboFontSize As System.Windows.Forms.ComboBox
	Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents comboPaintBrush As System.Windows.Forms.ComboBox
	Friend WithEvents comboLineWidth As System.Windows.Forms.ComboBox
	Friend WithEvents comboPointSize As System.Windows.Forms.ComboBox
	Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
	Friend WithEvents panelColor As System.Windows.Forms.Panel
	Friend WithEvents btnBackgroundColor As System.Windows.Forms.Button
	Friend WithEvents fraType As System.Windows.Forms.GroupBox
	Friend WithEvents fraPoint As System.Windows.Forms.GroupBox
	Friend WithEvents fraLine As System.Windows.Forms.GroupBox
	Friend WithEvents fraPaint As System.Windows.Forms.GroupBox
	Friend WithEvents fraText As System.Windows.Forms.GroupBox
#End Region
End Class
