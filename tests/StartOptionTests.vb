' Start options of netcon.txt and config.cfg, kiosk mode and closing. Each test sets its
' option in the test host's own install (build/tests) and puts the files back afterwards.
Public Class StartOptionTests
    Private ReadOnly Here As String = Application.StartupPath & "/"

    ''' <summary>Runs body with Config\netcon.txt replaced (unless Nothing) and config.cfg lines set
    ''' ("n=value", encrypted as the program does), then restores both files.</summary>
    Private Sub WithSettings(netcon As String, body As Action, ParamArray lines As String())
        Dim files = {Here & "Config/netcon.txt", Here & "Config/config.cfg"}
        Dim saved = files.Select(Function(p) File.ReadAllBytes(p)).ToArray()
        Try
            If netcon IsNot Nothing Then File.WriteAllText(files(0), netcon)
            Dim cfg = File.ReadAllLines(files(1))
            For Each l In lines
                cfg(CInt(l.Split("="c)(0)) - 1) = GarvoTo.modEncrypt.Crypt(l.Substring(l.IndexOf("="c) + 1), "CONFIG_KEY")
            Next
            File.WriteAllText(files(1), String.Join(vbLf, cfg) & vbLf)
            body()
        Finally
            For i = 0 To 1
                File.WriteAllBytes(files(i), saved(i))
            Next
            If Directory.Exists(Application.UserAppDataPath) Then Directory.Delete(Application.UserAppDataPath, True)
        End Try
    End Sub

    ''' <summary>Starts Form1 as Sub Main does; True if its window came up (it is then closed).</summary>
    Private Function Start() As Boolean
        Restart()
        Dim form As New GarvoTo.Form1()
        Dim shown = False
        ' Mono raises Shown even for a form closed in its Load; its window is gone by then.
        AddHandler form.Shown, Sub()
                                   shown = form.IsHandleCreated
                                   If shown Then form.BeginInvoke(New Action(AddressOf form.Close))
                               End Sub
        Dialogs.Answered.Clear()
        Dialogs.AnswerMessageBoxes(Sub() Application.Run(form))
        Restart()
        Return shown
    End Function

    ''' <summary>Application.Exit (which ends the program) closes the info window shared through modPublic,
    ''' in Mono even after Run has returned; each start here gets a new one, as a new process would.</summary>
    Private Sub Restart()
        GarvoTo.modPublic.g_frmInfo = New GarvoTo.frmInfo()
    End Sub

    ''' <summary>Runs act while a UI timer types text into the next input box and presses its OK.</summary>
    Private Sub AnswerInputBox(text As String, act As Action)
        Dialogs.WhileTicking(100, Sub(t)
                                      For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not TypeOf x Is GarvoTo.Form1).ToList()
                                          Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                                          Dim ok = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK")
                                          If box IsNot Nothing AndAlso ok IsNot Nothing Then
                                              t.Stop()
                                              box.Text = text
                                              ok.PerformClick()
                                          End If
                                      Next
                                  End Sub, act)
    End Sub

    <Fact>
    Public Sub PerUserFoldersAreSeededAndTheProgramRunsFromThem()
        WithSettings("\\server\MunicipalGIS\" & vbLf & "1" & vbLf & "0" & vbLf & "0" & vbLf,
                     Sub() MainWindow.Use(Sub(f)
                                              Assert.StartsWith(Application.UserAppDataPath, GarvoTo.modPublic.g_TempPath)
                                              Assert.True(File.Exists(Application.UserAppDataPath & "/Maps/Pleasantville.gis"))
                                              Assert.True(File.Exists(Application.UserAppDataPath & "/Temp/Pleasantville.map"))
                                              Assert.True(GarvoTo.modPublic.g_AllDone)
                                          End Sub))
    End Sub

    <Fact>
    Public Sub NetworkFolderCopiesTheListedFoldersWithProgress()
        Dim net = Path.Combine(Path.GetTempPath(), "garvoto-net-" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(net & "Config")
        Directory.CreateDirectory(net & "Maps")
        File.WriteAllText(net & "Config/update.txt", "Maps" & vbLf)
        File.Copy(Here & "Maps/Pleasantville.gis", net & "Maps/Netville.gis")
        Try
            WithSettings(net & vbLf & "1" & vbLf & "0" & vbLf & "1" & vbLf,
                         Sub() MainWindow.Use(Sub(f)
                                                  Assert.True(File.Exists(Application.UserAppDataPath & "/Maps/Netville.gis"))
                                                  Assert.Contains("Netville", f.comboOpenMap.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                                                  Dim copy = Application.OpenForms.OfType(Of GarvoTo.frmCopy)().Single()
                                                  Assert.Equal(100, copy.ProgressBar1.Value)
                                                  copy.Close()
                                              End Sub))
        Finally
            Directory.Delete(net, True)
        End Try
    End Sub

    ''' <summary>Licence manager on, network path net: the start must refuse with message.</summary>
    Private Sub AssertLicenceRefusal(net As String, message As String)
        WithSettings(net & vbLf & "0" & vbLf & "1" & vbLf & "0" & vbLf,
                     Sub()
                         Assert.False(Start())
                         Assert.Contains(Dialogs.Answered, Function(s) s.Contains(message))
                     End Sub)
    End Sub

    <Fact>
    Public Sub LicenceManagerWithoutItsFolderEndsTheStart()
        AssertLicenceRefusal(Path.Combine(Path.GetTempPath(), "garvoto-no-net-" & Guid.NewGuid().ToString("N")) & "/", "Can't find Network License Manager directory")
    End Sub

    <Fact>
    Public Sub KioskModeHidesControlsAndItsCloseButtonAsksThePasswordAndShutsDown()
        ' The window is also set maximised, which shows only under a window manager (none under xvfb-run).
        WithSettings(Nothing, Sub()
                                  Restart()
                                  Dim form As New GarvoTo.Form1()
                                  Dim failure As Exception = Nothing
                                  AddHandler form.Shown, Sub() form.BeginInvoke(New Action(
                                      Sub()
                                          Try
                                              Assert.Equal(FormBorderStyle.None, form.FormBorderStyle)
                                              Assert.True(form.Button9.Visible)
                                              Assert.False(form.btnExport.Visible)
                                              Assert.False(form.comboPlugins.Visible)
                                              Assert.False(form.comboOpenMap.Enabled)
                                              File.WriteAllText(GarvoTo.modPublic.g_TempPath & "kiosk.txt", "")
                                              AnswerInputBox("secret", AddressOf form.Button9.PerformClick)
                                          Catch ex As Exception
                                              failure = ex
                                              form.Close()
                                          End Try
                                      End Sub))
                                  Dim closed = False
                                  AddHandler form.FormClosed, Sub() closed = True
                                  Dialogs.AnswerMessageBoxes(Sub() Application.Run(form))
                                  Restart()
                                  If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
                                  Assert.True(closed)
                                  Assert.False(File.Exists(Here & "Temp/kiosk.txt"))
                              End Sub, "31=1", "35=1", "33=1", "36=1", "24=1", "25=secret")
    End Sub

    <Fact>
    Public Sub SettingsAskForThePasswordWhenProtected()
        WithSettings(Nothing, Sub() MainWindow.Use(Sub(f)
                                                       AnswerInputBox("wrong", AddressOf f.btnSettings.PerformClick)
                                                       Assert.Contains(Dialogs.Answered, Function(s) s.Contains("Password Incorrect"))
                                                       Assert.Empty(Application.OpenForms.OfType(Of GarvoTo.frmMapConfig2)())
                                                       AnswerInputBox("secret", AddressOf f.btnSettings.PerformClick)
                                                       Application.OpenForms.OfType(Of GarvoTo.frmMapConfig2)().Single().Close()
                                                   End Sub), "24=1", "25=secret")
    End Sub

    <Fact>
    Public Sub ClosingEmptiesTempAndReleasesTheSeat()
        ' Stands for a seat held since the start: an open stream on a scratch file.
        Dim seatFile = Path.GetTempFileName()
        Dim seat As FileStream = Nothing
        MainWindow.Use(Sub(f)
                           File.WriteAllText(GarvoTo.modPublic.g_TempPath & "left.txt", "")
                           seat = File.OpenWrite(seatFile)
                           GarvoTo.modPublic.LicenseFileStream = seat
                       End Sub)
        File.Delete(seatFile)
        Assert.False(File.Exists(Here & "Temp/left.txt"))
        Assert.Null(GarvoTo.modPublic.LicenseFileStream)
        Assert.False(seat.CanWrite)
    End Sub

    <Fact>
    Public Sub SecondStartEndsAtOnceAndLeavesTheRunningCopysFiles()
        ' The running copy: another instance of this test host (the exe CheckInstanceOfApp looks for),
        ' waiting for a key after running no test.
        Dim first = Process.Start(New ProcessStartInfo("mono", """" & Here & "xunit.console.exe"" """ & Here & "Tests.dll"" -method None -wait") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        Dim kept = Here & "Temp/running-copy.txt"
        File.WriteAllText(kept, "")
        Try
            Assert.False(Start())
            Assert.Empty(Dialogs.Answered)
            Assert.True(File.Exists(kept))
        Finally
            first.Kill()
            first.WaitForExit()
            File.Delete(kept)
        End Try
    End Sub
End Class
