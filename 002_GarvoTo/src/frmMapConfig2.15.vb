' Edits the layer order of a map definition and fills field-choice lists for a chosen layer. The
' map definition lives in the working file m_strGISTemp1, one encrypted line per text line, read
' with DeCrypt and written with Crypt under the same fixed key. Moving a layer up or down takes
' three passes. The first captures the selected layer's class block into a numbered Hashtable. The
' second copies every other line to m_strGISTemp2 and back over m_strGISTemp1. The third copies
' again, writing the captured block beside the neighbour's block, and then the list entries are
' swapped to match. A further handler creates a new map from the empty template, and the layer
' combo handler reads a layer's .dbf columns through ODBC.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.Odbc
Partial Public Class frmMapConfig2
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Moves the selected layer one place up in lstLayerOrder and in the map file. The layer is
    ''' placed after the end of the block of the layer listed above it, so later in the file means
    ''' higher in the list.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' SelectedIndex is -1 with no selection and 0 for the top item, so both cases leave
        ' without changes.
        If Me.lstLayerOrder.SelectedIndex < 1 Then
            Exit Sub
        Else
            m_isInitializingMainfromList = False
            Me.Cursor = Cursors.WaitCursor
            Dim foundLayer As Long
            Dim curLayerName As String
            Dim aboveLayerName As String
            Dim hashReplaceText As Hashtable
            Dim fileStreamRead As FileStream
            Dim fileStreamWrite As FileStream
            Dim fileReader As StreamReader
            Dim fileWriter As StreamWriter
            Dim textLine As String
            Dim cryptline As String

            curLayerName = lstLayerOrder.SelectedItem
            ' Example: with index 3 selected, aboveLayerName is item 2, the layer it will swap
            ' with.
            aboveLayerName = lstLayerOrder.Items(lstLayerOrder.SelectedIndex - 1)

            ' A raster (name starting with g_RasterPrefix, or "AerialPhoto") may only move up past
            ' another raster. A shapefile layer may move up past anything.
            If curLayerName.StartsWith(g_RasterPrefix) Or curLayerName = "AerialPhoto" Then
                If Not aboveLayerName.StartsWith(g_RasterPrefix) And Not aboveLayerName = "AerialPhoto" Then
                    MsgBox("Raster layers must remain below shapefiles")
                    Me.Cursor = Nothing
                    Exit Sub
                Else
                    'continue normal operation
                End If
            End If

            m_strCurExtent = GIS.IG88_Extent
            hashReplaceText = New Hashtable

            If File.Exists(m_strGISTemp1) = False Then
                MsgBox(m_strGISTemp1 & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            fileStreamRead = File.OpenRead(m_strGISTemp1)
            fileReader = New StreamReader(fileStreamRead)

            ' foundLayer is both the next Hashtable key and, when the pass ends, the number of
            ' captured lines.
            foundLayer = 0
            m_isChanges = True

            Dim lineCount As Long
            ' Pass one. cryptline starts as Nothing, which VB compares as an empty string, so the
            ' loop is entered. The begin marker, every following line up to and including the end
            ' marker, and an extra "END" are stored as decrypted text under keys 0, 1, 2 and so
            ' on. Example: a block of the begin marker, two property lines and the end marker
            ' gives keys 0 to 3, "END" at key 4, and foundLayer = 5.
            Do While cryptline <> "#END_MAIN"
                textLine = fileReader.ReadLine
                cryptline = DeCrypt(textLine, "skywalker")
                If cryptline = "#CLASS_BEGIN_LAY_" & curLayerName Then
                    hashReplaceText.Add(foundLayer, cryptline)
                    foundLayer = foundLayer + 1

                    While cryptline <> "#CLASS_END_LAY_" & curLayerName
                        textLine = fileReader.ReadLine
                        cryptline = DeCrypt(textLine, "skywalker")
                        hashReplaceText.Add(foundLayer, cryptline)
                        foundLayer = foundLayer + 1
                    End While

                    If cryptline = "#CLASS_END_LAY_" & curLayerName Then
                        hashReplaceText.Add(foundLayer, "END")
                        foundLayer = foundLayer + 1
                        Exit Do
                    End If
                Else
                    'loop until we get the correct layer
                End If
                ' Bounds the scan when "#END_MAIN" or the layer's markers never appear.
                lineCount = lineCount + 1
                If lineCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            fileReader.Close()

            If File.Exists(m_strGISTemp1) = False Then
                MsgBox(m_strGISTemp1 & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            ' File.OpenWrite does not truncate an existing file, so m_strGISTemp2 is deleted
            ' first. Otherwise bytes left over from a longer earlier file would trail the new
            ' content.
            If File.Exists(m_strGISTemp2) = True Then
                File.Delete(m_strGISTemp2)
            Else
                'temp2 doesn't exist, don't delete
            End If

            fileStreamRead = File.OpenRead(m_strGISTemp1)
            fileStreamWrite = File.OpenWrite(m_strGISTemp2)
            fileReader = New StreamReader(fileStreamRead)
            fileWriter = New StreamWriter(fileStreamWrite)
            'COPY EVERYTHING EXCEPT THE FOUND LAYER
            lineCount = 0
            ' Pass two. cryptline still holds the end marker from pass one, so the loop runs.
            ' Lines outside the moved block are written exactly as read, still encrypted.
            Do While cryptline <> "#END_MAIN"
                textLine = fileReader.ReadLine
                cryptline = DeCrypt(textLine, "skywalker")
                If cryptline = "#CLASS_BEGIN_LAY_" & curLayerName Then
                    ' Skips the block up to its end marker. The extra read after the loop also
                    ' drops the line that follows the marker, matching the "END" entry that pass
                    ' one added to the captured block.
                    While textLine <> "#CLASS_END_LAY_" & curLayerName
                        textLine = fileReader.ReadLine
                        textLine = DeCrypt(textLine, "skywalker")
                    End While
                    textLine = fileReader.ReadLine
                Else
                    fileWriter.Write(textLine)
                    fileWriter.WriteLine()
                End If
                lineCount = lineCount + 1
                If lineCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            fileReader.Close()
            fileWriter.Close()

            ' Deletes and copies so that m_strGISTemp1 holds the layer-free content. m_strGISTemp2
            ' is left in place until the next pass deletes it.
            File.Delete(m_strGISTemp1)
            File.Copy(m_strGISTemp2, m_strGISTemp1)

            If File.Exists(m_strGISTemp1) = False Then
                MsgBox(m_strGISTemp1 & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            If File.Exists(m_strGISTemp2) = True Then
                File.Delete(m_strGISTemp2)
            Else
                'temp2 doesn't exist, don't delete
            End If

            fileStreamRead = File.OpenRead(m_strGISTemp1)
            fileStreamWrite = File.OpenWrite(m_strGISTemp2)
            fileReader = New StreamReader(fileStreamRead)
            fileWriter = New StreamWriter(fileStreamWrite)
            'RE-INSERT THE FOUND LAYER ABOVE THE LAYER ABOVE IT
            lineCount = 0
            ' cryptline is reset because pass two left it at "#END_MAIN", which would keep this
            ' loop from running at all.
            textLine = ""
            cryptline = ""
            Do While cryptline <> "#END_MAIN"
                textLine = fileReader.ReadLine
                cryptline = DeCrypt(textLine, "skywalker")
                ' At the neighbour's end marker, writes freshly encrypted separator, end-marker,
                ' "END" and separator lines. It then reads and discards one input line and writes
                ' the captured block after them.
                If cryptline = "#CLASS_END_LAY_" & aboveLayerName Then
                    fileWriter.Write(Crypt("#######################", "skywalker"))
                    fileWriter.WriteLine()
                    fileWriter.Write(Crypt("#CLASS_END_LAY_" & aboveLayerName, "skywalker"))
                    fileWriter.WriteLine()
                    fileWriter.Write(Crypt("END", "skywalker"))
                    fileWriter.WriteLine()
                    fileWriter.Write(Crypt("###################################", "skywalker"))
                    fileWriter.WriteLine()
                    'scroll to end of layer to re-add new layer class
                    textLine = fileReader.ReadLine
                    cryptline = DeCrypt(textLine, "skywalker")
                    'then write the class
                    Dim I As Long
                    For I = 0 To foundLayer - 1
                        fileWriter.Write(Crypt(hashReplaceText.Item(I), "skywalker"))
                        fileWriter.WriteLine()
                    Next
                Else
                    fileWriter.Write(textLine)
                    fileWriter.WriteLine()
                End If
                lineCount = lineCount + 1
                If lineCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            fileReader.Close()
            fileWriter.Close()

            File.Delete(m_strGISTemp1)
            File.Copy(m_strGISTemp2, m_strGISTemp1)

            ' Swaps the two list entries to mirror the file and keeps the moved layer selected.
            lstLayerOrder.Items.Item(lstLayerOrder.SelectedIndex) = aboveLayerName
            lstLayerOrder.Items.Item(lstLayerOrder.SelectedIndex - 1) = curLayerName
            lstLayerOrder.SelectedItem = curLayerName
            m_isChanges = True
            Me.Cursor = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Creates a new map by copying the empty.gis template into g_ProjectPath under a name the user
    ''' types. Every early exit restores TopMost and the cursor.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.TopMost = False 'Otherwise it is not possible to save the map in the main window
        Dim strMapTempPreName As String
        Dim strPreNewMapName As String
        Dim strPadNewMapName As String


        strMapTempPreName = g_TemplatesPath & "empty.gis"
        If File.Exists(strMapTempPreName) = False Then
            MsgBox("Can't find empty map template:" & vbNewLine & strMapTempPreName)
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' InputBox returns an empty string on Cancel as well, so cancelling ends here.
        strPreNewMapName = InputBox("Please name the new map:", "")
        If strPreNewMapName = "" Then
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        Else
            'continue opening dialog
        End If

        ' Only leading and trailing spaces are trimmed. Example: "  abc1 " becomes "abc1", length
        ' 4, which passes the length checks below.
        strPadNewMapName = strPreNewMapName.Trim(" "c)

        ' Together with the next check, this accepts trimmed names of 4 to 20 characters.
        If strPadNewMapName.Length > 20 Then
            MsgBox("Map name must be shorter than 20 characters")
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        End If

        If strPadNewMapName.Length < 4 Then
            MsgBox("Map name must be longer than 3 characters")
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' Catches spaces inside the name, which the trim above keeps.
        If InStr(strPadNewMapName, " ") > 0 Then
            MsgBox("Map name may not contain spaces")
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' A True result from BadChar rejects the name.
        If BadChar(strPadNewMapName) = True Then
            MsgBox("New map name must not contain invalid characters" & vbNewLine & "Letters and numbers only, please")
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' An existing map of the same name is reported rather than overwritten.
        If File.Exists(g_ProjectPath & strPadNewMapName & ".gis") = True Then
            MsgBox("Map named: " & strPadNewMapName & vbNewLine & "already exists")
            Me.TopMost = True
            Me.Cursor = Nothing
            Exit Sub
        Else
            'create new map and open
        End If

        Me.Cursor = Cursors.WaitCursor

        m_Map = strPadNewMapName

        ' The new map file is the unchanged template. The name is then added to the calling form's
        ' map combo, C_comboDefaultMap, lstMaps and cboMaps so each list offers it.
        File.Copy(strMapTempPreName, g_ProjectPath & m_Map & ".gis")
        callingForm.comboOpenMap.Items.Add(m_Map)
        C_comboDefaultMap.Items.Add(m_Map)
        Me.lstMaps.Items.Add(m_Map) 'map preferences
        cboMaps.Items.Add(m_Map)

        cboMaps.SelectedItem = m_Map
        Me.TopMost = True
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub C_chkBlockConfigure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub lstLayerOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The last item cannot move down, and nothing moves while no layer is selected.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' Moves the selected layer one place down. Both no selection (-1) and the last item exit.
        ' Example: with Count = 5, indices 0 to 3 may move and index 4 exits.
        If Me.lstLayerOrder.SelectedIndex < 0 Or Me.lstLayerOrder.SelectedIndex > Me.lstLayerOrder.Items.Count - 2 Then
            Exit Sub
        Else
            m_isInitializingMainfromList = False
            Me.Cursor = Cursors.WaitCursor

            Dim foundLayer As Long
            Dim curLayerName As String
            Dim belowLayerName As String
            Dim hashReplaceText As Hashtable
            Dim fileStreamRead As FileStream
            Dim fileStreamWrite As FileStream
            Dim fileReader As StreamReader
            Dim fileWriter As StreamWriter
            Dim textLine As String
            Dim cryptline As String
            Dim isEndTransform As Boolean

            curLayerName = lstLayerOrder.SelectedItem
            ' Moving down means the layer must end up just after the block of the item two places
            ' below it in the list. When the layer is second to last there is no such item, so
            ' isEndTransform makes the insert go before the last item's begin marker instead.
            ' Example: with Count = 5, index 2 uses item 4 normally, while index 3 uses item 4
            ' with isEndTransform.
            If lstLayerOrder.SelectedIndex < lstLayerOrder.Items.Count - 2 Then
                belowLayerName = lstLayerOrder.Items(lstLayerOrder.SelectedIndex + 2)
            Else
                belowLayerName = lstLayerOrder.Items(lstLayerOrder.SelectedIndex + 1)
                isEndTransform = True
            End If

            ' A shapefile layer may not move down past a raster, meaning the item directly below
            ' it. Raster layers may move down freely.
            If Not curLayerName.StartsWith(g_RasterPrefix) And Not curLayerName = "AerialPhoto" Then
                Dim aboveLayerName As String = lstLayerOrder.Items(lstLayerOrder.SelectedIndex + 1)
                If aboveLayerName.StartsWith(g_RasterPrefix) Or aboveLayerName = "AerialPhoto" Then
                    MsgBox("Raster layers must remain below shapefiles")
                    Me.Cursor = Nothing
                    Exit Sub
                Else
                    'continue normal operation
                End If
            End If

            m_strCurExtent = GIS.IG88_Extent
            hashReplaceText = New Hashtable

            If File.Exists(m_strGISTemp1) = False Then
                MsgBox(m_strGISTemp1 & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            fileStreamRead = File.OpenRead(m_strGISTemp1)
            fileReader = New StreamReader(fileStreamRead)

            foundLayer = 0
            m_isChanges = True

            Dim lineCount As Long
            ' Pass one, as in btnUp_Click: captures the selected block plus an extra "END" into
            ' hashReplaceText, keyed from 0.
            Do While cryptline <> "#END_MAIN"
                textLine = fileReader.ReadLine
                cryptline = DeCrypt(textLine, "skywalker")
                If cryptline = "#CLASS_BEGIN_LAY_" & curLayerName Then
                    hashReplaceText.Add(foundLayer, cryptline)
                    foundLayer = foundLayer + 1

                    While cryptline <> "#CLASS_END_LAY_" & curLayerName
                        textLine = fileReader.ReadLine
                        cryptline = DeCrypt(textLine, "skywalker")
                        hashReplaceText.Add(foundLayer, cryptline)
                        foundLayer = foundLayer + 1
                    End While

                    If cryptline = "#CLASS_END_LAY_" & curLayerName Then
                        hashReplaceText.Add(foundLayer, "END")
                        foundLayer = foundLayer + 1
                        Exit Do
                    End If
                Else
                    'loop until we get the correct layer
                End If
                lineCount = lineCount + 1
                If lineCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            fileReader.Close()

            If File.Exists(m_strGISTemp1) = False Then
                MsgBox(m_strGISTemp1 & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            ' Deleted so that File.OpenWrite starts from an empty file instead of overwriting only
            ' part of an old one.
            If File.Exists(m_strGISTemp2) = True Then
                File.Delete(m_strGISTemp2)
            Else
                'temp2 doesn't exist, don't delete
            End If

            fileStreamRead = File.OpenRead(m_strGISTemp1)
            fileStreamWrite = File.OpenWrite(m_strGISTemp2)
            fileReader = New StreamReader(fileStreamRead)
            fileWriter = New StreamWriter(fileStreamWrite)
            'COPY EVERYTHING EXCEPT THE FOUND LAYER
            lineCount = 0
            ' Pass two copies all lines except the moved block and the line after its end marker.
            ' The result then replaces m_strGISTemp1.
            Do While cryptline <> "#END_MAIN"
                textLine = fileReader.ReadLine
                cryptline = DeCrypt(textLine, "skywalker")
                If cryptline = "#CLASS_BEGIN_LAY_" & curLayerName Then
                    While textLine <> "#CLASS_END_LAY_" & curLayerName
                        textLine = fileReader.ReadLine
                        textLine = DeCrypt(textLine, "skywalker")
                    End While
                    textLine = fileReader.ReadLine
                Else
                    fileWriter.Write(textLine)
                    fileWriter.WriteLine()
                End If
                lineCount = lineCount + 1
                If lineCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            fileReader.Close()
            fileWriter.Close()

            File.Delete(m_strGISTemp1)
            File.Copy(m_strGISTemp2, m_strGISTemp1)

            If File.Exists(m_strGISTemp1) = False Then
                MsgBox(m_strGISTemp1 & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            If File.Exists(m_strGISTemp2) = True Then
                File.Delete(m_strGISTemp2)
            Else
                'temp2 doesn't exist, don't delete
            End If

            fileStreamRead = File.OpenRead(m_strGISTemp1)
            fileStreamWrite = File.OpenWrite(m_strGISTemp2)
            fileReader = New StreamReader(fileStreamRead)
            fileWriter = New StreamWriter(fileStreamWrite)
            'RE-INSERT THE FOUND LAYER BELOW THE LAYER BELOW IT
            lineCount = 0
            ' Reset so pass three starts reading, since pass two ended with cryptline at
            ' "#END_MAIN".
            textLine = ""
            cryptline = ""
            Do While cryptline <> "#END_MAIN"
                textLine = fileReader.ReadLine
                cryptline = DeCrypt(textLine, "skywalker")
                ' End transform: the captured block is written just before the last list item's
                ' begin marker. The marker line itself is written again freshly encrypted, because
                ' the branch writes its own copy instead of the line as read.
                If isEndTransform = True Then
                    'end transform
                    If cryptline = "#CLASS_BEGIN_LAY_" & belowLayerName Then
                        Dim I As Long
                        For I = 0 To foundLayer - 1
                            fileWriter.Write(Crypt(hashReplaceText.Item(I), "skywalker"))
                            fileWriter.WriteLine()
                        Next
                        fileWriter.Write(Crypt("#CLASS_BEGIN_LAY_" & belowLayerName, "skywalker"))
                        fileWriter.WriteLine()
                    Else
                        fileWriter.Write(textLine)
                        fileWriter.WriteLine()
                    End If
                Else
                    ' Normal case, the same insertion as moving up: rewritten end lines for
                    ' belowLayerName, one input line discarded, then the captured block.
                    If cryptline = "#CLASS_END_LAY_" & belowLayerName Then
                        fileWriter.Write(Crypt("#######################", "skywalker"))
                        fileWriter.WriteLine()
                        fileWriter.Write(Crypt("#CLASS_END_LAY_" & belowLayerName, "skywalker"))
                        fileWriter.WriteLine()
                        fileWriter.Write(Crypt("END", "skywalker"))
                        fileWriter.WriteLine()
                        fileWriter.Write(Crypt("###################################", "skywalker"))
                        fileWriter.WriteLine()
                        'scroll to end of layer to re-add new layer class
                        textLine = fileReader.ReadLine
                        cryptline = DeCrypt(textLine, "skywalker")
                        'then write the class
                        Dim I As Long
                        For I = 0 To foundLayer - 1
                            fileWriter.Write(Crypt(hashReplaceText.Item(I), "skywalker"))
                            fileWriter.WriteLine()
                        Next
                    Else
                        fileWriter.Write(textLine)
                        fileWriter.WriteLine()
                    End If
                End If


                lineCount = lineCount + 1
                If lineCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            fileReader.Close()
            fileWriter.Close()

            File.Delete(m_strGISTemp1)
            File.Copy(m_strGISTemp2, m_strGISTemp1)

            ' Swaps list items i and i+1 to match the file, then reselects the moved layer.
            lstLayerOrder.Items.Item(lstLayerOrder.SelectedIndex) = lstLayerOrder.Items(lstLayerOrder.SelectedIndex + 1)
            lstLayerOrder.Items.Item(lstLayerOrder.SelectedIndex + 1) = curLayerName
            lstLayerOrder.SelectedItem = curLayerName
            m_isChanges = True
            Me.Cursor = Nothing

        End If
    End Sub

    Private Sub C_comboHyperLayer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Refills the field combos for the layer chosen in C_comboAZlayer. The combos are cleared
    ''' first, so choosing "NONE" leaves them all empty.
    ''' </summary>
    Private Sub C_comboAZlayer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_comboAZlayer.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor

        Me.C_comboAZstreet.Items.Clear()
        Me.C_comboAddressField.Items.Clear()
        Me.C_comboRZfield.Items.Clear()
        Me.C_comboRZfield2.Items.Clear()
        Me.cboTJF.Items.Clear()
        Me.txtJT.Text = ""
        Me.cboLJF.Items.Clear()
        Me.C_comboAZstreet.Text = ""
        Me.C_comboAddressField.Text = ""
        Me.C_comboRZfield.Text = ""
        Me.C_comboRZfield2.Text = ""
        Me.cboTJF.Text = ""
        Me.cboLJF.Text = ""
        Me.C_txtLZ.Text = ""
        Me.C_txtLZ2.Text = ""

        Dim adoCommand As New OdbcDataAdapter()
        Dim adoRecordset As New DataSet
        Dim odbcStreetZoomCommand As String
        Dim varJoinedFields As VB.Collection
        Dim intFieldCount As Integer
        Dim intJoinFieldCount As Integer
        Dim strCurrentJoinedField As String

        If Me.C_comboAZlayer.SelectedItem <> "NONE" Then
            ' The layer's DATA, JNFLD, JNFL and JNFLFLD entries are read from the open map's .gis
            ' file through callingForm.readGis.
            Dim strLayerDataFileName As String = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & Me.C_comboAZlayer.SelectedItem & "_DATA")
            ' Removes the "DATA " prefix, leaving the table name that the query below uses.
            strLayerDataFileName = strLayerDataFileName.Replace("DATA ", "")
            Dim strJoinField As String = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & Me.C_comboAZlayer.SelectedItem & "_JNFLD")
            ' Drops the first character of each join entry. The entry must hold at least one
            ' character, or Remove throws.
            strJoinField = strJoinField.Remove(0, 1)
            Dim strTableFileName As String = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & Me.C_comboAZlayer.SelectedItem & "_JNFL")
            strTableFileName = strTableFileName.Remove(0, 1)
            ' Relative table paths become absolute. With g_UseUserDir > 0 they go under the user
            ' app-data path; otherwise they go under the startup folder. Example:
            ' "..\Data\Tables\roads.dbf" becomes StartupPath & "\Data\Tables\roads.dbf".
            If strTableFileName.StartsWith("..\Data\Tables\") Then
                If g_UseUserDir > 0 Then
                    strTableFileName = strTableFileName.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
                Else
                    strTableFileName = strTableFileName.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
                End If
            End If

            Dim strTableFileField As String = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & Me.C_comboAZlayer.SelectedItem & "_JNFLFLD")
            strTableFileField = strTableFileField.Remove(0, 1)

            Dim strDirectoryName As String
            Dim strConnect As String

            strDirectoryName = g_DataPath
            ' The Visual FoxPro ODBC driver with SourceType=DBF treats the g_DataPath folder as
            ' the database, so each .dbf file there can be queried as a table.
            strConnect = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strDirectoryName & ";InternetTimeout=300000;Transact Updates=False"

            ' All rows are fetched, but only the column captions are used below.
            odbcStreetZoomCommand = "select * from " & strLayerDataFileName & ".dbf"
            adoCommand = New OdbcDataAdapter(odbcStreetZoomCommand, strConnect)
            adoCommand.Fill(adoRecordset)

            ' Each caption is upper-cased into five combos. cboLJF gets only the layer's own
            ' columns.
            For intFieldCount = 0 To adoRecordset.Tables(0).Columns.Count - 1
                Me.cboLJF.Items.Add(UCase(adoRecordset.Tables(0).Columns(intFieldCount).Caption.ToString))
                Me.C_comboAZstreet.Items.Add(UCase(adoRecordset.Tables(0).Columns(intFieldCount).Caption.ToString))
                Me.C_comboAddressField.Items.Add(UCase(adoRecordset.Tables(0).Columns(intFieldCount).Caption.ToString))
                Me.C_comboRZfield.Items.Add(UCase(adoRecordset.Tables(0).Columns(intFieldCount).Caption.ToString))
                Me.C_comboRZfield2.Items.Add(UCase(adoRecordset.Tables(0).Columns(intFieldCount).Caption.ToString))
            Next intFieldCount

            ' The joined names go into the four field combos and, with their first character
            ' removed, into cboTJF. VB.Collection is 1-based, so the loop runs from 1 to Count.
            varJoinedFields = GetJoinedFieldNames(callingForm.comboOpenMap.SelectedItem, Me.C_comboAZlayer.SelectedItem)
            For intJoinFieldCount = 1 To varJoinedFields.Count
                C_comboAZstreet.Items.Add(varJoinedFields.Item(intJoinFieldCount))
                C_comboAddressField.Items.Add(varJoinedFields.Item(intJoinFieldCount))
                C_comboRZfield.Items.Add(varJoinedFields.Item(intJoinFieldCount))
                C_comboRZfield2.Items.Add(varJoinedFields.Item(intJoinFieldCount))
                strCurrentJoinedField = varJoinedFields.Item(intJoinFieldCount)
                strCurrentJoinedField = strCurrentJoinedField.Remove(0, 1)
                cboTJF.Items.Add(strCurrentJoinedField)
            Next intJoinFieldCount
            varJoinedFields = Nothing

            Me.C_comboAZstreet.Enabled = True
            Me.C_comboAddressField.Enabled = True
            Me.C_comboRZfield.Enabled = True
            Me.C_comboRZfield2.Enabled = True


            adoCommand.Dispose()
            adoRecordset.Dispose()

            Me.txtJT.Text = strTableFileName
            Me.cboTJF.SelectedItem = strTableFileField
            Me.cboLJF.SelectedItem = strJoinField
            ' The saved field names are upper-cased to match the upper-cased items added above.
            Me.C_comboAZstreet.SelectedItem = UCase(m_strStreetZoomStreetFieldName)
            Me.C_comboAddressField.SelectedItem = UCase(m_strStreetZoomAddressFieldName)
            Me.C_comboRZfield.SelectedItem = UCase(m_strZoomFieldName)
            Me.C_comboRZfield2.SelectedItem = UCase(m_strZoomFieldName4)

        End If

        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Returns early while m_isInit is set. Otherwise it also takes no action.
    ''' </summary>
    Private Sub C_comboAZstreet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_comboAZstreet.SelectedIndexChanged
        If m_isInit = True Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same as the street-field handler: no action in either case.
    ''' </summary>
    Private Sub C_comboAddressField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_comboAddressField.SelectedIndexChanged
        If m_isInit = True Then
            Exit Sub
        End If
    End Sub

End Class
