''' <summary>
''' The shared info window (g_frmInfo). It is built in modPublic's field initialiser, so the
''' constructor only lays out the controls. Form1 and modDataAccess write the feature text into
''' TextBox1; the "Info Window" tool shows it by setting Visible.
''' </summary>
Public Class frmInfo

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' g_frmInfo is created once and shown again through Visible, so closing it by the user only
    ''' hides it. Any other close reason (program exit) closes it.
    ''' </summary>
    Private Sub frmInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Visible = False
        End If
    End Sub

End Class
