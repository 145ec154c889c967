' Starts GarvoTo's main window the way its Sub Main does and drives it once it is up.
Public Module MainWindow
    ''' <summary>Runs GarvoTo.Form1 in its own message loop, answering its message boxes. Once the
    ''' window is shown, use(form) runs on the UI thread; then the window closes.</summary>
    Public Sub Use(use As Action(Of GarvoTo.Form1))
        Dim form As New GarvoTo.Form1()
        Dim failure As Exception = Nothing
        AddHandler form.Shown, Sub()
                                   Dim t As New Timer With {.Interval = 50}
                                   AddHandler t.Tick, Sub()
                                                          t.Stop()
                                                          Try
                                                              use(form)
                                                          Catch ex As Exception
                                                              failure = ex
                                                          End Try
                                                          form.Close()
                                                      End Sub
                                   t.Start()
                               End Sub
        Dialogs.Answered.Clear()
        Dialogs.AnswerMessageBoxes(Sub() Application.Run(form))
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub
End Module
