' Option Compare Text makes the string Case tests below ignore case. Applies scale bar and layer
' settings from the map configuration form by rewriting the map's GIS text files line by line.
' Each handler streams a temp file and passes every line through DeCrypt with one fixed key. When
' a decoded line equals a marker, it keeps that line, writes a new Crypt-encoded setting line, and
' drops the line that followed. Scale bar handlers then copy the result over m_strGISTemp1 and
' m_strGISMain, reselect m_Map on callingForm and return to m_strCurExtent. The layer toggle
' instead rewrites the map-named _tmp1.gis file and sets m_isChanges.
Option Compare Text

Imports ADODB
Imports System.IO

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    Private Sub comboScalebarTextSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboScalebarTextSize.SelectedIndexChanged
        If m_isInit Then Exit Sub ' must exit when initializing form

        Cursor = Cursors.WaitCursor

        ' Temp1 is the source of every rewrite, so without it no file is changed and only the
        ' cursor is restored.
        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Cursor = Nothing
            Exit Sub
        End If

        ' File.OpenWrite does not truncate an existing file, so temp2 is deleted first; otherwise
        ' a shorter rewrite would leave stale lines at its end.
        If File.Exists(m_strGISTemp2) Then File.Delete(m_strGISTemp2)
        Dim objFileStreamIN As FileStream = File.OpenRead(m_strGISTemp1)
        Dim objFileStreamOUT As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim objStreamReader As New StreamReader(objFileStreamIN)
        Dim objStreamWriter As New StreamWriter(objFileStreamOUT)
        Dim sIn As String
        Dim record As String
        '----------------------------------------------------------------
        ' Write the two interactive layers into temp1.
        '---------------------------------------------------------------- 
        Const MAXLINES As Long = 500000
        Dim iCount As Long
        ' record starts as Nothing, which StrComp treats as an empty string, so the loop runs at
        ' least once. The test sits at the top, so the #END_MAIN line itself is copied and any
        ' lines after it are not carried into temp2. Compare mode 1 is text comparison, so case is
        ' ignored.
        Do While (StrComp(record, "#END_MAIN", 1) <> 0)
            sIn = objStreamReader.ReadLine()
            ' Markers are matched on the decoded text, but lines are written back as they were
            ' read rather than re-encoded.
            record = DeCrypt(sIn, "skywalker")
            If StrComp(record, "#INTER_SB_LBL_SIZE", 1) = 0 Then
                ' Items 1 to 5 map to SIZE TINY, SMALL, MEDIUM, LARGE and GIANT. For example,
                ' choosing 3 writes the marker line, then the Crypt form of SIZE MEDIUM, and the
                ' old size line after the marker is read and dropped.
                Select Case comboScalebarTextSize.SelectedItem
                    Case "1"
                        objStreamWriter.Write(sIn)
                        objStreamWriter.WriteLine()
                        objStreamWriter.Write(Crypt("SIZE TINY", "skywalker"))
                        objStreamWriter.WriteLine()
                        ' This read consumes the old value line. The loop's next ReadLine
                        ' continues with the line after it, so exactly one setting line follows
                        ' the marker in the output.
                        sIn = objStreamReader.ReadLine()
                    Case "2"
                        objStreamWriter.Write(sIn)
                        objStreamWriter.WriteLine()
                        objStreamWriter.Write(Crypt("SIZE SMALL", "skywalker"))
                        objStreamWriter.WriteLine()
                        sIn = objStreamReader.ReadLine()
                    Case "3"
                        objStreamWriter.Write(sIn)
                        objStreamWriter.WriteLine()
                        objStreamWriter.Write(Crypt("SIZE MEDIUM", "skywalker"))
                        objStreamWriter.WriteLine()
                        sIn = objStreamReader.ReadLine()
                    Case "4"
                        objStreamWriter.Write(sIn)
                        objStreamWriter.WriteLine()
                        objStreamWriter.Write(Crypt("SIZE LARGE", "skywalker"))
                        objStreamWriter.WriteLine()
                        sIn = objStreamReader.ReadLine()
                    Case "5"
                        objStreamWriter.Write(sIn)
                        objStreamWriter.WriteLine()
                        objStreamWriter.Write(Crypt("SIZE GIANT", "skywalker"))
                        objStreamWriter.WriteLine()
                        sIn = objStreamReader.ReadLine()
                End Select
            Else
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
            End If
            ' iCount counts loop passes, not output lines, so a replaced pair counts once. The cap
            ' is also what ends the loop if ReadLine reaches the end of temp1 without a #END_MAIN
            ' line. When it is exceeded, a message is shown and the steps below still run on what
            ' was copied so far.
            iCount = iCount + 1
            'Limit to MAXLINES
            If iCount > MAXLINES Then
                MsgBox(MAXLINES & " line limit reached")
                Exit Do
            End If
        Loop
        ' Closing the writer flushes its buffer into temp2. Both closes release the files, which
        ' must happen before temp1 can be deleted and replaced.
        objStreamReader.Close()
        objStreamWriter.Close()
        ' Temp1 is replaced by a copy of temp2, and temp2 stays on disk until the next rewrite
        ' deletes it.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        '----------------------------------------------------------------
        ' Write a new base gis file from temp1.
        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        ' The main GIS file becomes an identical copy of the rewritten temp1, so the setting
        ' outlasts the temp files.
        File.Copy(m_strGISTemp1, m_strGISMain)
        ' Clearing the selection first means assigning m_Map is always a change of selection, even
        ' when m_Map was already selected. The calling form's handling of a newly selected map
        ' therefore runs again.
        Me.callingForm.comboOpenMap.SelectedItem = Nothing
        Me.callingForm.comboOpenMap.SelectedItem = m_Map
        ' BuildTempFiles runs after the reselection and before the view is returned to the extent
        ' held in m_strCurExtent.
        BuildTempFiles()
        '----------------------------------------------------------------
        GoBackToExtent(m_strCurExtent)
        Cursor = Nothing

    End Sub

    Private Sub btnScalebarTextColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScalebarTextColor.Click

        ' The dialog opens on the colour currently shown in the panel. Cancelling restores the
        ' cursor and leaves every file untouched.
        ColorDialog1.Color = Me.panelScalebarTextColor.BackColor
        If ColorDialog1.ShowDialog <> DialogResult.OK Then
            Cursor = Nothing
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Dim selColor As System.Drawing.Color = ColorDialog1.Color
        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Cursor = Nothing
            Exit Sub
        End If

        If File.Exists(m_strGISTemp2) Then File.Delete(m_strGISTemp2)
        Dim objFileStreamIN As FileStream = File.OpenRead(m_strGISTemp1)
        Dim objFileStreamOUT As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim objStreamReader As New StreamReader(objFileStreamIN)
        Dim objStreamWriter As New StreamWriter(objFileStreamOUT)
        Dim sIn As String
        Dim record As String
        '----------------------------------------------------------------
        ' Write the two interactive layers into temp1.
        '----------------------------------------------------------------
        Const MAXLINES As Long = 500000
        Dim iCount As Long
        Do While (StrComp(record, "#END_MAIN", 1) <> 0)
            sIn = objStreamReader.ReadLine()
            record = DeCrypt(sIn, "skywalker")
            If StrComp(record, "#INTER_SB_LBL_COLOR", 1) = 0 Then
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
                ' The colour is written as its decimal R, G and B components, without alpha. For
                ' example, orange (255,128,0) gives COLOR 255 128 0, which is Crypt-encoded and
                ' written after the #INTER_SB_LBL_COLOR marker.
                sIn = Crypt("COLOR " & selColor.R & " " & selColor.G & " " & selColor.B, "skywalker")
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
                sIn = objStreamReader.ReadLine()
            Else
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
            End If
            iCount = iCount + 1
            'Limit to MAXLINES
            If iCount > MAXLINES Then
                MsgBox(MAXLINES & " line limit reached")
                Exit Do
            End If
        Loop
        objStreamReader.Close()
        objStreamWriter.Close()
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)
        '----------------------------------------------------------------
        ' Write a new base gis file from temp1.
        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        File.Copy(m_strGISTemp1, m_strGISMain)
        ' The panel is updated only after both files are written, so it shows the stored colour
        ' and becomes the starting colour for the next dialog.
        Me.panelScalebarTextColor.BackColor = selColor
        Me.callingForm.comboOpenMap.SelectedItem = Nothing
        Me.callingForm.comboOpenMap.SelectedItem = m_Map
        BuildTempFiles()
        '----------------------------------------------------------------
        GoBackToExtent(m_strCurExtent)
        Cursor = Nothing

    End Sub

    Private Sub btnScaleBarOutlineColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScaleBarOutlineColor.Click

        ColorDialog1.Color = Me.panelScalebarOutlineColor.BackColor
        If ColorDialog1.ShowDialog <> DialogResult.OK Then
            Cursor = Nothing
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Dim selColor As System.Drawing.Color = ColorDialog1.Color

        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Cursor = Nothing
            Exit Sub
        End If

        If File.Exists(m_strGISTemp2) Then File.Delete(m_strGISTemp2)
        Dim objFileStreamIN As FileStream = File.OpenRead(m_strGISTemp1)
        Dim objFileStreamOUT As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim objStreamReader As New StreamReader(objFileStreamIN)
        Dim objStreamWriter As New StreamWriter(objFileStreamOUT)
        Dim sIn As String
        Dim record As String
        '----------------------------------------------------------------
        ' Write the two interactive layers into temp1.
        '----------------------------------------------------------------
        Const MAXLINES As Long = 500000
        Dim iCount As Long
        Do While (StrComp(record, "#END_MAIN", 1) <> 0)
            sIn = objStreamReader.ReadLine()
            record = DeCrypt(sIn, "skywalker")
            ' Same flow as the text colour handler, but the marker is #INTER_SB_OUTLINECOLOR and
            ' the keyword written is OUTLINECOLOR instead of COLOR.
            If StrComp(record, "#INTER_SB_OUTLINECOLOR", 1) = 0 Then
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
                ' Black, for example, gives OUTLINECOLOR 0 0 0 before encoding.
                sIn = Crypt("OUTLINECOLOR " & selColor.R & " " & selColor.G & " " & selColor.B, "skywalker")
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
                sIn = objStreamReader.ReadLine()
            Else
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
            End If
            iCount = iCount + 1
            'Limit to MAXLINES
            If iCount > MAXLINES Then
                MsgBox(MAXLINES & " line limit reached")
                Exit Do
            End If
        Loop
        objStreamReader.Close()
        objStreamWriter.Close()
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)
        '----------------------------------------------------------------
        ' Write a new base gis file from temp1.
        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        File.Copy(m_strGISTemp1, m_strGISMain)
        Me.panelScalebarOutlineColor.BackColor = selColor
        Me.callingForm.comboOpenMap.SelectedItem = Nothing
        Me.callingForm.comboOpenMap.SelectedItem = m_Map
        BuildTempFiles()
        '----------------------------------------------------------------
        GoBackToExtent(m_strCurExtent)
        Cursor = Nothing

    End Sub

    Private Sub btnScaleBarColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScaleBarColor.Click

        ColorDialog1.Color = Me.panelScaleBarColor.BackColor
        If ColorDialog1.ShowDialog <> DialogResult.OK Then
            Cursor = Nothing
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Dim selColor As System.Drawing.Color = ColorDialog1.Color

        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Cursor = Nothing
            Exit Sub
        End If

        If File.Exists(m_strGISTemp2) Then File.Delete(m_strGISTemp2)
        Dim objFileStreamIN As FileStream = File.OpenRead(m_strGISTemp1)
        Dim objFileStreamOUT As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim objStreamReader As New StreamReader(objFileStreamIN)
        Dim objStreamWriter As New StreamWriter(objFileStreamOUT)
        Dim sIn As String
        Dim record As String
        '----------------------------------------------------------------
        ' Write the two interactive layers into temp1.
        '----------------------------------------------------------------
        Const MAXLINES As Long = 500000
        Dim iCount As Long
        Do While (StrComp(record, "#END_MAIN", 1) <> 0)
            sIn = objStreamReader.ReadLine()
            record = DeCrypt(sIn, "skywalker")
            ' #INTER_SB_COLOR and #INTER_SB_LBL_COLOR are separate markers. StrComp compares the
            ' whole decoded line, so this handler changes only the bar colour entry and leaves the
            ' label colour line alone.
            If StrComp(record, "#INTER_SB_COLOR", 1) = 0 Then
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
                sIn = Crypt("COLOR " & selColor.R & " " & selColor.G & " " & selColor.B, "skywalker")
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
                sIn = objStreamReader.ReadLine()
            Else
                objStreamWriter.Write(sIn)
                objStreamWriter.WriteLine()
            End If
            iCount = iCount + 1
            'Limit to MAXLINES
            If iCount > MAXLINES Then
                MsgBox(MAXLINES & " line limit reached")
                Exit Do
            End If
        Loop
        objStreamReader.Close()
        objStreamWriter.Close()
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)
        '----------------------------------------------------------------
        ' Write a new base gis file from temp1.
        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        File.Copy(m_strGISTemp1, m_strGISMain)
        ' The panel is set after the files are written, so it matches what the main file now
        ' holds.
        Me.panelScaleBarColor.BackColor = selColor
        Me.callingForm.comboOpenMap.SelectedItem = Nothing
        Me.callingForm.comboOpenMap.SelectedItem = m_Map
        BuildTempFiles()
        '----------------------------------------------------------------
        GoBackToExtent(m_strCurExtent)
        Cursor = Nothing

    End Sub

    Private Sub chkScaleBarVisible_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkScaleBarVisible.CheckedChanged

        If m_isInit Then Exit Sub ' must exit when initializing form

        Cursor = Cursors.WaitCursor

        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Cursor = Nothing
            Exit Sub
        End If

        If File.Exists(m_strGISTemp2) Then File.Delete(m_strGISTemp2)
        Dim objFileStreamIN As FileStream = File.OpenRead(m_strGISTemp1)
        Dim objFileStreamOUT As FileStream = File.OpenWrite(m_strGISTemp2)

        Dim objStreamReader As New StreamReader(objFileStreamIN)
        Dim objStreamWriter As New StreamWriter(objFileStreamOUT)
        Dim sIn As String
        Dim record As String
        '----------------------------------------------------------------
        ' Write the two interactive layers into temp1.
        '----------------------------------------------------------------
        Const MAXLINES As Long = 500000
        Dim iCount As Long
        ' The checkbox is read once to pick between two loops that differ only in the written
        ' value. Checked writes STATUS EMBED after #INTER_SB_STATUS; unchecked writes STATUS OFF.
        If Me.chkScaleBarVisible.Checked = True Then
            Do While (StrComp(record, "#END_MAIN", 1) <> 0)
                sIn = objStreamReader.ReadLine()
                record = DeCrypt(sIn, "skywalker")
                If StrComp(record, "#INTER_SB_STATUS", 1) = 0 Then
                    objStreamWriter.Write(sIn)
                    objStreamWriter.WriteLine()
                    sIn = Crypt("STATUS EMBED", "skywalker")
                    objStreamWriter.Write(sIn)
                    objStreamWriter.WriteLine()
                    sIn = objStreamReader.ReadLine()
                Else
                    objStreamWriter.Write(sIn)
                    objStreamWriter.WriteLine()
                End If
                iCount = iCount + 1
                'Limit to MAXLINES
                If iCount > MAXLINES Then
                    MsgBox(MAXLINES & " line limit reached")
                    Exit Do
                End If
            Loop
        Else
            Do While (StrComp(record, "#END_MAIN", 1) <> 0)
                sIn = objStreamReader.ReadLine()
                record = DeCrypt(sIn, "skywalker")
                If StrComp(record, "#INTER_SB_STATUS", 1) = 0 Then
                    objStreamWriter.Write(sIn)
                    objStreamWriter.WriteLine()
                    sIn = Crypt("STATUS OFF", "skywalker")
                    objStreamWriter.Write(sIn)
                    objStreamWriter.WriteLine()
                    sIn = objStreamReader.ReadLine()
                Else
                    objStreamWriter.Write(sIn)
                    objStreamWriter.WriteLine()
                End If
                iCount = iCount + 1
                'Limit to MAXLINES
                If iCount > MAXLINES Then
                    MsgBox(MAXLINES & " line limit reached")
                    Exit Do
                End If
            Loop
        End If
        objStreamReader.Close()
        objStreamWriter.Close()
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        '----------------------------------------------------------------
        ' Write a new base gis file from temp1.
        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        File.Copy(m_strGISTemp1, m_strGISMain)
        ' Unlike the other scale bar handlers, this one does not call BuildTempFiles. The map is
        ' reselected and the extent restored straight after the main file is written.
        Me.callingForm.comboOpenMap.SelectedItem = Nothing
        Me.callingForm.comboOpenMap.SelectedItem = m_Map
        '----------------------------------------------------------------
        GoBackToExtent(m_strCurExtent)
        Cursor = Nothing
    End Sub

    Private Sub btnSetResolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkLayerOn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLayerOn.CheckedChanged
        'Note: intended to work for non-interactive

        If m_isInit Then Exit Sub ' must exit when initializing form 
        Cursor = Cursors.WaitCursor
        ' The current extent is read from GIS into m_strCurExtent, the field the scale bar
        ' handlers pass to GoBackToExtent.
        m_strCurExtent = GIS.IG88_Extent
        Dim fsIN As FileStream
        Dim cFileIn As String
        Dim cFileOut As String
        Dim srIN As StreamReader
        Dim swOUT As StreamWriter

        Dim LayerName As String = CStr(comboLayers.SelectedItem)
        Dim Line As String
        Dim record As String

        Dim sToggle As String
        ' sToggle becomes the word after STATUS, so checked writes STATUS ON and unchecked writes
        ' STATUS OFF.
        If chkLayerOn.Checked Then
            sToggle = "ON"
        Else
            sToggle = "OFF"
        End If
        ' The files are named from the map selected on the calling form, not from m_strGISTemp1.
        ' For map City they are g_TempPath followed by City_tmp1.gis and City_tmp2.gis, so
        ' g_TempPath must end with a path separator.
        cFileIn = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        cFileOut = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

        'Check whether the interactive file is present
        If Not File.Exists(cFileIn) Then
            MsgBox(cFileIn & " not found")
            Cursor = Nothing
            Exit Sub
        End If

        ' As in the scale bar handlers, the output file is deleted first because OpenWrite keeps
        ' any existing content past what is written.
        If File.Exists(cFileOut) Then File.Delete(cFileOut)
        fsIN = File.OpenRead(cFileIn)
        Dim fsOUT As FileStream = File.OpenWrite(cFileOut)
        srIN = New StreamReader(fsIN)
        swOUT = New StreamWriter(fsOUT)

        '----------------------------------------------------------------
        'Copy all records
        '----------------------------------------------------------------
        Const MAXLINES As Long = 500000
        Dim iCount As Long
        Do While (StrComp(record, "#END_MAIN", 1) <> 0)
            Line = srIN.ReadLine()
            record = DeCrypt(Line, "skywalker")
            ' The marker is built from the layer chosen in comboLayers. Layer Roads, for example,
            ' gives #LAY_Roads_STATUS, and the line after it is replaced. If no decoded line
            ' matches, the file is copied through unchanged.
            If StrComp(record, "#LAY_" & LayerName & "_STATUS", 1) = 0 Then
                swOUT.Write(Line)
                swOUT.WriteLine()
                Line = Crypt("STATUS " & sToggle, "skywalker")
                swOUT.Write(Line)
                swOUT.WriteLine()
                ' Consuming the old status line here keeps exactly one status line after the layer
                ' marker.
                Line = srIN.ReadLine()
            Else
                swOUT.Write(Line)
                swOUT.WriteLine()
            End If
            iCount = iCount + 1
            'Limit to MAXLINES
            If iCount > MAXLINES Then
                MsgBox(MAXLINES & " line limit reached")
                Exit Do
            End If
        Loop
        srIN.Close()
        swOUT.Close()
        '----------------------------------------------------------------
        File.Delete(cFileIn)
        ' The output is moved over the input instead of copied, so no _tmp2 file remains. The main
        ' GIS file is not rewritten here.
        File.Move(cFileOut, cFileIn)
        ' This flag is the only record of the layer change; the map is not reselected and the
        ' extent is not restored in this handler.
        m_isChanges = True

        Cursor = Nothing
    End Sub

    Private Sub TabPage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage4.Click

    End Sub
End Class
