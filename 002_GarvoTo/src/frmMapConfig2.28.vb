' Edits a map's .gis project file, whose lines are each stored encrypted, by reading it line by
' line through DeCrypt, writing a second file, and then swapping the two files. Each handler looks
' for decrypted marker lines such as "#BROW_RZ2_TXT". It keeps the marker and writes a freshly
' encrypted value in place of the line that follows. Everything else is copied unchanged up to and
' including "#END_MAIN". Layer edits go to temporary working copies and set m_isChanges;
' btnLayersApply, btnApplyZooms and btnLayerSave copy a working copy over the project file and
' reselect m_Map on the calling form so the edited file is picked up. Option Compare Text makes
' every = comparison of marker strings case-insensitive.
Option Compare Text
Imports GarvoTo.modPublic
Imports System.IO
Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores C_txtRZ2's text as m_strDisplayText4 and shows it on the calling form. It then writes
    ''' that text into the project file itself, not a temporary copy, as the value under the
    ''' #BROW_RZ2_TXT marker.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Me.Cursor = Cursors.WaitCursor
        m_strDisplayText4 = C_txtRZ2.Text
        callingForm.lblZoomR2.Text = m_strDisplayText4
        Dim strTmpGIS As String
        Dim strTmpTmpGIS As String
        Dim srTmpGISFileIn As FileStream
        Dim srTmpGISFileOut As FileStream
        Dim srTmpGIS As StreamReader
        Dim swTmpGIS As StreamWriter
        Dim strDecrypted As String
        Dim strTmp As String
        Dim strTmp2 As String
        ' Both paths are in g_ProjectPath and are named after the map selected on the calling
        ' form; the _tmp file receives the rewritten lines.
        strTmpGIS = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        strTmpTmpGIS = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"
        If Not File.Exists(strTmpGIS) Then
            MsgBox(strTmpGIS & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        ' The output file is deleted first because File.OpenWrite does not truncate an existing
        ' file, so bytes from an older, longer copy would remain after the new content.
        If File.Exists(strTmpTmpGIS) Then
            File.Delete(strTmpTmpGIS)
        End If
        srTmpGISFileIn = File.OpenRead(strTmpGIS)
        srTmpGISFileOut = File.OpenWrite(strTmpTmpGIS)
        srTmpGIS = New StreamReader(srTmpGISFileIn)
        swTmpGIS = New StreamWriter(srTmpGISFileOut)
        Dim cnt As Long
        ' strDecrypted starts as Nothing, which does not equal the end marker, so the loop runs at
        ' least once. The #END_MAIN line itself is copied by the Else branch before the test ends
        ' the loop, and lines after it are not copied.
        While Not strDecrypted = "#END_MAIN"
            strTmp = srTmpGIS.ReadLine
            strDecrypted = DeCrypt(strTmp, "skywalker")
            ' Example: lines decrypting to "#BROW_RZ2_TXT" and "#Old text" become the same marker
            ' line followed by Crypt("#New text"). The extra ReadLine consumes the old value, so
            ' the next pass never copies it.
            If strDecrypted = "#BROW_RZ2_TXT" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strDisplayText4, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine
            Else
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
            End If
            cnt += 1
            ' This caps the copy if no #END_MAIN line is found. After the message the partial copy
            ' is discarded and the source file is left as it was.
            If cnt > 500000 Then
                MsgBox("500000 line limit reached")
                srTmpGIS.Close()
                swTmpGIS.Close()
                File.Delete(strTmpTmpGIS)
                Me.Cursor = Nothing
                Exit Sub
            End If
        End While
        ' The writer must be closed, which flushes it, before the original is deleted and the temp
        ' file is moved into its name.
        srTmpGIS.Close()
        swTmpGIS.Close()
        File.Delete(strTmpGIS)
        File.Move(strTmpTmpGIS, strTmpGIS)
        ' Clearing the selection before setting m_Map makes the assignment a real change even when
        ' m_Map is already selected, so the calling form handles the selection again with the
        ' edited file.
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        Me.Cursor = Nothing
    End Sub

    Private Sub btnExtentClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtentClose.Click
        GB_SetExtent.Visible = False
        GB_SetExtent.SendToBack()
    End Sub

    ''' <summary>
    ''' GB_SetExtent acts as an overlay: it is brought to the front and then shown, and
    ''' btnExtentClose hides it and sends it back.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        GB_SetExtent.BringToFront()
        GB_SetExtent.Visible = True
    End Sub

    Private Sub btnScaleBarCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GB_ScaleBar.Visible = False
        GB_ScaleBar.SendToBack()
    End Sub

    Private Sub btnScaleBarApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScaleBarApply.Click
        GB_ScaleBar.Visible = False
        GB_ScaleBar.SendToBack()
    End Sub

    ''' <summary>
    ''' The scale bar group box is shown the same way as the extent box, and btnScaleBarApply hides
    ''' it again without writing anything.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        GB_ScaleBar.BringToFront()
        GB_ScaleBar.Visible = True
    End Sub

    ''' <summary>
    ''' Writes the checkbox state for the layer chosen in comboLayers into the _tmp1 working copy
    ''' under g_TempPath. The project file is left alone until btnLayerSave moves _tmp1 onto it.
    ''' </summary>
    Private Sub chkForceLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkForceLabels.CheckedChanged
        ' Records the current map extent so btnLayerSave can return the view to it with
        ' GoBackToExtent after reloading.
        m_strCurExtent = GIS.IG88_Extent
        Dim strVariableName As String = comboLayers.SelectedItem
        Dim srTmpGISFileIn As FileStream
        Dim srTmpGISFileOut As FileStream
        Dim swTmpGIS As StreamWriter
        Dim srTmpGIS As StreamReader
        Dim strTmp As String
        Dim strDecrypted As String
        Dim strTmp2 As String
        Dim strForce As String
        If chkForceLabels.Checked = True Then
            strForce = "TRUE"
        Else
            strForce = "FALSE"
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim strTmpGIS As String = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        Dim strTmpTmpGIS As String = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        If Not File.Exists(strTmpGIS) Then
            MsgBox(strTmpGIS & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If File.Exists(strTmpTmpGIS) Then
            File.Delete(strTmpTmpGIS)
        End If
        srTmpGISFileIn = File.OpenRead(strTmpGIS)
        srTmpGISFileOut = File.OpenWrite(strTmpTmpGIS)
        srTmpGIS = New StreamReader(srTmpGISFileIn)
        swTmpGIS = New StreamWriter(srTmpGISFileOut)

        Dim cnt As Long
        While Not strDecrypted = "#END_MAIN"
            strTmp = srTmpGIS.ReadLine
            strDecrypted = DeCrypt(strTmp, "skywalker")
            ' Example: with layer "Roads" checked, the line after "#LAY_Roads_LABEL_FORCE" becomes
            ' Crypt("FORCE TRUE"). Unlike the other values in this form, it has no leading "#".
            If strDecrypted = "#LAY_" & strVariableName & "_LABEL_FORCE" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("FORCE " & strForce, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine
            Else
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
            End If
            cnt += 1
            If cnt > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        ' Closing both streams releases the files so _tmp1 can be deleted and _tmp2 renamed onto
        ' it; the next edit reads _tmp1 again.
        srTmpGIS.Close()
        swTmpGIS.Close()
        File.Delete(strTmpGIS)
        File.Move(strTmpTmpGIS, strTmpGIS)
        ' Flags unsaved edits; btnLayersApply, btnApplyZooms and btnLayerSave clear it.
        m_isChanges = True
        Me.Cursor = Nothing
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

    End Sub

    ''' <summary>
    ''' Commits the working copy: when both m_strGISMain and m_strGISTemp1 exist, the main file is
    ''' replaced by m_strGISTemp1 and the map is reselected. Both working copies are then recreated
    ''' from the main file, so later edits start from the committed state.
    ''' </summary>
    Private Sub btnLayersApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLayersApply.Click
        Me.Cursor = Cursors.WaitCursor
        If File.Exists(m_strGISMain) Then
            If File.Exists(m_strGISTemp1) Then
                File.Delete(m_strGISMain)
                File.Copy(m_strGISTemp1, m_strGISMain)
            End If
        End If
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        If File.Exists(m_strGISTemp1) Then
            File.Delete(m_strGISTemp1)
        End If
        File.Copy(m_strGISMain, m_strGISTemp1)
        If File.Exists(m_strGISTemp2) Then
            File.Delete(m_strGISTemp2)
        End If
        File.Copy(m_strGISMain, m_strGISTemp2)
        Dim intCount As Integer
        ' Adds each layer in lstLayerOrder that a layer list lacks. comboLayers receives new names
        ' at index 0, and the three zoom lists receive them at index 1. Index 1 keeps their first
        ' item in place but needs that item to exist. Example: with new layers A then B, each
        ' insert at the same index pushes the earlier one down, so B ends up above A.
        For intCount = 0 To lstLayerOrder.Items.Count - 1
            Dim strTmp As String = lstLayerOrder.Items(intCount)
            If Not comboLayers.Items.Contains(strTmp) Then
                comboLayers.Items.Insert(0, strTmp)
            End If
            If Not C_comboAZlayer.Items.Contains(strTmp) Then
                C_comboAZlayer.Items.Insert(1, strTmp)
            End If
            If Not C_comboRZlayer.Items.Contains(strTmp) Then
                C_comboRZlayer.Items.Insert(1, strTmp)
            End If
            If Not C_comboRZlayer2.Items.Contains(strTmp) Then
                C_comboRZlayer2.Items.Insert(1, strTmp)
            End If
        Next
        m_isChanges = False
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Drops the selected layer's block from m_strGISTemp1, going through m_strGISTemp2, and
    ''' removes its name from the order list and every layer list. The project file is untouched
    ''' until an apply or save.
    ''' </summary>
    Private Sub btnRemoveLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveLayer.Click

        If lstLayerOrder.SelectedIndex < 0 Then
            MsgBox("Please select a layer to remove")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        m_isInitializingMainfromList = False
        Dim strVariableName As String = lstLayerOrder.SelectedItem
        ' Removing the layer used by the street zoom or the zoom layer sets g_isRefreshZoomLists,
        ' so the zoom lists are flagged for refresh.
        If strVariableName = m_strStreetZoomLayerName Then
            g_isRefreshZoomLists = True
        End If
        If strVariableName = m_strZoomLayerName Then
            g_isRefreshZoomLists = True
        End If

        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        ' The extent is recorded before the file changes so btnLayerSave can restore the view
        ' after reloading.
        m_strCurExtent = GIS.IG88_Extent

        If File.Exists(m_strGISTemp2) Then
            File.Delete(m_strGISTemp2)
        End If
        Dim srTmpGISFileIn As FileStream
        Dim srTmpGISFileOut As FileStream
        Dim swTmpGIS As StreamWriter
        Dim srTmpGIS As StreamReader
        Dim strTmp As String
        Dim strDecrypted As String
        srTmpGISFileIn = File.OpenRead(m_strGISTemp1)
        srTmpGISFileOut = File.OpenWrite(m_strGISTemp2)
        srTmpGIS = New StreamReader(srTmpGISFileIn)
        swTmpGIS = New StreamWriter(srTmpGISFileOut)
        m_isChanges = True
        Dim cnt As Long
        While Not strDecrypted = "#END_MAIN"
            strTmp = srTmpGIS.ReadLine
            strDecrypted = DeCrypt(strTmp, "skywalker")
            ' Every line from the decrypted "#CLASS_BEGIN_LAY_<name>" marker through the matching
            ' "#CLASS_END_LAY_<name>" line is read without being written, which is what removes
            ' the layer. The inner test compares decrypted text because strTmp is overwritten with
            ' DeCrypt's result.
            If strDecrypted = "#CLASS_BEGIN_LAY_" & strVariableName Then
                Do While Not strTmp = "#CLASS_END_LAY_" & strVariableName
                    strTmp = srTmpGIS.ReadLine
                    strTmp = DeCrypt(strTmp, "skywalker")
                Loop
                strTmp = srTmpGIS.ReadLine
            Else
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
            End If
            cnt += 1
            If cnt > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        srTmpGIS.Close()
        swTmpGIS.Close()
        ' m_strGISTemp2 is copied rather than moved, so it remains identical to the new
        ' m_strGISTemp1.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)
        lstLayerOrder.Items.Remove(strVariableName)
        comboLayers.Items.Remove(strVariableName)
        C_comboAZlayer.Items.Remove(strVariableName)
        C_comboRZlayer.Items.Remove(strVariableName)
        C_comboRZlayer2.Items.Remove(strVariableName)

        m_isChanges = True
        Me.Cursor = Nothing
    End Sub

    Private Sub btnRenameLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenameLayer.Click

    End Sub


    ''' <summary>
    ''' Writes the zoom and parcel-join settings into m_strGISTemp1, then copies the result over
    ''' m_strGISMain and reselects the map. Unlike the layer edits, these changes are committed at
    ''' once.
    ''' </summary>
    Private Sub btnApplyZooms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyZooms.Click
        ' A layer in C_comboAZlayer is required, and the street and address fields must be both
        ' chosen or both empty. Any failure returns before the cursor or any file changes.
        If C_comboAZlayer.SelectedItem Is Nothing Then
            MsgBox("A parcel layer has not been selected... Nothing to save.")
            Exit Sub
        End If
        If C_comboAddressField.SelectedItem Is Nothing = False Then
            If C_comboAZstreet.SelectedItem = Nothing Then
                MsgBox("Street and Address search requires both fields to be set." & vbCrLf & "Please select an item from both lists or clear them.")
                Exit Sub
            End If
        End If
        If C_comboAZstreet.SelectedItem Is Nothing = False Then
            If C_comboAddressField.SelectedItem = Nothing Then
                MsgBox("Street and Address search requires both fields to be set." & vbCrLf & "Please select an item from both lists or clear them.")
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim strParcelJoinTable As String = txtJT.Text
        ' A join table under the application's Data\Tables folder is stored relative to it:
        ' <StartupPath>\Data\Tables\owners.dbf becomes ..\Data\Tables\owners.dbf. Other paths are
        ' kept as typed.
        If strParcelJoinTable.StartsWith(System.Windows.Forms.Application.StartupPath & "\Data\Tables\") Then
            strParcelJoinTable = strParcelJoinTable.Replace(System.Windows.Forms.Application.StartupPath & "\Data\Tables\", "..\Data\Tables\")
        End If
        Dim strParcelJoinField As String = cboTJF.SelectedItem
        Dim strParcelLayerField As String = cboLJF.SelectedItem

        ' The layer chosen in C_comboAZlayer becomes the layer for every zoom marker and for the
        ' parcel join markers; only the field names differ. The street field is also used for
        ' #BROW_LZ3_FLD.
        m_strStreetZoomLayerName = C_comboAZlayer.Text
        m_strZoomLayerName3 = m_strStreetZoomLayerName
        m_strZoomLayerName = m_strStreetZoomLayerName
        m_strZoomLayerName4 = m_strStreetZoomLayerName
        m_strStreetZoomStreetFieldName = C_comboAZstreet.Text
        m_strStreetZoomAddressFieldName = C_comboAddressField.Text
        m_strZoomFieldName3 = C_comboAZstreet.Text
        m_strZoomFieldName = C_comboRZfield.Text
        m_strZoomFieldName4 = C_comboRZfield2.Text
        m_ParcelLayerName = m_strStreetZoomLayerName


        Dim srTmpGISFileIn As FileStream
        Dim srTmpGISFileOut As FileStream
        Dim swTmpGIS As StreamWriter
        Dim srTmpGIS As StreamReader
        Dim strDecrypted As String
        Dim strTmp As String
        Dim strTmp2 As String
        ' Only m_strGISTemp1 is checked; the settings above are already assigned to the form
        ' fields even when this exits.
        If Not File.Exists(m_strGISTemp1) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If File.Exists(m_strGISTemp2) Then
            File.Delete(m_strGISTemp2)
        End If
        srTmpGISFileIn = File.OpenRead(m_strGISTemp1)
        srTmpGISFileOut = File.OpenWrite(m_strGISTemp2)
        srTmpGIS = New StreamReader(srTmpGISFileIn)
        swTmpGIS = New StreamWriter(srTmpGISFileOut)
        m_isChanges = True
        Dim cnt As Long
        ' Each branch writes the marker and replaces the following value line with "#" plus the
        ' new value; #BROW_LZTP_LAY always gets "#MULTI". The display texts are written from
        ' m_strDisplayText1 to m_strDisplayText4 as they currently stand.
        While Not strDecrypted = "#END_MAIN"

            strTmp = srTmpGIS.ReadLine
            strDecrypted = DeCrypt(strTmp, "skywalker")
            If strDecrypted = "#BROW_LZ_LAY" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strStreetZoomLayerName, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_LZ_FLD1" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strStreetZoomStreetFieldName, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_LZ_FLD2" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strStreetZoomAddressFieldName, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_LZ_TXT1" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strDisplayText1, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_LZ_TXT2" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strDisplayText2, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_LZTP_LAY" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#MULTI", "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_LZ3_LAY" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strZoomLayerName3, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_LZ3_FLD" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strZoomFieldName3, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_RZ_LAY" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strZoomLayerName, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_RZ_FLD" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strZoomFieldName, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_RZ_TXT" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strDisplayText3, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_RZ2_LAY" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strZoomLayerName4, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_RZ2_FLD" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strZoomFieldName4, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#BROW_RZ2_TXT" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & m_strDisplayText4, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#LAY_" & m_ParcelLayerName & "_JNFLD" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & strParcelLayerField, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#LAY_" & m_ParcelLayerName & "_JNFLFLD" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & strParcelJoinField, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            ElseIf strDecrypted = "#LAY_" & m_ParcelLayerName & "_JNFL" Then
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
                strTmp2 = Crypt("#" & strParcelJoinTable, "skywalker")
                swTmpGIS.Write(strTmp2)
                swTmpGIS.WriteLine()
                strTmp = srTmpGIS.ReadLine

            Else
                swTmpGIS.Write(strTmp)
                swTmpGIS.WriteLine()
            End If
            cnt += 1
            If cnt > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        srTmpGIS.Close()
        swTmpGIS.Close()
        ' The rewritten copy replaces m_strGISTemp1 and then, by a further copy, m_strGISMain,
        ' leaving m_strGISTemp2, m_strGISTemp1 and m_strGISMain identical.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        If File.Exists(m_strGISMain) Then
            File.Delete(m_strGISMain)
        End If
        File.Copy(m_strGISTemp1, m_strGISMain)
        ' g_isRefreshZoomLists is raised only across the reselection, so code running during that
        ' reload sees it set; it is lowered again right after.
        g_isRefreshZoomLists = True
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        g_isRefreshZoomLists = False
        m_isChanges = False
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' The project file is deleted before the _tmp1 working copy is moved onto it, so without
    ''' that copy the save only reports it and changes nothing.
    ''' </summary>
    Private Sub btnLayerSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLayerSave.Click
        Me.Cursor = Cursors.WaitCursor
        ' The save target is the project file in g_ProjectPath. The source is the _tmp1 working
        ' copy in g_TempPath, which chkForceLabels edits.
        Dim strTmpGIS1 As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        Dim strTmpTmpGIS1 As String = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        If Not File.Exists(strTmpTmpGIS1) Then
            MsgBox(strTmpTmpGIS1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        File.Delete(strTmpGIS1)
        File.Move(strTmpTmpGIS1, strTmpGIS1)

        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        ' Returns the view to the extent recorded by chkForceLabels or btnRemoveLayer once the map
        ' has been reselected.
        GoBackToExtent(m_strCurExtent)
        ' File.Move consumed _tmp1, so it is recreated from the saved file to give later edits a
        ' working copy again.
        File.Copy(strTmpGIS1, strTmpTmpGIS1)
        m_isChanges = False
        Me.Cursor = Nothing
    End Sub

End Class
