' Answers the message boxes that the programs show while a test drives them.
Public Module Dialogs
    Public Answered As New List(Of String)

    ''' <summary>Runs action with a UI timer that presses OK on every message box that opens.</summary>
    Public Sub AnswerMessageBoxes(action As Action)
        ' An exception that an event handler lets out fails the test, and ends the message loop so that a
        ' window it leaves open does not hang the test. Without a handler Mono prints it and ends every
        ' message loop, and the tests after it hang.
        Dim fault As Exception = Nothing
        Dim onFault As Threading.ThreadExceptionEventHandler = Sub(s, e)
                                                                  If fault Is Nothing Then fault = e.Exception
                                                                  Application.ExitThread()
                                                              End Sub
        AddHandler Application.ThreadException, onFault
        Try
            WhileTicking(100, Sub(t)
                                  For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                      If f.GetType().Name.Contains("MessageBox") Then
                                          ' Mono's message box draws its text itself and keeps it in msgbox_text.
                                          Answered.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                          f.Close()
                                      End If
                                  Next
                              End Sub, action)
        Finally
            RemoveHandler Application.ThreadException, onFault
        End Try
        If fault IsNot Nothing Then Throw New Exception("An event handler failed: " & fault.ToString(), fault)
    End Sub

    ''' <summary>Runs action with a UI timer that calls tick every interval ms until action returns.</summary>
    Public Sub WhileTicking(interval As Integer, tick As Action(Of Timer), action As Action)
        Dim t As New Timer With {.Interval = interval}
        AddHandler t.Tick, Sub() tick(t)
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub
End Module
