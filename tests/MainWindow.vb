' Starts GarvoTo's main window the way its Sub Main does and drives it once it is up.
Public Module MainWindow
    ''' <summary>Runs GarvoTo.Form1 in its own message loop, answering its message boxes. Once the
    ''' window is shown, use(form) runs on the UI thread; then the window closes.</summary>
    Public Sub Use(use As Action(Of GarvoTo.Form1))
        ' Each test is a fresh start of the program: the end of the last message loop disposed
        ' the shared windows that modPublic creates once per process.
        If GarvoTo.modPublic.g_frmInfo.IsDisposed Then GarvoTo.modPublic.g_frmInfo = New GarvoTo.frmInfo
        If GarvoTo.modPublic.g_frmMultiAdd.IsDisposed Then GarvoTo.modPublic.g_frmMultiAdd = New GarvoTo.frmMultiAdd
        If GarvoTo.modPublic.g_frmHelp.IsDisposed Then GarvoTo.modPublic.g_frmHelp = New GarvoTo.frmHelpPic
        ' Nor is any tool open in a new process; a tool left open when the last loop ended kept its flag.
        GarvoTo.modPublic.g_isDrawingToolOpen = False : GarvoTo.modPublic.g_isBookmarkToolOpen = False
        GarvoTo.modPublic.g_isAttributeViewerOpen = False : GarvoTo.modPublic.g_isQueryToolOpen = False
        GarvoTo.modPublic.g_isAbuttersToolOpen = False : GarvoTo.modPublic.g_isWebPublisherOpen = False
        Dim form As New GarvoTo.Form1()
        Dim failure As Exception = Nothing
        Dim ran As Boolean = False
        AddHandler form.Shown, Sub()
                                   Dim t As New Timer With {.Interval = 50}
                                   AddHandler t.Tick, Sub()
                                                          t.Stop()
                                                          ran = True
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
        Assert.True(ran, "The main window never came up")
    End Sub
End Module
