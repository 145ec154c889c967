''' <summary>
''' Modal choice for btnExport. It leaves g_ExportType at 0 when cancelled, 1 for the page layout
''' and 2 for the map image only.
''' </summary>
Public Class frmInputBoxX

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The caller never resets g_ExportType, so a cancel must not leave the previous choice.
    ''' </summary>
    Private Sub frmInputBoxX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        g_ExportType = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If RadioButton1.Checked Then
            g_ExportType = 1
        Else
            g_ExportType = 2
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
