' Map settings are edited by rewriting a map's .gis file line by line, one marker at a time. Every
' line is stored through Crypt and compared after DeCrypt with the key "skywalker". Each handler
' copies lines to a temporary file until the line that decrypts to "#END_MAIN". When it meets its
' marker it writes the marker, then a freshly encrypted value line in place of the line that
' followed it. The scale bar handlers edit the working copy m_strGISTemp1 through m_strGISTemp2,
' push the result into m_strGISMain, and then reselect the map on callingForm. Renaming and image
' type work on the project file under g_ProjectPath directly.
Option Compare Text
Imports System.IO
Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the new name under the "#BEGIN_NAME" marker into a temp file, then moves that file to
    ''' the new name. If the renamed map is the one open on callingForm, the editor's paths and
    ''' labels are moved to the new name and every list is rebuilt from disk. Otherwise only the one
    ''' entry in each list is replaced.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click

        Dim strOldMapName As String = lstMaps.SelectedItem
        ' With no selection SelectedItem is Nothing, and VB treats Nothing as equal to "", so this
        ' one test covers both cases.
        If strOldMapName = "" Then
            MsgBox("Please select a map from the list.")
            Exit Sub
        End If

        ' TopMost is dropped while the input box is shown so the box is not hidden behind this
        ' form, and it is restored on both paths below.
        Me.TopMost = False

        Dim strNewMapName As String = InputBox("Please enter a new name for map:" & vbCrLf & strOldMapName)
        ' InputBox returns "" when the user cancels, so cancelling and entering a blank name both
        ' leave the map untouched.
        If strNewMapName = "" Then
            Me.TopMost = True
            Exit Sub
        End If
        Me.TopMost = True

        Me.Cursor = Cursors.WaitCursor

        Dim ismain As Boolean
        ' Under Option Compare Text this match ignores case, so "roads" and "Roads" both count as
        ' the open map.
        If strOldMapName = callingForm.comboOpenMap.SelectedItem Then
            ismain = True
        End If


        ' g_ProjectPath is joined by plain concatenation, so it must already end with a path
        ' separator; "Roads" becomes g_ProjectPath & "Roads.gis".
        Dim strGISmain As String = g_ProjectPath & strOldMapName & ".gis"
        Dim strGISTemp1 As String = g_ProjectPath & strOldMapName & "_tmp.gis"

        If Not File.Exists(strGISmain) Then
            Me.TopMost = False
            MsgBox(strGISmain & " not found")
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' File.OpenWrite does not truncate an existing file, so a leftover longer temp file would
        ' keep stale lines past the new end; deleting it first gives a fresh file.
        If File.Exists(strGISTemp1) Then
            File.Delete(strGISTemp1)
        End If

        Dim fs1 As FileStream = File.OpenRead(strGISmain)
        Dim fs3 As FileStream = File.OpenWrite(strGISTemp1)

        Dim reader1 As New StreamReader(fs1)
        Dim writer1 As New StreamWriter(fs3)

        Dim line As String
        Dim inputLine As String

        Dim nCount As Long
        ' The test runs before each read, so the line that decrypts to "#END_MAIN" is still
        ' written, and nothing after it reaches the temp file.
        Do While line <> "#END_MAIN"
            inputLine = reader1.ReadLine()
            line = DeCrypt(inputLine, "skywalker")

            ' The comparison is against the decrypted text, while the line written out is the
            ' stored form read from the file, so untouched lines are copied byte for byte.
            If line = "#BEGIN_NAME" Then
                writer1.Write(inputLine)
                writer1.WriteLine()


                ' For a new name "Parcels" the value line becomes the encrypted form of "NAME
                ' Parcels".
                inputLine = Crypt("NAME " & strNewMapName, "skywalker")
                writer1.Write(inputLine)
                writer1.WriteLine()

                ' The old value line is read and dropped here, because the new one was already
                ' written. The counter below still rises by one for this two-line step.
                inputLine = reader1.ReadLine

            Else
                writer1.Write(inputLine)
                writer1.WriteLine()


            End If

            'make sure we're not in some infinate loop. if the file is more than
            '500000 lines long, exit with warning
            nCount += 1
            If nCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If

        Loop

        reader1.Close()
        writer1.Close()

        ' Under Option Compare Text a new name differing only in case counts as the same name, so
        ' the old file is removed before the move in that case.
        If strNewMapName = strOldMapName Then
            File.Delete(strGISmain)
        End If
        ' File.Move fails if a file with the new name already exists. The catch then removes the
        ' temp file, reports the error and leaves the old map file in place.
        Try
            File.Move(strGISTemp1, g_ProjectPath & strNewMapName & ".gis")
        Catch ex As Exception
            File.Delete(strGISTemp1)
            Me.TopMost = False
            MsgBox(ex.Message)
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        End Try
        ' The old file is deleted only after the move has succeeded, except in the case-only
        ' rename handled above.
        If strNewMapName <> strOldMapName Then
            File.Delete(strGISmain)
        End If

        ' ismain was set before the files changed, because afterwards the old name no longer
        ' exists on disk.
        If ismain Then
            m_Map = strNewMapName
            ' The editor's files follow the new name, so later edits go to the renamed map.
            m_strGISMain = g_ProjectPath & m_Map & ".gis"
            m_strGISTemp1 = g_TempPath & m_Map & "_tmp1.gis"
            m_strGISTemp2 = g_TempPath & m_Map & "_tmp2.gis"

            Label41.Text = m_Map
            Label43.Text = m_Map
            Label45.Text = m_Map
            Label49.Text = m_Map

            'need to update the combo and lst
            callingForm.comboOpenMap.Items.Clear()
            ' The three lists are cleared and refilled from the files on disk, rather than edited
            ' in place, so that they match the renamed file set.
            lstMaps.Items.Clear()
            C_comboDefaultMap.Items.Clear()
            Dim sFiles() As String = Directory.GetFiles(g_ProjectPath, "*.gis")
            Dim nFile As Long = 0
            For nFile = 0 To sFiles.GetLength(0) - 1
                Dim s As String = Path.GetFileName(sFiles(nFile))
                ' For "C:\proj\Roads.gis", GetFileName gives "Roads.gis" and this Replace leaves
                ' "Roads", the form used as the list entry.
                s = Replace(s, ".gis", "")
                callingForm.comboOpenMap.Items.Add(s)
                lstMaps.Items.Add(s)
                C_comboDefaultMap.Items.Add(s)
            Next nFile

            ' The open-map combo is pointed at the new name before BuildTempFiles runs, which
            ' happens only after m_strGISTemp1 and m_strGISTemp2 already carry the new name.
            callingForm.comboOpenMap.Text = strNewMapName
            callingForm.comboOpenMap.Refresh()
            callingForm.comboOpenMap.SelectedItem = strNewMapName
            BuildTempFiles()


        Else

            'replace old name in lists
            C_comboDefaultMap.Items(C_comboDefaultMap.Items.IndexOf(strOldMapName)) = strNewMapName
            ' For a map that is not open, IndexOf finds the old entry by value and the new name is
            ' written into that same slot, keeping the list order.
            C_comboDefaultMap.Refresh()
            lstMaps.Items.Item(lstMaps.Items.IndexOf(strOldMapName)) = strNewMapName
            lstMaps.Refresh()

            callingForm.comboOpenMap.Items(callingForm.comboOpenMap.Items.IndexOf(strOldMapName)) = strNewMapName
            callingForm.comboOpenMap.Refresh()

        End If

        Me.Cursor = Nothing

    End Sub



    ''' <summary>
    ''' Writes the chosen colour under "#INTER_SB_BACKGROUNDCOLOR" in the working copy, then copies
    ''' the result into the project file. The panel shows the colour only after the files are
    ''' written.
    ''' </summary>
    Private Sub btnScalebarBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScalebarBackgroundColor.Click

        ' The dialog opens on the panel's current colour, so pressing OK without a change writes
        ' back the same RGB values.
        ColorDialog1.Color = panelScalebarBackgroundColor.BackColor

        Dim result As DialogResult
        result = ColorDialog1.ShowDialog()
        ' Cancel or close returns before any file is touched.
        If result <> DialogResult.OK Then
            Me.Cursor = Nothing
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim newColor As System.Drawing.Color
        newColor = Me.ColorDialog1.Color

        ' The scale bar handlers depend on m_strGISTemp1 having been built beforehand. Without it
        ' nothing is changed.
        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        If File.Exists(m_strGISTemp2) Then
            File.Delete(m_strGISTemp2)
        End If

        ' Reads the working copy and writes into the second temp file, which was deleted just
        ' above so OpenWrite starts it empty.
        Dim fs1 As FileStream = File.OpenRead(m_strGISTemp1)
        Dim fs3 As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim reader1 As New StreamReader(fs1)
        Dim writer1 As New StreamWriter(fs3)

        Dim line As String
        Dim inputLine As String

        Dim nCount As Long
        Do While line <> "#END_MAIN"
            inputLine = reader1.ReadLine()
            line = DeCrypt(inputLine, "skywalker")

        If line = "#INTER_SB_BACKGROUNDCOLOR" Then
            writer1.Write(inputLine)
            writer1.WriteLine()


            ' For R=255, G=128, B=0 the value line is the encrypted form of "BACKGROUNDCOLOR 255
            ' 128 0". The alpha value is not stored.
            inputLine = Crypt("BACKGROUNDCOLOR " & newColor.R & " " & newColor.G & " " & newColor.B, "skywalker")
            writer1.Write(inputLine)
            writer1.WriteLine()

            inputLine = reader1.ReadLine

        Else
            writer1.Write(inputLine)
            writer1.WriteLine()


        End If


        'make sure we're not in some infinate loop. if the file is more than
        '500000 lines long, exit with warning
        nCount += 1
        If nCount > 500000 Then
            MsgBox("500000 line limit reached")
            Exit Do
        End If

        Loop

        reader1.Close()
        writer1.Close()

        ' The edited file replaces the working copy, and the working copy then replaces the
        ' project file. Both copies hold the same lines once this sequence finishes.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        ' File.Copy without overwrite fails on an existing target, so the project file is deleted
        ' first.
        If File.Exists(m_strGISMain) Then
            File.Delete(m_strGISMain)
        End If
        File.Copy(m_strGISTemp1, m_strGISMain)

        panelScalebarBackgroundColor.BackColor = newColor

        ' Clearing the selection before setting m_Map again makes the combo register a change even
        ' when m_Map was already selected.
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        BuildTempFiles()
        ' The view goes back to the extent kept in m_strCurExtent, so saving a setting does not
        ' move the map.
        GoBackToExtent(m_strCurExtent)

        Me.Cursor = Nothing

    End Sub



    ''' <summary>
    ''' Writes "TRANSPARENT ON" or "TRANSPARENT OFF" under "#INTER_SB_TRANSPARENT", depending on the
    ''' box, then saves and reloads the same way as the background colour handler.
    ''' </summary>
    Private Sub chkScaleBarTransparent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkScaleBarTransparent.CheckedChanged

        ' Exits while m_isInit is set, so setting the box while the form fills its controls does
        ' not rewrite the files.
        If m_isInit Then Exit Sub

        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        If File.Exists(m_strGISTemp2) Then
            File.Delete(m_strGISTemp2)
        End If

        Dim fs1 As FileStream = File.OpenRead(m_strGISTemp1)
        Dim fs3 As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim reader1 As New StreamReader(fs1)
        Dim writer1 As New StreamWriter(fs3)

        Dim line As String
        Dim inputLine As String

        Dim nCount As Long
        ' The two branches below are identical apart from the value written, ON when checked and
        ' OFF when cleared.
        If chkScaleBarTransparent.Checked = True Then
            Do While line <> "#END_MAIN"
                inputLine = reader1.ReadLine()
                line = DeCrypt(inputLine, "skywalker")

                If line = "#INTER_SB_TRANSPARENT" Then
                    writer1.Write(inputLine)
                    writer1.WriteLine()


                    inputLine = Crypt("TRANSPARENT ON", "skywalker")
                    writer1.Write(inputLine)
                    writer1.WriteLine()

                    inputLine = reader1.ReadLine

                Else
                    writer1.Write(inputLine)
                    writer1.WriteLine()
                End If


                'make sure we're not in some infinate loop. if the file is more than
                '500000 lines long, exit with warning
                nCount += 1
                If nCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If

            Loop

        Else
            Do While line <> "#END_MAIN"
                inputLine = reader1.ReadLine()
                line = DeCrypt(inputLine, "skywalker")

                If line = "#INTER_SB_TRANSPARENT" Then
                    writer1.Write(inputLine)
                    writer1.WriteLine()


                    inputLine = Crypt("TRANSPARENT OFF", "skywalker")
                    writer1.Write(inputLine)
                    writer1.WriteLine()

                    inputLine = reader1.ReadLine

                Else
                    writer1.Write(inputLine)
                    writer1.WriteLine()

                End If


                'make sure we're not in some infinate loop. if the file is more than
                '500000 lines long, exit with warning
                nCount += 1
                If nCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If

            Loop

        End If

        reader1.Close()
        writer1.Close()

        ' Same save order as the other scale bar handlers: edited copy to working copy, then
        ' working copy to project file.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        If File.Exists(m_strGISMain) Then
            File.Delete(m_strGISMain)
        End If
        File.Copy(m_strGISTemp1, m_strGISMain)

        panelScalebarBackgroundColor.BackColor = Nothing

        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        BuildTempFiles()
        GoBackToExtent(m_strCurExtent)

        Me.Cursor = Nothing


    End Sub



    ''' <summary>
    ''' Writes "UNITS " plus the selected unit under "#INTER_SB_UNITS". For example "METERS" gives
    ''' "UNITS METERS".
    ''' </summary>
    Private Sub comboScaleBarUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboScaleBarUnits.SelectedIndexChanged

        ' As in the other handlers, changes made while m_isInit is set are ignored.
        If m_isInit = True Then Exit Sub

        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        If File.Exists(m_strGISTemp2) Then
            File.Delete(m_strGISTemp2)
        End If

        Dim fs1 As FileStream = File.OpenRead(m_strGISTemp1)
        Dim fs3 As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim reader1 As New StreamReader(fs1)
        Dim writer1 As New StreamWriter(fs3)

        Dim line As String
        Dim inputLine As String

        Dim nCount As Long
        Do While line <> "#END_MAIN"
            inputLine = reader1.ReadLine()
            line = DeCrypt(inputLine, "skywalker")

            If line = "#INTER_SB_UNITS" Then
                ' Under Option Compare Text these cases match the selected item without regard to
                ' case, so "meters" also picks the METERS case.
                Select Case Me.comboScaleBarUnits.SelectedItem
                    Case "FEET"


                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        ' Each case writes the marker, then the new value, then reads and drops
                        ' the old value line, the same three steps used for a single value
                        ' elsewhere.
                        inputLine = Crypt("UNITS FEET", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine
                    Case "INCHES"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("UNITS INCHES", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                    Case "KILOMETERS"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("UNITS KILOMETERS", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine
                    Case "METERS"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("UNITS METERS", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                    Case "MILES"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("UNITS MILES", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                End Select

            Else
                writer1.Write(inputLine)
                writer1.WriteLine()
            End If


            'make sure we're not in some infinate loop. if the file is more than
            '500000 lines long, exit with warning
            nCount += 1
            If nCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If

        Loop

        reader1.Close()
        writer1.Close()

        ' Saving and reloading match the other scale bar handlers.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        If File.Exists(m_strGISMain) Then
            File.Delete(m_strGISMain)
        End If
        File.Copy(m_strGISTemp1, m_strGISMain)

        ' Reselecting m_Map on callingForm comes after the project file is written, so the map is
        ' reloaded with the new setting.
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        BuildTempFiles()
        GoBackToExtent(m_strCurExtent)

        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Turns the combo's location names into two-letter codes under "#INTER_SB_LOCATION". The first
    ''' letter is U for Top or L for Bottom, the second is L, C or R for Left, Center or Right.
    ''' </summary>
    Private Sub comboScaleBarLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboScaleBarLocation.SelectedIndexChanged

        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        If File.Exists(m_strGISTemp2) Then
            File.Delete(m_strGISTemp2)
        End If

        Dim fs1 As FileStream = File.OpenRead(m_strGISTemp1)
        Dim fs3 As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim reader1 As New StreamReader(fs1)
        Dim writer1 As New StreamWriter(fs3)

        Dim line As String
        Dim inputLine As String

        Dim nCount As Long
        Do While line <> "#END_MAIN"
            inputLine = reader1.ReadLine()
            line = DeCrypt(inputLine, "skywalker")

            If line = "#INTER_SB_LOCATION" Then
                ' For example "BottomCenter" gives "POSITION LC" and "TopRight" gives "POSITION
                ' UR".
                Select Case Me.comboScaleBarLocation.SelectedItem
                    Case "TopLeft"


                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        ' The old value line is read and dropped after the replacement, as in the
                        ' units handler.
                        inputLine = Crypt("POSITION UL", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine
                    Case "TopCenter"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("POSITION UC", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                    Case "TopRight"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("POSITION UR", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine
                    Case "BottomLeft"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("POSITION LL", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                    Case "BottomCenter"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("POSITION LC", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                    Case "BottomRight"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("POSITION LR", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine
                End Select

            Else
                writer1.Write(inputLine)
                writer1.WriteLine()
            End If


            'make sure we're not in some infinate loop. if the file is more than
            '500000 lines long, exit with warning
            nCount += 1
            If nCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If

        Loop

        reader1.Close()
        writer1.Close()

        ' The file sequence and the reload match the other scale bar handlers.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        If File.Exists(m_strGISMain) Then
            File.Delete(m_strGISMain)
        End If
        File.Copy(m_strGISTemp1, m_strGISMain)

        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        BuildTempFiles()
        GoBackToExtent(m_strCurExtent)

        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Writes the selected interval count under "#INTER_SB_INTERVALS" and saves it like the other
    ''' scale bar settings.
    ''' </summary>
    Private Sub comboScaleBarIntervals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboScaleBarIntervals.SelectedIndexChanged

        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        If File.Exists(m_strGISTemp2) Then
            File.Delete(m_strGISTemp2)
        End If

        Dim fs1 As FileStream = File.OpenRead(m_strGISTemp1)
        Dim fs3 As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim reader1 As New StreamReader(fs1)
        Dim writer1 As New StreamWriter(fs3)

        Dim line As String
        Dim inputLine As String

        Dim nCount As Long
        Do While line <> "#END_MAIN"
            inputLine = reader1.ReadLine()
            line = DeCrypt(inputLine, "skywalker")

            If line = "#INTER_SB_INTERVALS" Then
                writer1.Write(inputLine)
                writer1.WriteLine()


                ' The selected item is joined into the text as it is, so "4" gives "INTERVALS 4".
                ' No list of allowed values is checked here.
                inputLine = Crypt("INTERVALS " & Me.comboScaleBarIntervals.SelectedItem, "skywalker")
                writer1.Write(inputLine)
                writer1.WriteLine()

                inputLine = reader1.ReadLine

            Else
                writer1.Write(inputLine)
                writer1.WriteLine()
            End If


            'make sure we're not in some infinate loop. if the file is more than
            '500000 lines long, exit with warning
            nCount += 1
            If nCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If

        Loop

        reader1.Close()
        writer1.Close()

        ' The save steps are the same as for units and location.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        If File.Exists(m_strGISMain) Then
            File.Delete(m_strGISMain)
        End If
        File.Copy(m_strGISTemp1, m_strGISMain)

        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        BuildTempFiles()
        GoBackToExtent(m_strCurExtent)

        Me.Cursor = Nothing

    End Sub



    ''' <summary>
    ''' Writes the output image format under "#BEGIN_IMAGETYPE" directly in the project file of the
    ''' map selected on callingForm. It does not use m_strGISTemp1 or m_strGISTemp2, and
    ''' BuildTempFiles is not called afterwards.
    ''' </summary>
    Private Sub comboImageType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboImageType.SelectedIndexChanged

        If m_isInit Then Exit Sub
        ' m_isInitializingMainfromList is cleared before callingForm's combo is reselected at the
        ' end of this handler.
        m_isInitializingMainfromList = False
        Me.Cursor = Cursors.WaitCursor


        ' The file is chosen from callingForm's current selection, while the reselect at the end
        ' uses m_Map.
        Dim strGISmain As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        Dim strGISTemp1 As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"

        If Not File.Exists(strGISmain) Then
            MsgBox(strGISmain & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        If File.Exists(strGISTemp1) Then
            File.Delete(strGISTemp1)
        End If


        ' The temp file sits next to the project file under g_ProjectPath, and it was deleted just
        ' above so OpenWrite starts it empty.
        Dim fs1 As FileStream = File.OpenRead(strGISmain)
        Dim fs3 As FileStream = File.OpenWrite(strGISTemp1)

        Dim reader1 As New StreamReader(fs1)
        Dim writer1 As New StreamWriter(fs3)

        Dim line As String
        Dim inputLine As String

        Dim nCount As Long
        Do While line <> "#END_MAIN"
            inputLine = reader1.ReadLine()
            line = DeCrypt(inputLine, "skywalker")

            If line = "#BEGIN_IMAGETYPE" Then
                ' The combo's lower-case entries match the cases without regard to case under
                ' Option Compare Text.
                Select Case Me.comboImageType.SelectedItem
                    Case "gif"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("IMAGETYPE GIF", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine
                    Case "png"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("IMAGETYPE PNG", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                    Case "jpeg"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("IMAGETYPE JPEG", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine
                    Case "bmp"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        ' Two formats are written under names that differ from their combo text:
                        ' "bmp" becomes "IMAGETYPE BITMAP" and "tiff" becomes "IMAGETYPE GTIFF".
                        ' The others are simply upper-cased.
                        inputLine = Crypt("IMAGETYPE BITMAP", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine
                    Case "swf"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("IMAGETYPE SWF", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                    Case "tiff"
                        writer1.Write(inputLine)
                        writer1.WriteLine()


                        inputLine = Crypt("IMAGETYPE GTIFF", "skywalker")
                        writer1.Write(inputLine)
                        writer1.WriteLine()

                        inputLine = reader1.ReadLine

                End Select

            Else
                writer1.Write(inputLine)
                writer1.WriteLine()
            End If


            'make sure we're not in some infinate loop. if the file is more than
            '500000 lines long, exit with warning
            nCount += 1
            If nCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If

        Loop

        reader1.Close()
        writer1.Close()

        ' The original is deleted first because File.Move will not overwrite an existing file. The
        ' temp file then takes the original's name.
        File.Delete(strGISmain)
        File.Move(strGISTemp1, strGISmain)

        ' Clearing and then setting the selection again makes callingForm register a change and
        ' load the map again.
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map

        Me.Cursor = Nothing

    End Sub

End Class
