' Starts the main map window and builds the runtime environment that every later step depends on.
' It refuses to run a second copy, validates the license setup, and sets the g_*Path globals. In
' per-user mode it seeds folders under the user's application-data path from the install folders,
' can refresh them from a network share according to update.txt, and then switches each global to
' the user copy. Once the paths are final it clears the temp folder, reads the advanced config,
' creates the IG88 object held in GIS, runs loadAll and initMain, and backs up each .gis map into
' temp. Option Compare Text makes =, InStr and Replace in this file ignore case, but not
' String.Replace or Array.IndexOf.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports ms1138
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.ServiceProcess

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Four early exits end the application: another instance running, a license directory that
    ''' can't be found, all licenses in use, and an unreadable license config. The first happens
    ''' before the splash appears; the license exits happen before any map or config is loaded.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim filez() As String
        Dim k As Long
        Dim t As String
        Dim h As IntPtr
        Dim h1 As IntPtr
        Dim h3 As IntPtr
        Dim ic As System.Drawing.Icon
        Dim z As Integer
        Dim sc As ServiceController
        Dim ex As Exception
        ' g_isDemo is set True unconditionally here, so the evaluation title and the closing
        ' welcome box are always shown.
        g_isDemo = True
        If CheckInstanceOfApp() = True Then
            Close()
            Application.Exit()
            Exit Sub
        End If
        ' Showing and then hiding g_frmInfo creates the form and its window up front, so it exists
        ' invisibly for later use.
        g_frmInfo.Show()
        g_frmInfo.Visible = False
        ' g_AllDone stays False for the whole load and only becomes True after the last step near
        ' the end of this handler.
        g_AllDone = False
        If g_isDemo Then
            Me.Text = "SyteVio-MunicipalGIS Desktop - Evaluation"
        End If
        ' Records in wasErrorRep whether the service was running, then stops it if it reports that
        ' it can be stopped. Any exception, such as the service not existing, is swallowed by the
        ' empty Catch and loading continues.
        Try
            sc = New System.ServiceProcess.ServiceController()
            sc.DisplayName = "Error Reporting Service"
            If sc.Status = ServiceControllerStatus.Running Then
                wasErrorRep = True
            End If
            If sc.CanStop Then
                sc.Stop()
            End If
            sc.Close()
            sc.Dispose()
        Catch ex
        End Try
        ' ReDim with upper bound 0 gives each selection array exactly one element, at index 0,
        ' discarding any previous contents.
        ReDim g_REAL_SELECTION_IDs(0)
        ReDim g_REAL_SELECTION_PARCELIDs(0)
        ReDim g_REAL_SELECTION_TEXT(0)
        ReDim g_REAL_SELECTION_POINTS(0)
        ReDim g_REAL_SELECTION_LINES(0)
        ReDim g_REAL_SELECTION_POLYS(0)
        ReDim g_REAL_SELECTION_BMP(0)
        ' Looks for an EDIT child inside the combo box and sends EM_SETREADONLY so entries can be
        ' picked from the list but not typed. A combo without an edit child yields a zero handle
        ' and nothing is sent; the same pattern follows for comboPlugins and comboLabelType.
        h = FindWindowEx(comboOpenMap.Handle, 0, "EDIT", "")
        If Not (h.Equals(IntPtr.Zero)) Then
            SendMessage(h, EM_SETREADONLY, True, 0)
        End If
        h1 = FindWindowEx(comboPlugins.Handle, 0, "EDIT", "")
        If Not (h1.Equals(IntPtr.Zero)) Then
            SendMessage(h1, EM_SETREADONLY, True, 0)
        End If
        h3 = FindWindowEx(comboLabelType.Handle, 0, "EDIT", "")
        If Not (h3.Equals(IntPtr.Zero)) Then
            SendMessage(h3, EM_SETREADONLY, True, 0)
        End If
        'make setting for 2006 update
        g_RasterPrefix = "PH_"
        ' Raster extensions are stored without a leading dot; ReDim(4) gives indexes 0 to 4.
        ReDim g_RasterTypes(4)
        g_RasterTypes(0) = "tif"
        g_RasterTypes(1) = "gif"
        g_RasterTypes(2) = "jpg"
        g_RasterTypes(3) = "png"

        ' DoEvents lets the splash paint before the long synchronous load below keeps the UI
        ' thread busy.
        m_SplashForm.Show()
        Application.DoEvents()
        m_SplashForm.Refresh()

        ' Scale choices are added as text in ascending order from 10 to 10000, so code reading
        ' this combo receives strings, not numbers.
        cboSetScale.Items.Add("10")
        cboSetScale.Items.Add("20")
        cboSetScale.Items.Add("40")
        cboSetScale.Items.Add("50")
        cboSetScale.Items.Add("80")
        cboSetScale.Items.Add("100")
        cboSetScale.Items.Add("120")
        cboSetScale.Items.Add("150")
        cboSetScale.Items.Add("180")
        cboSetScale.Items.Add("200")
        cboSetScale.Items.Add("240")
        cboSetScale.Items.Add("250")
        cboSetScale.Items.Add("280")
        cboSetScale.Items.Add("300")
        cboSetScale.Items.Add("350")
        cboSetScale.Items.Add("400")
        cboSetScale.Items.Add("450")
        cboSetScale.Items.Add("500")
        cboSetScale.Items.Add("600")
        cboSetScale.Items.Add("700")
        cboSetScale.Items.Add("800")
        cboSetScale.Items.Add("900")
        cboSetScale.Items.Add("1000")
        cboSetScale.Items.Add("1200")
        cboSetScale.Items.Add("1500")
        cboSetScale.Items.Add("2000")
        cboSetScale.Items.Add("3000")
        cboSetScale.Items.Add("4000")
        cboSetScale.Items.Add("5000")
        cboSetScale.Items.Add("6000")
        cboSetScale.Items.Add("8000")
        cboSetScale.Items.Add("10000")

        ' Buffer distances use the same ascending series as the scale list but stop at 1000.
        cboBufferDist.Items.Add("10")
        cboBufferDist.Items.Add("20")
        cboBufferDist.Items.Add("40")
        cboBufferDist.Items.Add("50")
        cboBufferDist.Items.Add("80")
        cboBufferDist.Items.Add("100")
        cboBufferDist.Items.Add("120")
        cboBufferDist.Items.Add("150")
        cboBufferDist.Items.Add("180")
        cboBufferDist.Items.Add("200")
        cboBufferDist.Items.Add("240")
        cboBufferDist.Items.Add("250")
        cboBufferDist.Items.Add("280")
        cboBufferDist.Items.Add("300")
        cboBufferDist.Items.Add("350")
        cboBufferDist.Items.Add("400")
        cboBufferDist.Items.Add("450")
        cboBufferDist.Items.Add("500")
        cboBufferDist.Items.Add("600")
        cboBufferDist.Items.Add("700")
        cboBufferDist.Items.Add("800")
        cboBufferDist.Items.Add("900")
        cboBufferDist.Items.Add("1000")

        ' Every folder global ends in a backslash so later code can append file names directly;
        ' g_ConfigPath is the only one naming a file.
        g_AppPath = Application.StartupPath & "\"
        g_DemoPath = Application.StartupPath & "\Demo\"
        g_FontPath = Application.StartupPath & "\Fonts\"
        g_ConfigPath = Application.StartupPath & "\Config\config.cfg"
        g_ConfigDir = Application.StartupPath & "\Config\"
        g_DataPath = Application.StartupPath & "\Data\"
        g_ProjectPath = Application.StartupPath & "\Maps\"
        g_LocalProjectPath = g_ProjectPath
        g_PluginPath = Application.StartupPath & "\Plugins\"
        g_TempPath = Application.StartupPath & "\Temp\"
        g_BackgroundPath = Application.StartupPath & "\Backgrounds\"
        g_ImagesPath = Application.StartupPath & "\Images\"
        g_LogoPath = Application.StartupPath & "\Logo\"
        g_IconPath = Application.StartupPath & "\Icon\"
        g_TemplatesPath = Application.StartupPath & "\Templates\"
        g_UtilitiesPath = Application.StartupPath & "\Utilities\"
        g_BinPath = Application.StartupPath & "\Bin\"
        g_DocumentsPath = Application.StartupPath & "\Documents\"
        g_PhotoPath = Application.StartupPath & "\Photos\"
        g_ListPath = Application.StartupPath & "\List\"
        g_LicenseFile = "controller.txt"

        ' z <= 0 means the license config could not be read and the app closes. z = 2 is treated
        ' as a missing license directory, but only when licensing is managed. Any other positive
        ' value continues.
        z = ReadNetworkLicenseConfigFile(Application.StartupPath & "\Config\netcon.txt", g_LicenseFile)


        If z > 0 Then
            ' The flag is converted with CDbl and any value above zero counts as on; for example
            ' "1" becomes 1.0 and enables managed licensing.
            If CDbl(g_isLicenseManaged) > 0 Then
                ' The license file name becomes a full path only in managed mode; otherwise it
                ' stays the bare name returned by ReadNetworkLicenseConfigFile.
                g_LicenseFile = g_LicenseDirectory & g_LicenseFile
                If z = 2 Then
                    MsgBox("Can't find Network License Manager directory:" & Chr(13) & Chr(10) & g_LicenseDirectory)
                    Me.Close()
                    Application.Exit()
                    Exit Sub
                End If
                ' A False result means all g_LicenseNumber seats are taken, so the app closes
                ' instead of starting.
                If Not NetworkLicenseCheck(g_LicenseDirectory) Then
                    MsgBox(g_LicenseNumber & " licenses already in use.  Please contact your System Administrator")
                    Me.Close()
                    Application.Exit()
                    Exit Sub
                End If
            End If
        Else
            MsgBox("Error reading license configuration file")
            Me.Close()
            Application.Exit()
            Exit Sub
        End If

        ' Subfolder names are appended straight onto g_NetworkPath, so it needs a trailing
        ' backslash. For example, "N:\GIS\" gives "N:\GIS\Config\".
        If CDbl(g_isNetworkDirectory) > 0 Then
            g_N_ConfigDir = g_NetworkPath & "Config\"
            g_N_DataPath = g_NetworkPath & "Data\"
            g_N_ProjectPath = g_NetworkPath & "Maps\"
            g_N_LocalProjectPath = g_N_ProjectPath
            g_N_LogoPath = g_NetworkPath & "Logo\"
            g_N_IconPath = g_NetworkPath & "Icon\"
            g_N_TemplatesPath = g_NetworkPath & "Templates\"
            g_N_DocumentsPath = g_NetworkPath & "Documents\"
            g_N_PhotoPath = g_NetworkPath & "Photos\"
        End If

        ' In per-user mode each folder is created under UserAppDataPath; CreateDirectory leaves
        ' existing folders alone. Each install folder is then copied across and its global
        ' switched to the user copy.
        If CDbl(g_UseUserDir) > 0 Then
            t = Application.UserAppDataPath
            Directory.CreateDirectory(t & "\Config\")
            Directory.CreateDirectory(t & "\Temp\")
            Directory.CreateDirectory(t & "\Maps\")
            Directory.CreateDirectory(t & "\Fonts\")
            Directory.CreateDirectory(t & "\Data\")
            Directory.CreateDirectory(t & "\Data\Tables\")
            Directory.CreateDirectory(t & "\Data\Lookup\")
            Directory.CreateDirectory(t & "\Plugins\")
            Directory.CreateDirectory(t & "\Images\")
            Directory.CreateDirectory(t & "\Logo\")
            Directory.CreateDirectory(t & "\Icon\")
            Directory.CreateDirectory(t & "\Templates\")
            Directory.CreateDirectory(t & "\Documents\")
            Directory.CreateDirectory(t & "\Photos\")

            ' The copy runs only when the user Config folder is empty, so after the first run the
            ' user's own files are never replaced. GetFiles is not recursive, so subfolders are
            ' not copied.
            Dim dir As String = g_ConfigDir
            Dim dir2 As String = t & "\Config\"
            Dim fil() As String = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then

                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        ' Replace strips the install folder to leave the file name. With dir
                        ' "C:\App\Config\" and file "C:\App\Config\config.cfg", this gives
                        ' "config.cfg", copied to the user Config folder.
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            ' The Normal attribute clears any read-only flag carried over from the
                            ' install copy, so the user copy can be edited.
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)

                        End If
                    Next
                End If
            End If

            ' The switch happens only after the copy, because the copy reads the install folder
            ' through g_ConfigDir; from here config.cfg is read from the user folder.
            g_ConfigDir = t & "\Config\"
            g_ConfigPath = g_ConfigDir & "config.cfg"


            dir = g_TempPath
            dir2 = t & "\Temp\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_TempPath = t & "\Temp\"

            dir = g_ProjectPath
            dir2 = t & "\Maps\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_ProjectPath = t & "\Maps\"
            g_LocalProjectPath = g_ProjectPath

            dir = g_FontPath
            dir2 = t & "\Fonts\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_FontPath = t & "\Fonts\"

            ' Data, Tables and Lookup skip the empty-folder test. Each start copies any install
            ' file the user folder lacks but never overwrites one it already has, so newly shipped
            ' files arrive while edited ones stay.
            dir = g_DataPath
            dir2 = t & "\Data\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                fil = Directory.GetFiles(dir, "*.*")
                For k = 0 To fil.GetLength(0) - 1
                    If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                        File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                        File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                    End If
                Next
            End If

            ' The source path is built from the install g_DataPath, which is why g_DataPath is
            ' switched only after Tables and Lookup are done.
            dir = g_DataPath & "\Tables\"
            dir2 = t & "\Data\Tables\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                fil = Directory.GetFiles(dir, "*.*")
                For k = 0 To fil.GetLength(0) - 1
                    If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                        File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                        File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                    End If
                Next
            End If


            dir = g_DataPath & "\Lookup\"
            dir2 = t & "\Data\Lookup\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                fil = Directory.GetFiles(dir, "*.*")
                For k = 0 To fil.GetLength(0) - 1
                    If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                        File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                        File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                    End If
                Next
            End If


            g_DataPath = t & "\Data\"

            dir = g_PluginPath
            dir2 = t & "\Plugins\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_PluginPath = t & "\Plugins\"

            dir = g_ImagesPath
            dir2 = t & "\Images\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_ImagesPath = t & "\Images\"


            dir = g_LogoPath
            dir2 = t & "\Logo\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_LogoPath = t & "\Logo\"

            dir = g_IconPath
            dir2 = t & "\Icon\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_IconPath = t & "\Icon\"

            dir = g_TemplatesPath
            dir2 = t & "\Templates\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_TemplatesPath = t & "\Templates\"

            dir = g_DocumentsPath
            dir2 = t & "\Documents\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            ' Documents are the exception: their copies are marked ReadOnly rather
                            ' than Normal.
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.ReadOnly)
                        End If
                    Next
                End If
            End If
            g_DocumentsPath = t & "\Documents\"

            dir = g_PhotoPath
            dir2 = t & "\Photos\"
            fil = Nothing
            If Directory.Exists(dir2) Then
                If Directory.GetFiles(dir2).Length < 1 Then
                    fil = Directory.GetFiles(dir, "*.*")
                    For k = 0 To fil.GetLength(0) - 1
                        If Not File.Exists(dir2 & Replace(fil(k), dir, "")) Then
                            File.Copy(fil(k), (dir2) & Replace(fil(k), dir, ""), True)
                            File.SetAttributes(dir2 & Replace(fil(k), dir, ""), FileAttributes.Normal)
                        End If
                    Next
                End If
            End If
            g_PhotoPath = t & "\Photos\"
            ' The network refresh sits inside per-user mode and runs after every global has been
            ' switched, so CopyFiles writes into the user folders. update.txt lists which folders
            ' to pull, one name per line.
            If CDbl(g_isNetworkDirectory) > 0 Then
                Dim lines() As String
                ' The array holds 21 entries (indexes 0 to 20), one per line read; slots with no
                ' line stay Nothing.
                ReDim lines(20)
                Dim lineCount As Integer = 0
                Dim filestream As FileStream = File.OpenRead(g_N_ConfigDir & "update.txt")
                Dim streamreader As New StreamReader(filestream)

                While streamreader.Peek() > -1
                    lines(lineCount) = streamreader.ReadLine()
                    lineCount = lineCount + 1
                End While
                streamreader.Close()
                filestream = Nothing
                Dim m_Reload As New frmCopy()
                m_Reload.Show()
                m_Reload.ProgressBar1.Maximum = 100
                m_Reload.Refresh()

                m_Reload.Label3.Text = "Configuration Files..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 5
                m_Reload.Refresh()
                ' Array.IndexOf uses exact, case-sensitive equality that Option Compare Text does
                ' not affect. A line must therefore read exactly "Config", with no extra spaces,
                ' for that folder to be pulled.
                If Array.IndexOf(lines, "Config") > -1 Then
                    CopyFiles(g_N_ConfigDir, g_ConfigDir, True, True, m_Reload, FileAttributes.Normal)
                End If

                m_Reload.Label3.Text = "Map Files..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 10
                m_Reload.Refresh()
                If Array.IndexOf(lines, "Maps") > -1 Then
                    CopyFiles(g_N_ProjectPath, g_ProjectPath, True, True, m_Reload, FileAttributes.Normal)
                End If

                m_Reload.Label3.Text = "Data Files..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 20
                m_Reload.Refresh()
                If Array.IndexOf(lines, "Data") > -1 Then
                    CopyFiles(g_N_DataPath, g_DataPath, True, True, m_Reload, FileAttributes.Normal)
                End If

                m_Reload.Label3.Text = "Tables..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 30
                m_Reload.Refresh()
                ' Nested folders are named with a backslash in update.txt, for example
                ' "Data\Tables".
                If Array.IndexOf(lines, "Data\Tables") > -1 Then
                    CopyFiles(g_N_DataPath & "Tables\", g_DataPath & "Tables\", True, True, m_Reload, FileAttributes.Normal)
                End If

                m_Reload.Label3.Text = "Lookup Tables..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 40
                m_Reload.Refresh()
                If Array.IndexOf(lines, "Data\Lookup") > -1 Then
                    CopyFiles(g_N_DataPath & "Lookup\", g_DataPath & "Lookup\", True, True, m_Reload, FileAttributes.Normal)
                End If

                m_Reload.Label3.Text = "Logo Files..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 50
                m_Reload.Refresh()
                If Array.IndexOf(lines, "Logo") > -1 Then
                    CopyFiles(g_N_LogoPath, g_LogoPath, True, True, m_Reload, FileAttributes.Normal)
                End If

                m_Reload.Label3.Text = "Icon Files..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 60
                m_Reload.Refresh()
                If Array.IndexOf(lines, "Icon") > -1 Then
                    CopyFiles(g_N_IconPath, g_IconPath, True, True, m_Reload, FileAttributes.Normal)
                End If

                m_Reload.Label3.Text = "Template Files..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 70
                m_Reload.Refresh()
                If Array.IndexOf(lines, "Templates") > -1 Then
                    CopyFiles(g_N_TemplatesPath, g_TemplatesPath, True, True, m_Reload, FileAttributes.Normal)
                End If

                m_Reload.Label3.Text = "Documents..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 80
                m_Reload.Refresh()
                If Array.IndexOf(lines, "Documents") > -1 Then
                    ' Network documents are copied with ReadOnly, matching the seeding of the user
                    ' Documents folder above.
                    CopyFiles(g_N_DocumentsPath, g_DocumentsPath, True, True, m_Reload, FileAttributes.ReadOnly)
                End If

                m_Reload.Label3.Text = "Photos..."
                m_Reload.Label3.Refresh()
                m_Reload.ProgressBar1.Value = 90
                m_Reload.Refresh()
                If Array.IndexOf(lines, "Photos") > -1 Then
                    CopyFiles(g_N_PhotoPath, g_PhotoPath, True, True, m_Reload, FileAttributes.Normal)
                End If

                ' The bar moves in steps of 5, then 10 through 90, one step per folder whether or
                ' not it was copied, and reaches 100 before the copy form is hidden.
                m_Reload.ProgressBar1.Value = 100
                m_Reload.Hide()
                lines = Nothing
            End If
        End If
        ' The icon is read at 16x16 from icon5.ico in the final icon folder, and the same Icon
        ' object is shared by the main form and g_frmInfo.
        If File.Exists(g_IconPath & "icon5.ico") Then
            Dim streamIcon As New System.IO.StreamReader(g_IconPath & "icon5.ico")
            'Assign the streamIcon to an Icon object

            ic = New System.Drawing.Icon(streamIcon.BaseStream, 16, 16)
            'Assign the Icon property of the form to the Icon object: ic
            Me.Icon = ic
            g_frmInfo.Icon = ic
            streamIcon.Close()
            streamIcon = Nothing
        End If


        ' Any image already in the legend picture box is disposed before the maps load.
        If Not pbLegend.Image Is Nothing Then
            pbLegend.Image.Dispose()
        End If

        ' Deletes every top-level file in g_TempPath, which in per-user mode is now the user Temp
        ' folder. Subfolders are not touched.
        filez = Directory.GetFiles(g_TempPath, "*.*")
        For k = 0 To filez.GetLength(0) - 1
            File.Delete(filez(k))
        Next

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        strDLLs = Nothing
        ' The advanced config is read only after g_ConfigDir is final, and GIS is created before
        ' loadAll and initMain run.
        ReadAdvancedConfigFile()
        GIS = New IG88()
        ' Mono's anchoring leaves the map panel larger than its tab page; the map is drawn at PB1's size.
        panelPB1.Size = Map.ClientSize

        ' Splash progress jumps to 20 here, 90 after initMain, and 100 at the end.
        m_SplashForm.ProgressBar1.Value = 20

        loadAll()

        Call initMain()


        lstboxAllExtents.Items.Clear()
        ' The start view is the first extent that btnPREV returns to.
        If m_isMapLoaded Then lstboxAllExtents.Items.Add(GIS.IG88_Extent)
        m_SplashForm.ProgressBar1.Value = 90

        ' Each map is backed up into temp with a .bkp extension. For example,
        ' "C:\App\Maps\town.gis" becomes "C:\App\Temp\town.bkp".
        filez = Directory.GetFiles(g_ProjectPath, "*.gis")
        For k = 0 To filez.GetLength(0) - 1
            ' String.Replace is ordinal and case-sensitive, unlike VB Replace above. The project
            ' path and ".gis" must match the casing GetFiles returns, and ".gis" is replaced
            ' wherever it appears in the path.
            t = filez(k).Replace(".gis", ".bkp")
            t = t.Replace(g_ProjectPath, g_TempPath)
            ' File.Copy without overwrite throws when the target exists, so an older backup is
            ' deleted first.
            If File.Exists(t) Then
                File.Delete(t)
            End If
            File.Copy(filez(k), t)
        Next





        m_SplashForm.ProgressBar1.Value = 100
        ' The splash is hidden and its reference dropped, so later code cannot reuse it.
        m_SplashForm.Hide()
        m_SplashForm = Nothing
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Focus goes to the map chooser; g_AllDone becomes True only after every load step has
        ' finished.
        comboOpenMap.Focus()
        g_AllDone = True
        If g_isDemo Then
            MsgBox("Welcome to the evaluation version of SyteVio-MunicipalGIS Desktop" & Chr(13) & Chr(10) & "Please enjoy your visit to our mythical town of Pleasantville, USA" & Chr(13) & Chr(10) & "To purchase the full version and install data from your town," & Chr(13) & Chr(10) & "please visit www.town-maps-vendor.example")
        End If
    End Sub

    ''' <summary>
    ''' True when another copy of this program is running. Mono names its own process after the exe
    ''' but every other managed program "mono" or "mono-sgen", so there a process counts when its
    ''' command line names this exe.
    ''' </summary>
    Private Function CheckInstanceOfApp() As Boolean
        ' Compares every running process against this one: by name first, then by command line for
        ' processes named mono.
        Dim pMe As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
        Dim strExe As String = Path.GetFileName(Application.ExecutablePath)
        Dim p As System.Diagnostics.Process
        For Each p In System.Diagnostics.Process.GetProcesses()
            ' This process is skipped by Id, since its own name always matches.
            If p.Id <> pMe.Id Then
                Try
                    ' Under Option Compare Text this name comparison ignores case.
                    If p.ProcessName = pMe.ProcessName Then Return True
                    ' /proc/<id>/cmdline holds the process arguments separated by NUL characters,
                    ' and InStr > 0 means the exe file name appears anywhere in them, including
                    ' inside a longer name. Where /proc doesn't exist, the read throws and the
                    ' process is skipped.
                    If p.ProcessName.StartsWith("mono") AndAlso InStr(File.ReadAllText("/proc/" & p.Id & "/cmdline"), strExe) > 0 Then Return True
                Catch ex As Exception
                    ' A process that ends during the scan is skipped.
                End Try
            End If
        Next
        ' False only when no other process matched by name or command line.
        Return False
    End Function
End Class
