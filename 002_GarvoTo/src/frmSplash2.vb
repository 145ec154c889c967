''' <summary>
''' Start-up splash. Form1_Load and loadAll show it, move ProgressBar1 from 20 to 100 and hide it.
''' </summary>
Public Class frmSplash2

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
