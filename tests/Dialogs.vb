' Answers the message boxes that the programs show while a test drives them.
Public Module Dialogs
    Public Answered As New List(Of String)

    ''' <summary>Runs action with a UI timer that presses OK on every message box that opens.</summary>
    Public Sub AnswerMessageBoxes(action As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name.Contains("MessageBox") Then
                                       ' Mono's message box draws its text itself and keeps it in msgbox_text.
                                       Answered.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub
End Module
