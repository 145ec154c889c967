''' <summary>
''' Copy progress for the network refresh in Form1_Load and modDataAccess.CopyFiles: ProgressBar1
''' and Label3 give the folder step, ProgressBar2, lblFrom, lblTo and lblCopy the files of one folder.
''' </summary>
Public Class frmCopy

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
