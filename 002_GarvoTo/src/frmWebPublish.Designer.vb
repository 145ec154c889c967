Partial Class frmWebPublish
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents chkShapefiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkMapConfig As System.Windows.Forms.CheckBox
    Friend WithEvents chkImage As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents chkReference As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWebPublish))
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkReference = New System.Windows.Forms.CheckBox
        Me.chkImage = New System.Windows.Forms.CheckBox
        Me.chkMapConfig = New System.Windows.Forms.CheckBox
        Me.chkShapefiles = New System.Windows.Forms.CheckBox
        Me.btnUpload = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 56)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "To publish an internet version of your Municipal GIS, select upload options below" & _
            ".  If this is your first time uploading, please check all values."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkReference)
        Me.GroupBox1.Controls.Add(Me.chkImage)
        Me.GroupBox1.Controls.Add(Me.chkMapConfig)
        Me.GroupBox1.Controls.Add(Me.chkShapefiles)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(368, 144)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'chkReference
        '
        Me.chkReference.Location = New System.Drawing.Point(8, 112)
        Me.chkReference.Name = "chkReference"
        Me.chkReference.Size = New System.Drawing.Size(344, 24)
        Me.chkReference.TabIndex = 3
        Me.chkReference.Text = "Reference Map"
        '
        'chkImage
        '
        Me.chkImage.Location = New System.Drawing.Point(8, 80)
        Me.chkImage.Name = "chkImage"
        Me.chkImage.Size = New System.Drawing.Size(344, 24)
        Me.chkImage.TabIndex = 2
        Me.chkImage.Text = "Background Image"
        '
        'chkMapConfig
        '
        Me.chkMapConfig.Location = New System.Drawing.Point(8, 16)
        Me.chkMapConfig.Name = "chkMapConfig"
        Me.chkMapConfig.Size = New System.Drawing.Size(344, 24)
        Me.chkMapConfig.TabIndex = 1
        Me.chkMapConfig.Text = "Map Configuration"
        '
        'chkShapefiles
        '
        Me.chkShapefiles.Location = New System.Drawing.Point(8, 48)
        Me.chkShapefiles.Name = "chkShapefiles"
        Me.chkShapefiles.Size = New System.Drawing.Size(344, 24)
        Me.chkShapefiles.TabIndex = 0
        Me.chkShapefiles.Text = "Shapefiles"
        '
        'btnUpload
        '
        Me.btnUpload.BackColor = System.Drawing.SystemColors.Control
        Me.btnUpload.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpload.Location = New System.Drawing.Point(112, 256)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(264, 23)
        Me.btnUpload.TabIndex = 400
        Me.btnUpload.Text = "Upload"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 232)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(368, 14)
        Me.ProgressBar1.TabIndex = 401
        Me.ProgressBar1.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(8, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 402
        Me.btnCancel.Text = "Cancel"
        '
        'frmWebPublish
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(386, 288)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnUpload)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmWebPublish"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Web Publisher"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
