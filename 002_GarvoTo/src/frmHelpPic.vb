''' <summary>
''' The help window: one picture of the main window's controls, shown by btnHelp (g_frmHelp).
''' </summary>
Public Class frmHelpPic

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
