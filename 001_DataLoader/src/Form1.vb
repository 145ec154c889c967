' Copies a bundled set of folders from a Data folder beside the program into an installed
' application tree, then exits. All the work happens in the form's Load handler. It picks a
' destination root, either a fixed path or one from the app config, and pairs each source folder
' with its installed folder. It then copies each pair's files in turn. ProgressBar1 steps through
' the folder stages, while ProgressBar2 and Label3 track the files of the current stage. When
' every stage is done, a completion message is shown and the application closes, so the form
' exists only to show progress.
Option Strict On
Option Explicit On 
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Copy errors are not caught here. An exception from Copy or SetAttributes leaves the handler,
    ''' so the later folders are not copied and the completion message is not shown.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All copying runs on the UI thread inside Load, so the form is shown and painted here or
        ' it would stay blank until the end. Inside Load the form already counts as visible, so it
        ' is hidden first for Visible = True to show it; DoEvents lets it paint.
        Me.Visible = False
        Me.Visible = True
        ' TopMost keeps the progress window in front of other windows for the whole copy.
        Me.TopMost = True
        Me.Refresh()
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        ProgressBar1.Value = 10
        ' k holds the full source paths of one folder at a time and is reused by every stage. i is
        ' a Long, so each use converts it with CInt, both for indexing and for the progress value.
        Dim i As Long, k() As String

        ' copy files
        Dim sStartDir As String = Application.StartupPath & "\Data\"
        ' Every target folder below is built from this destination path.
        Dim sEndDir As String = "C:\Program Files\PelleTro\MunicipalGIS\"
        ' InstallPath in DataLoader.exe.config, relative to this program's folder, points it elsewhere.
        Dim sInstallPath As String = System.Configuration.ConfigurationManager.AppSettings("InstallPath")
        ' AppSettings gives Nothing when the key is absent, and in Visual Basic Nothing compares
        ' equal to "", so a missing or empty key keeps the fixed path. The value must end with a
        ' backslash because folder names are appended with no separator; for example "Target\"
        ' gives StartupPath\Target\Maps\.
        If sInstallPath <> "" Then sEndDir = Application.StartupPath & "\" & sInstallPath

        ' data directories
        Dim putMapsHere As String = sEndDir & "Maps\"
        Dim putDataHere As String = sEndDir & "Data\"
        Dim putConfigHere As String = sEndDir & "Config\"
        ' Lookup and Tables sit at the top level of the bundle but go under Data in the installed
        ' tree.
        Dim putLookupHere As String = sEndDir & "Data\Lookup\"
        Dim putTablesHere As String = sEndDir & "Data\Tables\"
        ' Labels go into a plugin's folder under the installed tree, so they are copied only when
        ' that plugin folder already exists.
        Dim putLabelsHere As String = sEndDir & "Plugins\AbuttersTool\Labels\"
        Dim putLogoHere As String = sEndDir & "Logo\"
        Dim putPhotosHere As String = sEndDir & "Photos\"
        Dim putDocumentsHere As String = sEndDir & "Documents\"

        Dim getMapsFromHere As String = sStartDir & "Maps\"
        Dim getDataFromHere As String = sStartDir & "Data\"
        Dim getConfigFromHere As String = sStartDir & "Config\"
        Dim getLookupFromHere As String = sStartDir & "Lookup\"
        Dim getTablesFromHere As String = sStartDir & "Tables\"
        Dim getLabelsFromHere As String = sStartDir & "Labels\"
        Dim getLogoFromHere As String = sStartDir & "Logo\"
        Dim getPhotosFromHere As String = sStartDir & "Photos\"
        Dim getDocumentsFromHere As String = sStartDir & "Documents\"

        ' begin copying
        'copy maps
        ProgressBar1.Value = 20
        Label3.Text = "Installing Maps..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        ' A folder is only filled if the installed folder already exists; it is never created. A
        ' folder missing from the bundle is skipped.
        If System.IO.Directory.Exists(putMapsHere) AndAlso System.IO.Directory.Exists(getMapsFromHere) Then
            k = System.IO.Directory.GetFiles(getMapsFromHere, "*.*")
            ' ProgressBar2 runs from 0 to the file count, and each file sets the value to its
            ' index just before it is copied, so with 5 files the bar shows 0 through 4. An empty
            ' folder gives Maximum 0, and the loop runs no times.
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                ' GetFiles returns each path starting with the folder path it was given, so
                ' Replace strips that prefix and leaves only the file name. For example,
                ' StartupPath\Data\Maps\roads.shp becomes roads.shp and is copied to putMapsHere &
                ' "roads.shp". The True argument overwrites a file that is already installed.
                System.IO.File.Copy(k(CInt(i)), putMapsHere & Replace(k(CInt(i)), getMapsFromHere, ""), True)
                ' Setting Normal clears a read-only flag carried over from the source. File.Copy
                ' with overwrite fails on a read-only target, so without this a later run would
                ' stop at that file.
                System.IO.File.SetAttributes(putMapsHere & Replace(k(CInt(i)), getMapsFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If

        'copy documents
        ProgressBar1.Value = 30
        Label3.Text = "Installing Documents..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        If System.IO.Directory.Exists(putDocumentsHere) AndAlso System.IO.Directory.Exists(getDocumentsFromHere) Then
            k = System.IO.Directory.GetFiles(getDocumentsFromHere, "*.*")
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                System.IO.File.Copy(k(CInt(i)), putDocumentsHere & Replace(k(CInt(i)), getDocumentsFromHere, ""), True)
                System.IO.File.SetAttributes(putDocumentsHere & Replace(k(CInt(i)), getDocumentsFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If

        'copy data
        Label3.Text = "Installing Data Files..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        If System.IO.Directory.Exists(putDataHere) AndAlso System.IO.Directory.Exists(getDataFromHere) Then
            ' GetFiles with a pattern searches only the top folder, so subfolders of a source
            ' folder are not copied. Lookup and Tables have their own stages instead.
            k = System.IO.Directory.GetFiles(getDataFromHere, "*.*")
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                System.IO.File.Copy(k(CInt(i)), putDataHere & Replace(k(CInt(i)), getDataFromHere, ""), True)
                System.IO.File.SetAttributes(putDataHere & Replace(k(CInt(i)), getDataFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If

        'copy config
        ProgressBar1.Value = 40
        Label3.Text = "Installing Config Files..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        If System.IO.Directory.Exists(putConfigHere) AndAlso System.IO.Directory.Exists(getConfigFromHere) Then
            k = System.IO.Directory.GetFiles(getConfigFromHere, "*.*")
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                System.IO.File.Copy(k(CInt(i)), putConfigHere & Replace(k(CInt(i)), getConfigFromHere, ""), True)
                System.IO.File.SetAttributes(putConfigHere & Replace(k(CInt(i)), getConfigFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If

        'copy lookups
        ProgressBar1.Value = 50
        Label3.Text = "Installing Lookup Tables..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        If System.IO.Directory.Exists(putLookupHere) AndAlso System.IO.Directory.Exists(getLookupFromHere) Then
            k = System.IO.Directory.GetFiles(getLookupFromHere, "*.*")
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                System.IO.File.Copy(k(CInt(i)), putLookupHere & Replace(k(CInt(i)), getLookupFromHere, ""), True)
                System.IO.File.SetAttributes(putLookupHere & Replace(k(CInt(i)), getLookupFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If

        'copy tables
        ProgressBar1.Value = 60
        Label3.Text = "Installing Tables..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        If System.IO.Directory.Exists(putTablesHere) AndAlso System.IO.Directory.Exists(getTablesFromHere) Then
            k = System.IO.Directory.GetFiles(getTablesFromHere, "*.*")
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                System.IO.File.Copy(k(CInt(i)), putTablesHere & Replace(k(CInt(i)), getTablesFromHere, ""), True)
                System.IO.File.SetAttributes(putTablesHere & Replace(k(CInt(i)), getTablesFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If

        ProgressBar1.Value = 70
        Label3.Text = "Installing Labels..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        If System.IO.Directory.Exists(putLabelsHere) AndAlso System.IO.Directory.Exists(getLabelsFromHere) Then
            k = System.IO.Directory.GetFiles(getLabelsFromHere, "*.*")
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                System.IO.File.Copy(k(CInt(i)), putLabelsHere & Replace(k(CInt(i)), getLabelsFromHere, ""), True)
                System.IO.File.SetAttributes(putLabelsHere & Replace(k(CInt(i)), getLabelsFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If

        'copy logo
        ProgressBar1.Value = 80
        Label3.Text = "Installing Logos..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        If System.IO.Directory.Exists(putLogoHere) AndAlso System.IO.Directory.Exists(getLogoFromHere) Then
            k = System.IO.Directory.GetFiles(getLogoFromHere, "*.*")
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                System.IO.File.Copy(k(CInt(i)), putLogoHere & Replace(k(CInt(i)), getLogoFromHere, ""), True)
                System.IO.File.SetAttributes(putLogoHere & Replace(k(CInt(i)), getLogoFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If

        ' Photos are the last stage, so ProgressBar1 reaches 100 only after every folder has been
        ' handled.
        ProgressBar1.Value = 90
        Label3.Text = "Installing Photos..."
        Label3.Refresh()
        ProgressBar2.Value = 0
        If System.IO.Directory.Exists(putPhotosHere) AndAlso System.IO.Directory.Exists(getPhotosFromHere) Then
            k = System.IO.Directory.GetFiles(getPhotosFromHere, "*.*")
            ProgressBar2.Maximum = k.Length
            For i = 0 To k.GetLength(0) - 1
                ProgressBar2.Value = CInt(i)
                System.IO.File.Copy(k(CInt(i)), putPhotosHere & Replace(k(CInt(i)), getPhotosFromHere, ""), True)
                System.IO.File.SetAttributes(putPhotosHere & Replace(k(CInt(i)), getPhotosFromHere, ""), IO.FileAttributes.Normal)
            Next
        End If
        ProgressBar1.Value = 100
        ' MsgBox blocks until the user dismisses it. Only then is the cursor reset and
        ' Application.Exit called, which closes this form and ends the program.
        MsgBox("Installation complete")
        Me.Cursor = Nothing
        Application.Exit()

    End Sub

End Class
