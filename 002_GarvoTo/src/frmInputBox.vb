''' <summary>
''' Modal text prompt. The caller sets Label1 (the prompt) and TextBox1, then calls ShowDialog and
''' reads the entry from modPublic.m_strTitle, which the print and export layouts use as the title.
''' </summary>
Public Class frmInputBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_strTitle = TextBox1.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel, Escape and the close box leave no title, so an earlier title is not printed again.
    ''' </summary>
    Private Sub frmInputBox_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then m_strTitle = ""
    End Sub

End Class
