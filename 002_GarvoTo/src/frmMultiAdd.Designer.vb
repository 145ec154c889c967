Option Strict Off
Option Explicit On
Partial Public Class frmMultiAdd
	Inherits System.Windows.Forms.Form

    #Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Me.Visible = False
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMultiAdd))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.DG_ATTRIBUTES = New System.Windows.Forms.DataGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCount = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.h_query = New System.Windows.Forms.Label
        Me.h_map = New System.Windows.Forms.Label
        Me.h_layer = New System.Windows.Forms.Label
        Me.h_path = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        CType(Me.DG_ATTRIBUTES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.DG_ATTRIBUTES)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(5, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(584, 239)
        Me.GroupBox2.TabIndex = 149
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Addresses found for the last selected parcel:"
        '
        'DG_ATTRIBUTES
        '
        Me.DG_ATTRIBUTES.AlternatingBackColor = System.Drawing.Color.White
        Me.DG_ATTRIBUTES.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DG_ATTRIBUTES.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DG_ATTRIBUTES.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.DG_ATTRIBUTES.CaptionBackColor = System.Drawing.Color.Navy
        Me.DG_ATTRIBUTES.CaptionForeColor = System.Drawing.Color.WhiteSmoke
        Me.DG_ATTRIBUTES.DataMember = ""
        Me.DG_ATTRIBUTES.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DG_ATTRIBUTES.ForeColor = System.Drawing.Color.Black
        Me.DG_ATTRIBUTES.GridLineColor = System.Drawing.Color.Gray
        Me.DG_ATTRIBUTES.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.DG_ATTRIBUTES.HeaderForeColor = System.Drawing.Color.Maroon
        Me.DG_ATTRIBUTES.Location = New System.Drawing.Point(8, 16)
        Me.DG_ATTRIBUTES.Name = "DG_ATTRIBUTES"
        Me.DG_ATTRIBUTES.ParentRowsBackColor = System.Drawing.Color.WhiteSmoke
        Me.DG_ATTRIBUTES.ReadOnly = True
        Me.DG_ATTRIBUTES.SelectionBackColor = System.Drawing.Color.Yellow
        Me.DG_ATTRIBUTES.SelectionForeColor = System.Drawing.Color.Black
        Me.DG_ATTRIBUTES.Size = New System.Drawing.Size(568, 215)
        Me.DG_ATTRIBUTES.TabIndex = 143
        '
        'Label1
        '
        Me.Label1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(415, -3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(158, 16)
        Me.Label1.TabIndex = 144
        Me.Label1.Text = "(click column name to sort)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCount
        '
        Me.lblCount.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblCount.AutoSize = True
        Me.lblCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.Location = New System.Drawing.Point(491, 243)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(75, 16)
        Me.lblCount.TabIndex = 150
        Me.lblCount.Text = "items found: 0"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button1
        '
        Me.Button1.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Button1.Location = New System.Drawing.Point(6, 253)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(138, 23)
        Me.Button1.TabIndex = 145
        Me.Button1.Text = "Export Table"
        '
        'h_query
        '
        Me.h_query.Location = New System.Drawing.Point(178, 258)
        Me.h_query.Name = "h_query"
        Me.h_query.Size = New System.Drawing.Size(90, 13)
        Me.h_query.TabIndex = 151
        Me.h_query.Visible = False
        '
        'h_map
        '
        Me.h_map.Location = New System.Drawing.Point(282, 257)
        Me.h_map.Name = "h_map"
        Me.h_map.Size = New System.Drawing.Size(90, 13)
        Me.h_map.TabIndex = 152
        Me.h_map.Visible = False
        '
        'h_layer
        '
        Me.h_layer.Location = New System.Drawing.Point(381, 258)
        Me.h_layer.Name = "h_layer"
        Me.h_layer.Size = New System.Drawing.Size(90, 13)
        Me.h_layer.TabIndex = 153
        Me.h_layer.Visible = False
        '
        'h_path
        '
        Me.h_path.Location = New System.Drawing.Point(492, 261)
        Me.h_path.Name = "h_path"
        Me.h_path.Size = New System.Drawing.Size(90, 13)
        Me.h_path.TabIndex = 154
        Me.h_path.Visible = False
        '
        'frmMultiAdd
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(596, 279)
        Me.Controls.Add(Me.h_path)
        Me.Controls.Add(Me.h_layer)
        Me.Controls.Add(Me.h_map)
        Me.Controls.Add(Me.h_query)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(325, 144)
        Me.Name = "frmMultiAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Address Viewer"
        Me.TopMost = True
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DG_ATTRIBUTES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents DG_ATTRIBUTES As System.Windows.Forms.DataGrid
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents h_query As System.Windows.Forms.Label
    Friend WithEvents h_map As System.Windows.Forms.Label
    Friend WithEvents h_layer As System.Windows.Forms.Label
    Friend WithEvents h_path As System.Windows.Forms.Label
#End Region
End Class
