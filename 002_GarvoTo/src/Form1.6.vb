Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Net.Mail
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports System.xml
Imports System.Security.AccessControl
Imports System.IO.File

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(851, 518)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(120, 50)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 406
        Me.PictureBox3.TabStop = False
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(106, SE_ERR_DDETIMEOUT)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(21, SE_ERR_DLLNOTFOUND)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 407
        Me.PictureBox4.TabStop = False
        Me.ProductLogo.Image = CType(resources.GetObject("ProductLogo.Image"), System.Drawing.Image)
        Me.ProductLogo.Location = New System.Drawing.Point(677, 5)
        Me.ProductLogo.Name = "ProductLogo"
        Me.ProductLogo.Size = New System.Drawing.Size(218, SE_ERR_NOASSOC)
        Me.ProductLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ProductLogo.TabIndex = 410
        Me.ProductLogo.TabStop = False
        Me.ProductLogo.Visible = False
        Me.logoSignPrint.Image = CType(resources.GetObject("logoSignPrint.Image"), System.Drawing.Image)
        Me.logoSignPrint.Location = New System.Drawing.Point(652, 5)
        Me.logoSignPrint.Name = "logoSignPrint"
        Me.logoSignPrint.Size = New System.Drawing.Size(SE_ERR_ASSOCINCOMPLETE, 35)
        Me.logoSignPrint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.logoSignPrint.TabIndex = 411
        Me.logoSignPrint.TabStop = False
        Me.logoSignPrint.Visible = False
        Me.txtHeaderPrint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHeaderPrint.BackColor = System.Drawing.Color.Transparent
        Me.txtHeaderPrint.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtHeaderPrint.Location = New System.Drawing.Point(473, 8)
        Me.txtHeaderPrint.Name = "txtHeaderPrint"
        Me.txtHeaderPrint.Size = New System.Drawing.Size(143, SE_ERR_DDEBUSY)
        Me.txtHeaderPrint.TabIndex = 412
        Me.txtHeaderPrint.Text = "MunicipalGIS"
        Me.txtHeaderPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHeaderPrint.Visible = False
        Me.Label8Print.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8Print.BackColor = System.Drawing.Color.Transparent
        Me.Label8Print.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8Print.ForeColor = System.Drawing.Color.Black
        Me.Label8Print.Location = New System.Drawing.Point(855, 57)
        Me.Label8Print.Name = "Label8Print"
        Me.Label8Print.Size = New System.Drawing.Size(143, 18)
        Me.Label8Print.TabIndex = 413
        Me.Label8Print.Text = "Desktop"
        Me.Label8Print.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8Print.Visible = False
        Me.txtTitlePrint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitlePrint.BackColor = System.Drawing.Color.Transparent
        Me.txtTitlePrint.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitlePrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(7, Byte), Integer), CType(CType(9, Byte), Integer))
        Me.txtTitlePrint.Location = New System.Drawing.Point(536, 34)
        Me.txtTitlePrint.Name = "txtTitlePrint"
        Me.txtTitlePrint.Size = New System.Drawing.Size(342, SE_ERR_DDEFAIL)
        Me.txtTitlePrint.TabIndex = 414
        Me.txtTitlePrint.Text = "Town of Exampleton"
        Me.txtTitlePrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitlePrint.Visible = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(9, 22)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(990, 711)
        Me.Controls.Add(Me.GroupPS)
        Me.Controls.Add(Me.txtTitlePrint)
        Me.Controls.Add(Me.Label8Print)
        Me.Controls.Add(Me.txtHeaderPrint)
        Me.Controls.Add(Me.logoSignPrint)
        Me.Controls.Add(btnHelp)
        Me.Controls.Add(LinkLabel1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.GroupOS)
        Me.Controls.Add(PictureBox3)
        Me.Controls.Add(lstZoom4)
        Me.Controls.Add(btnToolHyper)
        Me.Controls.Add(Panel6)
        Me.Controls.Add(btnHandPan)
        Me.Controls.Add(btnToolIdentify)
        Me.Controls.Add(btnToolZoomOut)
        Me.Controls.Add(btnToolZoomIn)
        Me.Controls.Add(btnToolMeasure)
        Me.Controls.Add(btnToolPan)
        Me.Controls.Add(Panel1)
        Me.Controls.Add(Panel4)
        Me.Controls.Add(Panel3)
        Me.Controls.Add(Panel2)
        Me.Controls.Add(Panel5)
        Me.Controls.Add(Panel8)
        Me.Controls.Add(btnExportLists)
        Me.Controls.Add(Label22)
        Me.Controls.Add(Button2)
        Me.Controls.Add(cboSetScale)
        Me.Controls.Add(txtSearchStreet)
        Me.Controls.Add(txtSearchOwner)
        Me.Controls.Add(txtSearchParcel)
        Me.Controls.Add(txtScale)
        Me.Controls.Add(GroupBox8)
        Me.Controls.Add(TabControl1)
        Me.Controls.Add(Label9)
        Me.Controls.Add(Label8)
        Me.Controls.Add(Label7)
        Me.Controls.Add(Label6)
        Me.Controls.Add(Label3)
        Me.Controls.Add(comboPlugins)
        Me.Controls.Add(btnLyrSetMinScale)
        Me.Controls.Add(lblPlugin)
        Me.Controls.Add(panelTHINGS)
        Me.Controls.Add(txtTitle)
        Me.Controls.Add(Label5)
        Me.Controls.Add(Label4)
        Me.Controls.Add(GroupBox2)
        Me.Controls.Add(lblZoomAddress)
        Me.Controls.Add(lblZoomR2)
        Me.Controls.Add(lstAddress)
        Me.Controls.Add(Panel7)
        Me.Controls.Add(btnPreview)
        Me.Controls.Add(pbLogo)
        Me.Controls.Add(btnExport)
        Me.Controls.Add(comboOpenMap)
        Me.Controls.Add(btnZoomOut)
        Me.Controls.Add(btnEast)
        Me.Controls.Add(btnWest)
        Me.Controls.Add(btnZoomIn)
        Me.Controls.Add(btnSouth)
        Me.Controls.Add(btnNorth)
        Me.Controls.Add(lblZoomR)
        Me.Controls.Add(lblLayers)
        Me.Controls.Add(lstStreet)
        Me.Controls.Add(pbLocus)
        Me.Controls.Add(lblZoomL)
        Me.Controls.Add(GroupBox1)
        Me.Controls.Add(btnZoomFull)
        Me.Controls.Add(btnRefresh)
        Me.Controls.Add(btnPREV)
        Me.Controls.Add(btnNEXT)
        Me.Controls.Add(Label1)
        Me.Controls.Add(lblLoadMap)
        Me.Controls.Add(btnSettings)
        Me.Controls.Add(Button9)
        Me.Controls.Add(PictureBox1)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Panel9)
        Me.Controls.Add(lstZoom2)
        Me.Controls.Add(GroupSS)
        Me.Controls.Add(ProductLogo)
        Me.Controls.Add(txtHeader)
        Me.Cursor = System.Windows.Forms.Cursors.No
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(998, 738)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SyteVio-MunicipalGIS Desktop"
        Me.panelPB1.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        CType(Me.DG_ZOOM_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_ZOOM_L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.panelMultiFeat.ResumeLayout(False)
        CType(Me.DG_MULTIFEAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_TEST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_GETINFO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_HYP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_ZOOM_R2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DG_ZOOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTHINGS.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.Map.ResumeLayout(False)
        Me.Info.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupSS.ResumeLayout(False)
        Me.GroupPS.ResumeLayout(False)
        Me.GroupOS.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
