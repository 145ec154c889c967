Option Strict On
Option Explicit On

Namespace My
    ' The WindowsForms application model starts Form1 as the main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DataLoader.Form1
        End Sub
    End Class
End Namespace
