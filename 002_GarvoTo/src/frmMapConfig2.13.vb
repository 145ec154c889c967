' Handles the layer-tab controls by rewriting the open map's working file one setting at a time.
' The working file is g_TempPath plus the map selected in callingForm.comboOpenMap plus
' "_tmp1.gis". Each handler streams that file into a "_tmp2.gis" sibling, decrypting every line
' only to compare it with plain marker text such as "#LAY_<layer>_<property>", while copying the
' original encrypted lines through unchanged. When the marker for the layer chosen in comboLayers
' is met, the marker is kept, a freshly encrypted replacement follows it, and the old value lines
' after it are read and dropped. Copying stops at the "#END_MAIN" line, then _tmp1 is deleted and
' _tmp2 renamed over it; Option Compare Text makes every = and <> string test here
' case-insensitive.
Option Compare Text
Imports System.IO

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form
#Region " Form Variables "

#End Region
#Region " Form Events "
    '------LAYER TAB EVENTS------
    Private Sub comboLyrLabelField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboLyrLabelField.SelectedIndexChanged
        ' While m_isInit is set, the selection change is ignored entirely: no controls are toggled
        ' and the file is not touched.
        If m_isInit Then Exit Sub

        Dim stmInLayer As System.IO.FileStream
        Dim stmOutLayer As System.IO.FileStream
        Dim strOldLayer As String
        Dim strNewLayer As String
        Dim srInLayer As StreamReader
        Dim swOutLayer As StreamWriter
        Dim tmpStr As String
        Dim eachL As String
        Dim final As String
        ' The replacement directive quotes the chosen field, so a field NAME gives LABELITEM
        ' 'NAME'; the NONE branch below overrides this text.
        final = "LABELITEM '" & comboLyrLabelField.SelectedItem & "'"

        ' With NONE selected, every label-styling control is disabled, and the directive is
        ' written with a leading '#' so the keyword no longer starts the line; any other field
        ' re-enables the same controls.
        If comboLyrLabelField.SelectedItem = "NONE" Then
            comboLyrLabelFont.Enabled = False
            comboLyrLabelSize.Enabled = False
            comboLyrLabelPosition.Enabled = False
            txtBufferAll.Enabled = False
            Button11.Enabled = False
            btnLyrLabelColor.Enabled = False
            Button1.Enabled = False
            btnLyrLabelSetMaxScale.Enabled = False
            btnLyrLabelSetMinScale.Enabled = False
            txtLyrLabelMaxScale.Enabled = False
            txtLyrLabelMinScale.Enabled = False
            txtBufferSame.Enabled = False
            Button12.Enabled = False
            comboShadowSize.Enabled = False
            final = "#LABELITEM '" & comboLyrLabelField.SelectedItem & "'"
        Else
            comboLyrLabelFont.Enabled = True
            comboLyrLabelSize.Enabled = True
            comboLyrLabelPosition.Enabled = True
            txtBufferAll.Enabled = True
            Button11.Enabled = True
            btnLyrLabelColor.Enabled = True
            Button1.Enabled = True
            btnLyrLabelSetMaxScale.Enabled = True
            btnLyrLabelSetMinScale.Enabled = True
            txtLyrLabelMaxScale.Enabled = True
            txtLyrLabelMinScale.Enabled = True
            txtBufferSame.Enabled = True
            Button12.Enabled = True
            comboShadowSize.Enabled = True
        End If
        ' The wait cursor is set only after the controls are toggled, and each exit path below
        ' resets it to Nothing.
        Me.Cursor = Cursors.WaitCursor
        m_strCurExtent = modPublic.GIS.IG88_Extent
        Dim targetLayer As String = comboLayers.SelectedItem

        ' Both paths come from the map currently selected on callingForm, so they always point at
        ' that map's working pair: _tmp1 is read and _tmp2 is built as its replacement.
        strOldLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        strNewLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        ' Without the working file there is nothing to edit, so the cursor is restored and nothing
        ' is written.
        If Not System.IO.File.Exists(strOldLayer) Then
            MsgBox(strOldLayer & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        ' A leftover _tmp2 is removed first, because File.OpenWrite does not truncate; an older,
        ' longer file would otherwise keep its tail after the new content.
        If System.IO.File.Exists(strNewLayer) Then
            System.IO.File.Delete(strNewLayer)
        End If

        stmInLayer = System.IO.File.OpenRead(strOldLayer)
        stmOutLayer = System.IO.File.OpenWrite(strNewLayer)
        srInLayer = New StreamReader(stmInLayer)
        swOutLayer = New StreamWriter(stmOutLayer)

        Dim lineCount As Long
        ' tmpStr starts as Nothing, which VB compares as an empty string, so the loop runs at
        ' least once; it ends only after the line that decrypts to #END_MAIN has itself been
        ' copied.
        While (tmpStr <> "#END_MAIN")
            eachL = srInLayer.ReadLine
            tmpStr = DeCrypt(eachL, "skywalker")
            ' On a match the marker line is kept, the new LABELITEM line follows it, and the next
            ' input line, the old value, is read and discarded. For example, marker, old value,
            ' next becomes marker, new value, next.
            If tmpStr = "#LAY_" & targetLayer & "_LABELITEM" Then
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
                eachL = Crypt(final, "skywalker")
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()

                eachL = srInLayer.ReadLine
            Else
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
            End If
            ' lineCount counts loop passes, not lines read. After 500000 passes the loop stops
            ' with a message, and the swap below still runs on what was written so far.
            lineCount += 1
            If Not (lineCount <= 500000) Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        ' Both streams are closed before the delete and move, because their open handles hold the
        ' files. The swap keeps the edited content under the _tmp1 name, where every handler in
        ' this file looks for it.
        srInLayer.Close()
        swOutLayer.Close()
        System.IO.File.Delete(strOldLayer)
        System.IO.File.Move(strNewLayer, strOldLayer)
        m_isChanges = True
        Me.Cursor = Nothing

    End Sub

    Private Sub comboLyrProjection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboLyrProjection.SelectedIndexChanged
        Dim stmInLayer As System.IO.FileStream
        Dim stmOutLayer As System.IO.FileStream
        Dim strOldLayer As String
        Dim strNewLayer As String
        Dim srInLayer As StreamReader
        Dim swOutLayer As StreamWriter
        Dim tmpStr As String
        Dim eachL As String
        Dim targetLayer As String
        Dim projStr As String

        ' Items beginning with '*' leave the file untouched, and the handler returns before the
        ' wait cursor is set.
        projStr = comboLyrProjection.SelectedItem
        If projStr.StartsWith("*") Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        targetLayer = comboLayers.SelectedItem
        strOldLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        strNewLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        If Not System.IO.File.Exists(strOldLayer) Then
            MsgBox(strOldLayer & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If System.IO.File.Exists(strNewLayer) Then
            System.IO.File.Delete(strNewLayer)
        End If

        stmInLayer = System.IO.File.OpenRead(strOldLayer)
        stmOutLayer = System.IO.File.OpenWrite(strNewLayer)
        srInLayer = New StreamReader(stmInLayer)
        swOutLayer = New StreamWriter(stmOutLayer)

        Dim lineCount As Long
        While (tmpStr <> "#END_MAIN")
            eachL = srInLayer.ReadLine
            tmpStr = DeCrypt(eachL, "skywalker")
            ' The projection block after its marker spans three lines. Every case below writes its
            ' own three lines and then reads and drops the three old ones, so the block stays the
            ' same length.
            If tmpStr = "#LAY_" & targetLayer & "_PROJECTION" Then
                Select Case projStr
                    ' NONE writes the block in the '#'-prefixed form with a lat/long value,
                    ' matching the '#' form the label and symbol NONE choices use.
                    Case "NONE"
                        swOutLayer.Write(eachL)
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("#PROJECTION", "skywalker"))
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("#'proj=latlong'", "skywalker"))
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("#END", "skywalker"))
                        swOutLayer.WriteLine()
                        eachL = srInLayer.ReadLine
                        eachL = srInLayer.ReadLine
                        eachL = srInLayer.ReadLine
                    ' Lat/Long writes the same three lines without the '#' prefix.
                    Case "Lat/Long"
                        swOutLayer.Write(eachL)
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("PROJECTION", "skywalker"))
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("'proj=latlong'", "skywalker"))
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("END", "skywalker"))
                        swOutLayer.WriteLine()
                        eachL = srInLayer.ReadLine
                        eachL = srInLayer.ReadLine
                        eachL = srInLayer.ReadLine
                    Case Else
                        ' Any other item must contain a space, and the text before the first space
                        ' becomes an init= code: an item "XYZ Some name" gives 'init=XYZ'. With no
                        ' space, IndexOf returns -1 and Substring throws.
                        projStr = "init=" & projStr.Substring(0, projStr.IndexOf(" "))
                        swOutLayer.Write(eachL)
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("PROJECTION", "skywalker"))
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("'" & projStr & "'", "skywalker"))
                        swOutLayer.WriteLine()
                        swOutLayer.Write(Crypt("END", "skywalker"))
                        swOutLayer.WriteLine()
                        eachL = srInLayer.ReadLine
                        eachL = srInLayer.ReadLine
                        eachL = srInLayer.ReadLine
                End Select

            Else
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
            End If
            lineCount += 1
            If Not (lineCount <= 500000) Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        srInLayer.Close()
        swOutLayer.Close()
        System.IO.File.Delete(strOldLayer)
        System.IO.File.Move(strNewLayer, strOldLayer)
        m_isChanges = True
        Me.Cursor = Nothing

    End Sub

    Private Sub comboLyrSymbol_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboLyrSymbol.SelectedIndexChanged
        If m_isInit Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        m_strCurExtent = modPublic.GIS.IG88_Extent

        Dim stmInLayer As System.IO.FileStream
        Dim stmOutLayer As System.IO.FileStream
        Dim strOldLayer As String
        Dim strNewLayer As String
        Dim srInLayer As StreamReader
        Dim swOutLayer As StreamWriter
        Dim tmpStr As String
        Dim eachL As String
        Dim targetLayer As String = comboLayers.SelectedItem
        Dim searchStr As String
        ' The class to edit is chosen by comboMultiSymbols. ALL FEATURES becomes EXPRESSION /./,
        ' and any other item is wrapped in parentheses, so [TYPE]=1 gives EXPRESSION ([TYPE]=1).
        ' The built text must equal the decrypted EXPRESSION line exactly, apart from case.
        searchStr = comboMultiSymbols.SelectedItem
        If searchStr = "ALL FEATURES" Then
            searchStr = "EXPRESSION /./"
        Else
            searchStr = "EXPRESSION (" + searchStr + ")"
        End If

        ' comboSymbolSize is enabled only while a symbol other than NONE is selected.
        If comboLyrSymbol.SelectedItem = "NONE" Then
            comboSymbolSize.Enabled = False
        Else
            comboSymbolSize.Enabled = True
        End If
        strOldLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        strNewLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        If Not System.IO.File.Exists(strOldLayer) Then
            MsgBox(strOldLayer & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If System.IO.File.Exists(strNewLayer) Then
            System.IO.File.Delete(strNewLayer)
        End If

        stmInLayer = System.IO.File.OpenRead(strOldLayer)
        stmOutLayer = System.IO.File.OpenWrite(strNewLayer)
        srInLayer = New StreamReader(stmInLayer)
        swOutLayer = New StreamWriter(stmOutLayer)

        Dim lineCount As Long
        While (tmpStr <> "#END_MAIN")
            eachL = srInLayer.ReadLine
            tmpStr = DeCrypt(eachL, "skywalker")
            ' A matching EXPRESSION line opens a class. The inner loop copies that class through
            ' its #END_CLASS line, so only SYMBOL markers inside a matching class are rewritten.
            ' Every class whose expression matches is scanned, but only the marker that names
            ' targetLayer is replaced.
            If tmpStr = searchStr Then
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
                While (tmpStr <> "#END_CLASS")
                    eachL = srInLayer.ReadLine
                    tmpStr = DeCrypt(eachL, "skywalker")
                    If tmpStr = "#LAY_" & targetLayer & "_SYMBOL" Then
                        swOutLayer.Write(eachL)
                        swOutLayer.WriteLine()
                        ' NONE is written in the '#'-prefixed form #SYMBOL 'NONE'. Any other
                        ' symbol is written as SYMBOL 'name'.
                        If comboLyrSymbol.SelectedItem = "NONE" Then
                            eachL = Crypt("#SYMBOL '" & comboLyrSymbol.SelectedItem & "'", "skywalker")
                        Else
                            eachL = Crypt("SYMBOL '" & comboLyrSymbol.SelectedItem & "'", "skywalker")
                        End If
                        swOutLayer.Write(eachL)
                        swOutLayer.WriteLine()
                        ' As in the other handlers, the line after the marker holds the old value
                        ' and is read here without being copied.
                        eachL = srInLayer.ReadLine
                    Else
                        swOutLayer.Write(eachL)
                        swOutLayer.WriteLine()
                    End If
                End While
            Else
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
            End If
            ' Lines copied by the inner class loop do not add to lineCount; only outer passes
            ' count toward the 500000 cap.
            lineCount += 1
            If Not (lineCount <= 500000) Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        srInLayer.Close()
        swOutLayer.Close()
        System.IO.File.Delete(strOldLayer)
        System.IO.File.Move(strNewLayer, strOldLayer)
        m_isChanges = True
        Me.Cursor = Nothing
    End Sub

    Private Sub btnLyrSetTransparency_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLyrSetTransparency.Click
        Dim stmInLayer As System.IO.FileStream
        Dim stmOutLayer As System.IO.FileStream
        Dim strOldLayer As String
        Dim strNewLayer As String
        Dim srInLayer As StreamReader
        Dim swOutLayer As StreamWriter
        Dim targetLayer As String = comboLayers.SelectedItem

        ' m_strCurExtent is refreshed here even when the validation below rejects the input.
        m_strCurExtent = modPublic.GIS.IG88_Extent
        Dim tmpStr As String
        Dim eachL As String
        Dim tmpStr2 As String

        ' The text must be numeric and between 0 and 100 inclusive. Each failed check shows the
        ' same message, resets the box to 100 and leaves the file untouched.
        tmpStr2 = txtLyrTransparency.Text
        If Not IsNumeric(tmpStr2) Then
            MsgBox("Acceptable Transparency Values are from 0 - 100")
            txtLyrTransparency.Text = "100"
            Me.Cursor = Nothing
            Exit Sub
        End If
        If CType(tmpStr2, Double) < 0 Then
            MsgBox("Acceptable Transparency Values are from 0 - 100")
            txtLyrTransparency.Text = "100"
            Me.Cursor = Nothing
            Exit Sub
        End If
        If CType(tmpStr2, Double) > 100 Then
            MsgBox("Acceptable Transparency Values are from 0 - 100")
            txtLyrTransparency.Text = "100"
            Me.Cursor = Nothing
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        strOldLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        strNewLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        If Not System.IO.File.Exists(strOldLayer) Then
            MsgBox(strOldLayer & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If System.IO.File.Exists(strNewLayer) Then
            System.IO.File.Delete(strNewLayer)
        End If

        stmInLayer = System.IO.File.OpenRead(strOldLayer)
        stmOutLayer = System.IO.File.OpenWrite(strNewLayer)
        srInLayer = New StreamReader(stmInLayer)
        swOutLayer = New StreamWriter(stmOutLayer)

        Dim lineCount As Long
        While (tmpStr <> "#END_MAIN")
            eachL = srInLayer.ReadLine
            tmpStr = DeCrypt(eachL, "skywalker")
            If tmpStr = "#LAY_" & targetLayer & "_TRANSPARENCY" Then
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
                ' The typed text is written as entered, not reformatted, so 50 becomes
                ' TRANSPARENCY 50 in place of the old value line, which is dropped next.
                eachL = Crypt("TRANSPARENCY " & tmpStr2, "skywalker")
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
                eachL = srInLayer.ReadLine
            Else
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
            End If
            lineCount += 1
            If Not (lineCount <= 500000) Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        srInLayer.Close()
        swOutLayer.Close()
        System.IO.File.Delete(strOldLayer)
        System.IO.File.Move(strNewLayer, strOldLayer)
        m_isChanges = True
        Me.Cursor = Nothing
    End Sub

    Private Sub btnLyrSetMaxScale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLyrSetMaxScale.Click
        m_strCurExtent = modPublic.GIS.IG88_Extent
        Dim stmInLayer As System.IO.FileStream
        Dim stmOutLayer As System.IO.FileStream
        Dim strOldLayer As String
        Dim strNewLayer As String
        Dim srInLayer As StreamReader
        Dim swOutLayer As StreamWriter
        Dim targetLayer As String = comboLayers.SelectedItem
        Dim tmpStr As String
        Dim eachL As String
        Dim tmpStr2 As String

        ' Non-numeric or negative text clears the box and aborts. Zero and any positive value pass
        ' the checks.
        tmpStr2 = txtLyrMaxScale.Text

        If Not IsNumeric(tmpStr2) Then
            MsgBox("Max Scale must be numeric and > 0")
            txtLyrMaxScale.Text = ""
            Me.Cursor = Nothing
            Exit Sub
        End If
        If CType(tmpStr2, Double) < 0 Then
            MsgBox("Max Scale must be numeric and > 0")
            txtLyrMaxScale.Text = ""
            Me.Cursor = Nothing
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        strOldLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        strNewLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        If Not System.IO.File.Exists(strOldLayer) Then
            MsgBox(strOldLayer & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If System.IO.File.Exists(strNewLayer) Then
            System.IO.File.Delete(strNewLayer)
        End If

        stmInLayer = System.IO.File.OpenRead(strOldLayer)
        stmOutLayer = System.IO.File.OpenWrite(strNewLayer)
        srInLayer = New StreamReader(stmInLayer)
        swOutLayer = New StreamWriter(stmOutLayer)

        Dim lineCount As Long
        While (tmpStr <> "#END_MAIN")
            eachL = srInLayer.ReadLine
            tmpStr = DeCrypt(eachL, "skywalker")
            ' The same one-line swap is used here: the marker is kept, MAXSCALE with the text as
            ' typed follows it (25000 gives MAXSCALE 25000), and the old value line is read and
            ' dropped.
            If tmpStr = "#LAY_" & targetLayer & "_MAXSCALE" Then
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
                eachL = Crypt("MAXSCALE " & tmpStr2, "skywalker")
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
                eachL = srInLayer.ReadLine
            Else
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
            End If
            lineCount += 1
            If Not (lineCount <= 500000) Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        ' The streams are closed before _tmp1 is replaced by the edited copy, as in the other
        ' handlers.
        srInLayer.Close()
        swOutLayer.Close()
        System.IO.File.Delete(strOldLayer)
        System.IO.File.Move(strNewLayer, strOldLayer)
        m_isChanges = True
        Me.Cursor = Nothing
    End Sub

    Private Sub btnLyrSetMinScale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLyrSetMinScale.Click
        m_strCurExtent = modPublic.GIS.IG88_Extent
        Dim stmInLayer As System.IO.FileStream
        Dim stmOutLayer As System.IO.FileStream
        Dim strOldLayer As String
        Dim strNewLayer As String
        Dim srInLayer As StreamReader
        Dim swOutLayer As StreamWriter
        Dim targetLayer As String = comboLayers.SelectedItem
        Dim tmpStr As String
        Dim eachL As String
        Dim tmpStr2 As String

        ' Min scale follows the max-scale rules: non-numeric or negative text clears the box and
        ' aborts, while zero passes.
        tmpStr2 = txtLyrMinScale.Text
        If Not IsNumeric(tmpStr2) Then
            MsgBox("Min Scale must be numeric and > 0")
            txtLyrMinScale.Text = ""
            Me.Cursor = Nothing
            Exit Sub
        End If
        If CType(tmpStr2, Double) < 0 Then
            MsgBox("Min Scale must be numeric and > 0")
            txtLyrMinScale.Text = ""
            Me.Cursor = Nothing
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        strOldLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        strNewLayer = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        If Not System.IO.File.Exists(strOldLayer) Then
            MsgBox(strOldLayer & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If System.IO.File.Exists(strNewLayer) Then
            System.IO.File.Delete(strNewLayer)
        End If

        stmInLayer = System.IO.File.OpenRead(strOldLayer)
        stmOutLayer = System.IO.File.OpenWrite(strNewLayer)
        srInLayer = New StreamReader(stmInLayer)
        swOutLayer = New StreamWriter(stmOutLayer)

        Dim lineCount As Long
        While (tmpStr <> "#END_MAIN")
            eachL = srInLayer.ReadLine
            tmpStr = DeCrypt(eachL, "skywalker")
            ' The marker is kept and MINSCALE plus the typed text replaces the following old value
            ' line.
            If tmpStr = "#LAY_" & targetLayer & "_MINSCALE" Then
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
                eachL = Crypt("MINSCALE " & tmpStr2, "skywalker")
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
                eachL = srInLayer.ReadLine
            Else
                swOutLayer.Write(eachL)
                swOutLayer.WriteLine()
            End If
            lineCount += 1
            If Not (lineCount <= 500000) Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        ' Closing both streams releases the files so the delete and rename can succeed, and then
        ' m_isChanges is raised as after every completed rewrite here.
        srInLayer.Close()
        swOutLayer.Close()
        System.IO.File.Delete(strOldLayer)
        System.IO.File.Move(strNewLayer, strOldLayer)
        m_isChanges = True
        Me.Cursor = Nothing
    End Sub
#End Region

End Class
