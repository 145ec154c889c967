' Keeps named map bookmarks in a text file in g_PluginPath's Bookmarks folder and lets the user
' browse, add and delete them through two list boxes. Each line of the file is
' group###name###extent, and a group with no bookmarks is kept as a marker line whose name and
' extent are the word NOTHING. Load fills the group list, picking a group fills the name list, and
' picking a name puts the stored extent into the GIS settings and asks the calling Form1 to
' redraw. Every handler rereads the file instead of caching it; removals rewrite it through
' config_temp and additions append to it. Option Compare Text makes the = and <> matches on group
' and name case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Public Class frmBookmarkTool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only by the Form1 overload of New. The name-list handler reads its PB1 size and calls
    ''' its loadMap, so the form must be built through that overload before a bookmark is picked.
    ''' </summary>
    Private callingForm As Form1
    Public Sub New(ByVal newCallingForm As Form1)
        MyBase.New()
        InitializeComponent()
        callingForm = newCallingForm
    End Sub
    ''' <summary>
    ''' Leaves callingForm as Nothing, so picking a bookmark on a form built this way stops with a
    ''' NullReferenceException at callingForm.PB1.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub BookmarkTemp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The flag is raised here and lowered in frmBookmarkTool_Closed, so it is True while the
        ' form is open.
        g_isBookmarkToolOpen = True
        'populate the group box from config file
        Dim strTemp As String

        Dim lngIndex As Long

        Dim msFile As System.IO.FileStream
        Dim msReader As System.IO.StreamReader
        Dim strDir As String
        Dim strPathAndFile As String

        strDir = g_PluginPath & "Bookmarks\"
        strPathAndFile = strDir & "config"

        ' Creating the folder and an empty config here means the later handlers' existence checks
        ' normally pass; those handlers exit quietly instead of creating anything.
        If Not System.IO.Directory.Exists(strDir) Then
            System.IO.Directory.CreateDirectory(strDir)
        End If

        If Not System.IO.File.Exists(strPathAndFile) Then
            System.IO.File.Create(strPathAndFile).Close()
        End If

        msFile = System.IO.File.OpenRead(strPathAndFile)
        msReader = New System.IO.StreamReader(msFile)

        'read the file and load all lines with ### into the listbox
        While msReader.Peek > -1
            strTemp = msReader.ReadLine
            ' Lines without a separator, such as blank ones, are skipped before parseGroup, which
            ' would throw on them.
            lngIndex = InStr(strTemp, "###", CompareMethod.Text)
            If lngIndex > 0 Then
                Dim strTempGroup As String
                strTempGroup = parseGroup(strTemp)
                ' Several lines share a group, so each group is listed once. Items.Contains
                ' compares with Equals and is case-sensitive, unlike the = tests elsewhere under
                ' Option Compare Text.
                If lstGroups.Items.Contains(strTempGroup) = False Then
                    lstGroups.Items.Add(strTempGroup)
                End If
            End If
        End While
        msReader.Close()
    End Sub

    ''' <summary>
    ''' Rescans the whole file for the newly selected group and lists the names of its bookmarks.
    ''' Try/Finally closes the reader even if a malformed line makes a parse function throw.
    ''' </summary>
    Private Sub lstGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGroups.SelectedIndexChanged
        'Populate listbox with all the names in the selected group

        lstNames.Items.Clear()

        Dim strTemp As String
        Dim lngIndex As Long

        Dim msFile As System.IO.FileStream
        Dim msReader As System.IO.StreamReader
        Dim strDir As String
        Dim strPathAndFile As String

        strDir = g_PluginPath & "Bookmarks\"
        strPathAndFile = strDir & "config"


        If Not System.IO.Directory.Exists(strDir) Then
            Exit Sub
        End If

        If Not System.IO.File.Exists(strPathAndFile) Then
            Exit Sub
        End If

        msFile = System.IO.File.OpenRead(strPathAndFile)
        msReader = New System.IO.StreamReader(msFile)

        'read the file and load all lines with ### into the listbox
        Try
            While msReader.Peek > -1
                strTemp = msReader.ReadLine
                lngIndex = InStr(strTemp, "###", CompareMethod.Text)
                If lngIndex > 0 Then
                    Dim strTempGroup As String
                    strTempGroup = parseGroup(strTemp)
                    If strTempGroup <> "NOTHING" Then
                        If strTempGroup.Trim(" "c) <> "" Then
                            If strTempGroup = lstGroups.SelectedItem Then
                                ' The marker line written by Button1_Click has NOTHING as its
                                ' name, so it marks the group without adding an entry to the name
                                ' list.
                                If parseName(strTemp) <> "NOTHING" Then
                                    'insert next if to TRIM the length of the name so that it can be 0 length.
                                    If parseName(strTemp).Trim <> "" Then
                                        lstNames.Items.Add(parseName(strTemp))
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
            End While
        Finally
                msReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first line whose group and name match both selections and redraws the map at its
    ''' stored extent. Mode and zoom are saved, overridden for one loadMap call and then restored,
    ''' while the new extent is left in place as the current one.
    ''' </summary>
    Private Sub lstNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstNames.SelectedIndexChanged

        'Zoom to the extent of the bookneame
        Dim strTemp As String
        Dim lngIndex As Long

        Dim msFile As System.IO.FileStream
        Dim msReader As System.IO.StreamReader
        Dim strDir As String
        Dim strPathAndFile As String

        strDir = g_PluginPath & "Bookmarks\"
        strPathAndFile = strDir & "config"


        If Not System.IO.Directory.Exists(strDir) Then
            Exit Sub
        End If

        If Not System.IO.File.Exists(strPathAndFile) Then
            Exit Sub
        End If

        msFile = System.IO.File.OpenRead(strPathAndFile)
        msReader = New System.IO.StreamReader(msFile)

        'read the file and load all lines with ### into the listbox
        While msReader.Peek > -1
            strTemp = msReader.ReadLine
            lngIndex = InStr(strTemp, "###", CompareMethod.Text)
            If lngIndex > 0 Then
                Dim strTempGroup As String
                strTempGroup = parseGroup(strTemp)
                If strTempGroup = lstGroups.SelectedItem Then
                    strTempGroup = parseName(strTemp)
                    If strTempGroup = lstNames.SelectedItem Then
                        strTempGroup = parseExtent(strTemp)
                        If strTempGroup <> "NOTHING" Then
                            If strTempGroup.Trim(" "c) <> "" Then
                                Dim contentToRestore As String
                                Dim strMapCurrentCursor As String
                                contentToRestore = GIS.IG88_Mode
                                strMapCurrentCursor = GIS.IG88_Zoom
                                GIS.IG88_Mode = "browse"
                                GIS.IG88_Zoom = "0" ' the stored extent itself, whatever zoom tool is chosen
                                ' XY is the centre of the calling form's PB1 as two numbers joined
                                ' by +. For an 800 by 600 box this is 400+300, and an odd width
                                ' gives a fraction such as 400.5.
                                GIS.IG88_XY = CStr(callingForm.PB1.Width / 2) & "+" & CStr(callingForm.PB1.Height / 2)
                                GIS.IG88_Extent = strTempGroup 'rest of extent
                                callingForm.loadMap()
                                GIS.IG88_Mode = contentToRestore
                                GIS.IG88_Zoom = strMapCurrentCursor
                                ' When a group holds the same name twice, only the first matching
                                ' line is used.
                                Exit While
                            End If
                        End If
                    End If
                End If
            End If
        End While
        msReader.Close()


    End Sub


    ''' <summary>
    ''' Copies every line whose group differs from the selection into config_temp, then replaces
    ''' config with it. The group's marker line and all of its bookmarks are removed together.
    ''' </summary>
    Private Sub btnRemoveGroup7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveGroup7.Click
        'remove the selected group from the config file
        If lstGroups.SelectedItem = Nothing Then
            Me.TopMost = False
            MsgBox("Please select a group to remove")
            Me.TopMost = True
            Exit Sub
        End If

        Dim msFile, msFileWrite As System.IO.FileStream
        Dim msReader As System.IO.StreamReader
        Dim strDir As String
        Dim strPathAndFile As String
        Dim strPathAndFileTemp As String

        strDir = g_PluginPath & "Bookmarks\"
        strPathAndFile = strDir & "config"
        strPathAndFileTemp = strDir & "config_temp"

        ' File.OpenWrite does not truncate an existing file, so a leftover config_temp is removed
        ' first; otherwise its tail would remain after the new content.
        If System.IO.File.Exists(strPathAndFileTemp) Then
            System.IO.File.Delete(strPathAndFileTemp)
        End If

        If Not System.IO.Directory.Exists(strDir) Then
            Exit Sub
        End If

        If Not System.IO.File.Exists(strPathAndFile) Then
            Exit Sub
        End If

        msFileWrite = System.IO.File.OpenWrite(strPathAndFileTemp)
        Dim msWriter As New System.IO.StreamWriter(msFileWrite)
        Dim strTemp As String

        msFile = System.IO.File.OpenRead(strPathAndFile)
        msReader = New System.IO.StreamReader(strPathAndFile)

        While msReader.Peek > -1
            strTemp = msReader.ReadLine

            ' Unlike the loaders, this passes every line to parseGroup without checking for ###,
            ' so the file is expected to hold only well-formed lines.
            If parseGroup(strTemp) <> lstGroups.SelectedItem Then
                msWriter.Write(strTemp)
                msWriter.WriteLine()
            End If

        End While

        lstNames.Items.Clear()
        lstGroups.Items.Remove(lstGroups.SelectedItem)
        ' All handles are closed before config is deleted, because Windows will not delete a file
        ' that is still open.
        msReader.Close()
        msWriter.Close()
        msFileWrite.Close()
        msFile.Close()
        msFileWrite = Nothing
        msFile = Nothing
        System.IO.File.Delete(strPathAndFile)

        System.IO.File.Copy(strPathAndFileTemp, strPathAndFile)
        System.IO.File.Delete(strPathAndFileTemp)


    End Sub


    ''' <summary>
    ''' Asks for a group name and appends its marker line group###NOTHING###NOTHING, so the group
    ''' survives reloads before it holds any bookmark.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Add group

        Me.TopMost = False
        Dim strAddGroup As String
        Dim msFileWrite As System.IO.StreamWriter
        Dim strDir As String
        Dim strPathAndFile As String

        strAddGroup = InputBox("Please name the new group:")
        ' InputBox returns an empty string on Cancel, so Cancel and a blank entry both end here.
        If strAddGroup.Trim(" "c) = "" Then
            Me.TopMost = True
            Exit Sub
        End If

        If lstGroups.Items.Contains(strAddGroup) = True Then
            MsgBox("Group already exists")
            Me.TopMost = True
            Exit Sub
        End If
        Me.TopMost = True

        strDir = g_PluginPath & "Bookmarks\"
        strPathAndFile = strDir & "config"


        If Not System.IO.Directory.Exists(strDir) Then
            Exit Sub
        End If

        If Not System.IO.File.Exists(strPathAndFile) Then
            Exit Sub
        End If

        msFileWrite = System.IO.File.AppendText(strPathAndFile)
        ' Example: adding Roads writes Roads###NOTHING###NOTHING. Later, parseGroup returns Roads
        ' and parseName returns NOTHING, which the name loader skips.
        msFileWrite.Write(strAddGroup & "###" & "NOTHING" & "###" & "NOTHING")
        msFileWrite.WriteLine()
        msFileWrite.Close()

        lstGroups.Items.Add(strAddGroup)
        lstNames.Items.Clear()
    End Sub

    ''' <summary>
    ''' After confirmation, this replaces config with an empty file and empties both lists.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Me.TopMost = False
        If MsgBox("This will delete all groups and bookmarks. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Me.TopMost = True
            Exit Sub
        End If
        Me.TopMost = True
        'clear out the bookmarkks config file
        lstGroups.Items.Clear()
        lstNames.Items.Clear()
        Dim strDir As String
        Dim strPathAndFile As String

        strDir = g_PluginPath & "Bookmarks\"
        strPathAndFile = strDir & "config"

        ' Delete followed by Create leaves a zero-length file, which still satisfies the existence
        ' checks in the other handlers.
        System.IO.File.Delete(strPathAndFile)
        System.IO.File.Create(strPathAndFile).Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Help system coming soon")
    End Sub

    ''' <summary>
    ''' Rewrites config without every line whose group and name both equal the current selections;
    ''' lines that match only one of the two are kept.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        If lstNames.SelectedItem = Nothing Then
            Me.TopMost = False
            MsgBox("Please select a bookmark to remove")
            Me.TopMost = True
            Exit Sub
        End If

        Dim lngGroup, lngName, lngSum As Integer
        Dim msFile, msFileWrite As System.IO.FileStream
        Dim msReader As System.IO.StreamReader
        Dim strDir As String
        Dim strPathAndFile As String
        Dim strPathAndFileTemp As String

        strDir = g_PluginPath & "Bookmarks\"
        strPathAndFile = strDir & "config"
        strPathAndFileTemp = strDir & "config_temp"

        If System.IO.File.Exists(strPathAndFileTemp) Then
            System.IO.File.Delete(strPathAndFileTemp)
        End If

        If Not System.IO.Directory.Exists(strDir) Then
            Exit Sub
        End If

        If Not System.IO.File.Exists(strPathAndFile) Then
            Exit Sub
        End If

        msFileWrite = System.IO.File.OpenWrite(strPathAndFileTemp)
        Dim msWriter As New System.IO.StreamWriter(msFileWrite)
        Dim strTemp As String

        msFile = System.IO.File.OpenRead(strPathAndFile)
        msReader = New System.IO.StreamReader(strPathAndFile)

        While msReader.Peek > -1
            strTemp = msReader.ReadLine

            If parseGroup(strTemp) = lstGroups.SelectedItem Then
                lngGroup = 1
            Else
                lngGroup = 0
            End If

            If parseName(strTemp) = lstNames.SelectedItem Then
                lngName = 1
            Else
                lngName = 0
            End If

            ' Example: with Roads and Bridge selected, Roads###Bridge###... scores 1+1 = 2 and is
            ' dropped. Rivers###Bridge###... scores 0+1 = 1 and is kept, as is the Roads marker
            ' line.
            lngSum = lngGroup + lngName

            If lngSum <> 2 Then
                msWriter.Write(strTemp)
                msWriter.WriteLine()
            End If

        End While

        lstNames.Items.Remove(lstNames.SelectedItem)

        msReader.Close()
        msWriter.Close()
        msFileWrite.Close()
        msFile.Close()
        msFileWrite = Nothing
        msFile = Nothing
        System.IO.File.Delete(strPathAndFile)

        System.IO.File.Copy(strPathAndFileTemp, strPathAndFile)
        System.IO.File.Delete(strPathAndFileTemp)
    End Sub


    ''' <summary>
    ''' Appends a bookmark to the selected group that stores the map's current GIS.IG88_Extent, the
    ''' value lstNames_SelectedIndexChanged later writes back.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        If lstGroups.SelectedItem = Nothing Then
            Me.TopMost = False
            MsgBox("Please select a group")
            Me.TopMost = True
            Exit Sub
        End If

        Me.TopMost = False

        Dim strAddBkm As String
        Dim msFileWrite As System.IO.StreamWriter
        Dim strDir As String
        Dim strPathAndFile As String

        strAddBkm = InputBox("Please name the new bookmark:")
        ' An empty name (or Cancel) would leave a line parseName cannot read, as in Button1_Click.
        If strAddBkm.Trim(" "c) = "" Then Me.TopMost = True : Exit Sub
        ' lstNames holds only the selected group's names, so the same name may still exist in
        ' another group. Like the other Items.Contains test, this check is case-sensitive.
        If lstNames.Items.Contains(strAddBkm) = True Then
            MsgBox("Name already exists")
            Me.TopMost = True
            Exit Sub
        End If
        Me.TopMost = True

        strDir = g_PluginPath & "Bookmarks\"
        strPathAndFile = strDir & "config"

        If Not System.IO.Directory.Exists(strDir) Then
            Exit Sub
        End If

        If Not System.IO.File.Exists(strPathAndFile) Then
            Exit Sub
        End If

        msFileWrite = System.IO.File.AppendText(strPathAndFile)
        ' The line follows the group###name###extent layout that the three parse functions read
        ' back.
        msFileWrite.Write(lstGroups.SelectedItem & "###" & strAddBkm & "###" & GIS.IG88_Extent)
        msFileWrite.WriteLine()
        msFileWrite.Close()

        lstNames.Items.Add(strAddBkm)
    End Sub

    ''' <summary>
    ''' Returns the text before the first ###. For G###N###E, InStr gives the 1-based position 2, so
    ''' Substring(0, 1) is G. The rest of the body still splits the tail and throws
    ''' ArgumentOutOfRangeException when there is no second ###, so a line needs both separators
    ''' even though only the group is returned.
    ''' </summary>
    Private Function parseGroup(ByVal strIn As String) As String
        Dim strTemp, strPre, strPost As String
        Dim lngIndex As Long
        Dim lngIndexTemp As Long
        Dim strPrePost As String

        strTemp = strIn
        lngIndex = InStr(strTemp, "###", CompareMethod.Text)
        strPre = strTemp.Substring(0, lngIndex - 1)
        ' Substring takes the 1-based position as a 0-based start, so the tail keeps the last two
        ' # of the first separator: for G###N###E it is ##N###E.
        strPost = strTemp.Substring(lngIndex, strTemp.Length - lngIndex)
        lngIndexTemp = InStr(strPost, "###", CompareMethod.Text)
        strPrePost = strPost.Substring(lngIndexTemp, strPost.Length - lngIndexTemp)
        strPost = strPost.Substring(0, lngIndexTemp - 1)

        parseGroup = strPre
    End Function

    ''' <summary>
    ''' Returns the text between the two separators. For G###N###E the tail is ##N###E, the second
    ''' ### is at position 4, and Substring(2, 1) skips the two leading # to give N. An empty name
    ''' makes the length negative, so G######E throws.
    ''' </summary>
    Private Function parseName(ByVal strIn As String) As String
        Dim strTemp, strPre, strPost As String
        Dim lngIndex As Long
        Dim lngIndexTemp As Long
        Dim strPrePost As String

        strTemp = strIn
        lngIndex = InStr(strTemp, "###", CompareMethod.Text)
        strPre = strTemp.Substring(0, lngIndex - 1)
        strPost = strTemp.Substring(lngIndex, strTemp.Length - lngIndex)
        lngIndexTemp = InStr(strPost, "###", CompareMethod.Text)
        strPrePost = strPost.Substring(lngIndexTemp, strPost.Length - lngIndexTemp)
        strPost = strPost.Substring(2, lngIndexTemp - 3)

        parseName = strPost
    End Function

    ''' <summary>
    ''' Returns everything after the second separator. In the tail ##N###E the second ### is at
    ''' position 4, so Substring(6, 1) gives E; any further ### inside the extent stays part of the
    ''' result.
    ''' </summary>
    Private Function parseExtent(ByVal strIn As String) As String
        Dim strTemp, strPre, strPost As String
        Dim lngIndex As Long
        Dim lngIndexTemp As Long
        Dim strPrePost As String

        strTemp = strIn
        lngIndex = InStr(strTemp, "###", CompareMethod.Text)
        strPre = strTemp.Substring(0, lngIndex - 1)
        strPost = strTemp.Substring(lngIndex, strTemp.Length - lngIndex)

        lngIndexTemp = InStr(strPost, "###", CompareMethod.Text)
        strPrePost = strPost.Substring(lngIndexTemp + 2, strPost.Length - lngIndexTemp - 2)
        strPost = strPost.Substring(2, lngIndexTemp - 3)

        parseExtent = strPrePost
    End Function

    ''' <summary>
    ''' Lowers the flag that BookmarkTemp_Load raised.
    ''' </summary>
    Private Sub frmBookmarkTool_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        g_isBookmarkToolOpen = False
    End Sub
End Class
