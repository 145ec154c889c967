' Edits the symbol classes of one map layer in an encrypted working file behind the map settings
' form. Every line of that file is stored encrypted and goes through DeCrypt or Crypt with the
' same key; a marker line such as #LAY_<layer>_COLOR comes before the line holding its value, a
' symbol class starts with a _SYMCLS marker whose fifth following line is its EXPRESSION, and the
' main section ends at #END_MAIN. Choosing a class in comboMultiSymbols reads that class into the
' colour panels and symbol combos. Deleting copies the file to a _tmp2 file without the class and
' then puts it in place of _tmp1; AddSymbolClass puts a copy of the layer's first class in front,
' and the annotation box rewrites the layer's TYPE line. Option Compare Text makes the =, Select
' Case and InStr comparisons ignore letter case, so marker text matches in any case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Partial Public Class frmMapConfig2
	Inherits System.Windows.Forms.Form
	
	'a reference to the object that created this form

	Private Sub comboMultiSymbols_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboMultiSymbols.SelectedIndexChanged

		Dim filePointer As FileStream
		Dim fileReader As StreamReader
		Dim qString As String
		Dim lineIn As String
		Dim classLineIn As String
		Dim classString As String

		'LAY_A_TRANSFORM FALSE
		'LAY_A_EXPRESSION /Building/
		'LAY_A_TEMPLATE building.gtp
		Dim fileName1 As String
		Dim fileName2 As String

		Dim currLyr As String
		Dim outString As String

		Dim i As Long
		Dim i2 As Long

		Dim cycles As Long

        'Layer Parameters
        Dim lyrTransform As String
        Dim lyrExpression As String
        Dim lyrTemplate As String
        Dim lyrName As String
        Dim lyrColor As String
        Dim lyrOutlineColor As String
        Dim lyrLabelForce As String
        Dim lyrLabelColor As String
        Dim lyrLabelShadowColor As String
        Dim lyrLabelShadowSize As String
        Dim lyrLabelType As String
        Dim lyrLabelFont As String
        Dim lyrLabelSize As String
        Dim lyrLabelAntialias As String
        Dim lyrLabelPosition As String
        Dim lyrLabelPartials As String
        Dim lyrLabelMinDistance As String
        Dim lyrLabelBuffer As String
        Dim lyrSymbol As String
        Dim lyrOverlaySymbol As String
        Dim lyrSize As String
        Dim lyrOverlaySize As String
        Dim lyrOverlayColor As String
        Dim lyrMaxScale As String
        Dim lyrMinScale As String
        Dim lyrSymbolScale As String
        Dim lyrToleranceUnits As String
        Dim lyrLabelMaxScale As String
        Dim lyrLabelMinScale As String
        Dim lyrTolerance As String
        Dim lyrGroup As String
        Dim lyrLabelItem As String
        Dim lyrStatus As String
        Dim lyrClassItem As String
        Dim lyrFilter As String
        Dim lyrFilterItem As String
        Dim lyrType As String
        Dim lyrData As String
        Dim lyrTransparency As String

        Dim multiSymbol As String
        Dim multiClass As String

        Dim r As String
        Dim g As String
        Dim b As String

        ' While m_isInit is set, selection changes made in code are ignored and no file is read.
        If m_isInit Then Exit Sub

        ' Nothing is looked up for the ALL FEATURES entry or when the selection is cleared (a class deleted).
        If comboMultiSymbols.SelectedItem Is Nothing OrElse comboMultiSymbols.SelectedItem = "ALL FEATURES" Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' multiClass puts the item in parentheses because class expressions are stored as
        ' EXPRESSION (filter), which is how AddSymbolClass writes them, so selecting Roads looks
        ' for "(Roads)".
        currLyr = comboLayers.SelectedItem
        multiClass = "(" & comboMultiSymbols.SelectedItem & ")"

        ' Both names are built from g_TempPath and the map selected on callingForm; this handler
        ' only reads _tmp1.
        fileName1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        fileName2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

        'If the return form input file is not found
        If Not File.Exists(fileName1) Then
            'Alert the user and exit the Sub
            MsgBox(fileName1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        'Check if tmp2 file exists - delete if it does
        If File.Exists(fileName2) Then
            File.Delete(fileName2)
        End If

        'Create the file pointer
        filePointer = File.OpenRead(fileName1)

        'Create the file reader
        fileReader = New StreamReader(filePointer)

        ' qString starts as Nothing, which VB compares as an empty string, so the loop is entered.
        ' It ends once the decrypted #END_MAIN line is read or the line cap is hit. A case that
        ' finds a marker reads the next line as its value, so that value line is never itself
        ' tested as a marker.
        Do While qString <> "#END_MAIN"
            lineIn = fileReader.ReadLine
            qString = DeCrypt(lineIn, "skywalker")

            'line is now in plain text
            Select Case qString
                ' The TYPE value sits in the layer's section outside its classes, so it is read
                ' whichever class is chosen.
                Case ("#LAY_" & currLyr & "_TYPE")
                    lineIn = fileReader.ReadLine
                    qString = DeCrypt(lineIn, "skywalker")
                    lyrType = qString

                ' The four lines after the marker are skipped and the fifth is decrypted; for
                ' "EXPRESSION (Roads)" the Replace leaves "(Roads)", which equals multiClass when
                ' Roads is selected. A class that does not match is passed over one line at a time
                ' by the outer loop.
                Case ("#LAY_" & currLyr & "_SYMCLS")
                    lineIn = fileReader.ReadLine
                    lineIn = fileReader.ReadLine
                    lineIn = fileReader.ReadLine
                    lineIn = fileReader.ReadLine
                    lineIn = fileReader.ReadLine
                    qString = DeCrypt(lineIn, "skywalker")
                    multiSymbol = Replace(qString, "EXPRESSION ", "")

                    If multiSymbol = multiClass Then

                        ' classString is not cleared after this loop ends, so only the first class
                        ' of the layer with a matching expression has its body read; a later match
                        ' finds the loop condition already met.
                        Do While classString <> "#END_CLASS"
                            classLineIn = fileReader.ReadLine
                            classString = DeCrypt(classLineIn, "skywalker")


                            Select Case classString
                                ' Each case stores the following line still carrying its keyword,
                                ' for example "COLOR 255 0 0"; the keyword is removed below, after
                                ' the file is closed, and only for the values this handler uses.
                                Case ("#LAY_" & currLyr & "_STATUS")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrStatus = classString

                                Case ("#LAY_" & currLyr & "_DATA")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrData = classString


                                Case ("#LAY_" & currLyr & "_GROUP")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrGroup = classString

                                Case ("#LAY_" & currLyr & "_TRANSPARENCY")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrTransparency = classString


                                Case ("#LAY_" & currLyr & "_TOLERANCE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrTolerance = classString

                                Case ("#LAY_" & currLyr & "_TOLERANCEUNITS")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrToleranceUnits = classString


                                Case ("#LAY_" & currLyr & "_CLASSITEM")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrClassItem = classString


                                Case ("#LAY_" & currLyr & "_FILTER")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrFilter = classString

                                Case ("#LAY_" & currLyr & "_FILTERITEM")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrFilterItem = classString


                                Case ("#LAY_" & currLyr & "_MAXSCALE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrMaxScale = classString

                                Case ("#LAY_" & currLyr & "_MINSCALE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrMinScale = classString

                                Case ("#LAY_" & currLyr & "_SYMBOLSCALE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrSymbolScale = classString


                                Case ("#LAY_" & currLyr & "_LABELITEM")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelItem = classString

                                Case ("#LAY_" & currLyr & "_LABELMAXSCALE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelMaxScale = classString

                                Case ("#LAY_" & currLyr & "_LABELMINSCALE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelMinScale = classString

                                Case ("#LAY_" & currLyr & "_TRANSFORM")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrTransform = classString

                                Case ("#LAY_" & currLyr & "_EXPRESSION")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrExpression = classString

                                Case ("#LAY_" & currLyr & "_TEMPLATE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrTemplate = classString

                                Case ("#LAY_" & currLyr & "_NAME")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrName = classString

                                Case ("#LAY_" & currLyr & "_COLOR")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrColor = classString

                                Case ("#LAY_" & currLyr & "_OUTLINECOLOR")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrOutlineColor = classString

                                Case ("#LAY_" & currLyr & "_LABEL_FORCE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelForce = classString

                                Case ("#LAY_" & currLyr & "_LABEL_COLOR")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelColor = classString

                                Case ("#LAY_" & currLyr & "_LABEL_SHADOWCOLOR")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelShadowColor = classString

                                Case ("#LAY_" & currLyr & "_LABEL_SHADOWSIZE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelShadowSize = classString

                                Case ("#LAY_" & currLyr & "_LABEL_TYPE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelType = classString

                                Case ("#LAY_" & currLyr & "_LABEL_FONT")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelFont = classString

                                Case ("#LAY_" & currLyr & "_LABEL_SIZE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelSize = classString

                                Case ("#LAY_" & currLyr & "_LABEL_ANTIALIAS")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelAntialias = classString

                                Case ("#LAY_" & currLyr & "_LABEL_POSITION")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelPosition = classString

                                Case ("#LAY_" & currLyr & "_LABEL_PARTIAL")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelPartials = classString

                                Case ("#LAY_" & currLyr & "_LABEL_MINDISTANCE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelMinDistance = classString

                                Case ("#LAY_" & currLyr & "_LABEL_BUFFER")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrLabelBuffer = classString


                                Case ("#LAY_" & currLyr & "_SYMBOL")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrSymbol = classString

                                Case ("#LAY_" & currLyr & "_OVERLAYSYMBOL")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrOverlaySymbol = classString

                                Case ("#LAY_" & currLyr & "_SIZE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrSize = classString

                                Case ("#LAY_" & currLyr & "_OVERLAYSIZE")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrOverlaySize = classString

                                Case ("#LAY_" & currLyr & "_OVERLAYCOLOR")
                                    classLineIn = fileReader.ReadLine
                                    classString = DeCrypt(classLineIn, "skywalker")
                                    lyrOverlayColor = classString

                            End Select

                        Loop
                    End If
            End Select

            ' cycles counts only lines read by the outer loop, not value lines or lines inside a
            ' class. The cap ends the loop if #END_MAIN is never found, and the values read so far
            ' are still applied.
            cycles = cycles + 1

            If cycles > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If

        Loop


        fileReader.Close()

        ' Each value loses its keyword and the space after it, leaving for example "255 128 0" for
        ' colours and a name or number for symbols and sizes.
        lyrType = Replace(lyrType, "TYPE ", "")
        lyrExpression = Replace(lyrExpression, "EXPRESSION ", "")
        lyrColor = Replace(lyrColor, "COLOR ", "")
        lyrOutlineColor = Replace(lyrOutlineColor, "OUTLINECOLOR ", "")

        lyrSymbol = Replace(lyrSymbol, "SYMBOL ", "")
        lyrOverlaySymbol = Replace(lyrOverlaySymbol, "OVERLAYSYMBOL ", "")
        lyrSize = Replace(lyrSize, "SIZE ", "")
        lyrOverlaySize = Replace(lyrOverlaySize, "OVERLAYSIZE ", "")
        lyrOverlayColor = Replace(lyrOverlayColor, "OVERLAYCOLOR ", "")

        ' The string is split at its two spaces. For "255 128 0": InStr gives i = 4, r = "255", g
        ' = "128 0"; InStr on g gives i2 = 4, b = "0", then g is cut to "128". A colour without
        ' two spaces makes a Substring length negative and throws.
        outString = lyrColor
        i = InStr(outString, " ")
        r = outString.Substring(0, i - 1)
        g = outString.Substring(i, outString.Length - i)
        i2 = InStr(g, " ")
        b = g.Substring(i2, g.Length - i2)
        g = g.Substring(0, i2 - 1)

        ' CInt turns the parts into numbers, and FromArgb throws when any part lies outside 0 to
        ' 255.
        Me.panelLyrColor.BackColor = System.Drawing.Color.FromArgb(CInt(r), CInt(g), CInt(b))

        outString = lyrOutlineColor
        i = InStr(outString, " ")
        r = outString.Substring(0, i - 1)
        g = outString.Substring(i, outString.Length - i)
        i2 = InStr(g, " ")
        b = g.Substring(i2, g.Length - i2)
        g = g.Substring(0, i2 - 1)

        Me.panelLyrSymbolOutlineColor.BackColor = System.Drawing.Color.FromArgb(CInt(r), CInt(g), CInt(b))

        outString = lyrOverlayColor

        ' An overlay colour beginning with # is skipped, so the panel keeps the colour it had
        ' before.
        If Not outString.StartsWith("#") Then
            i = InStr(outString, " ")
            r = outString.Substring(0, i - 1)
            g = outString.Substring(i, outString.Length - i)
            i2 = InStr(g, " ")
            b = g.Substring(i2, g.Length - i2)
            g = g.Substring(0, i2 - 1)

            Me.panelOverlayColor.BackColor = System.Drawing.Color.FromArgb(CInt(r), CInt(g), CInt(b))
        End If



        ' A size beginning with # leaves that combo as it was. The symbol size is set as an
        ' Integer and the overlay size as the text read.
        If Not lyrSize.StartsWith("#") Then Me.comboSymbolSize.SelectedItem = CInt(lyrSize)
        If Not lyrOverlaySize.StartsWith("#") Then Me.comboLyrOverlaySize.SelectedItem = lyrOverlaySize

        ' The overlay symbol is shown without its quote marks, and a value beginning with #
        ' selects NONE and turns both size combos off.
        If Not lyrOverlaySymbol.StartsWith("#") Then
            Me.comboOverlaySymbol.SelectedItem = lyrOverlaySymbol.Trim("'"c)
            comboSymbolSize.Enabled = True
            comboLyrOverlaySize.Enabled = True
        Else
            Me.comboOverlaySymbol.SelectedItem = "NONE"
            Me.comboSymbolSize.Enabled = False
            Me.comboLyrOverlaySize.Enabled = False
        End If

        ' A POLYGON layer has its overlay symbol, overlay size and overlay colour controls turned
        ' off.
        If lyrType = "POLYGON" Then
            comboOverlaySymbol.Enabled = False
            comboLyrOverlaySize.Enabled = False
            btnLyrOverlayColor.Enabled = False
        Else
            comboOverlaySymbol.Enabled = True
            comboLyrOverlaySize.Enabled = True
            btnLyrOverlayColor.Enabled = True
        End If


        ' This block runs last, so the final enabled state of comboSymbolSize and
        ' comboLyrOverlaySize depends only on lyrSymbol; a POLYGON layer whose symbol does not
        ' begin with # ends with comboLyrOverlaySize enabled again.
        If Not lyrSymbol.StartsWith("#") Then
            Me.comboLyrSymbol.SelectedItem = lyrSymbol.Trim("'"c)
            comboSymbolSize.Enabled = True
            comboLyrOverlaySize.Enabled = True
        Else
            Me.comboLyrSymbol.SelectedItem = "NONE"
            Me.comboSymbolSize.Enabled = False
            Me.comboLyrOverlaySize.Enabled = False
        End If

        ' The cursor goes back to Default here, while the early exit above sets it to Nothing.
        Me.Cursor = Cursors.Default

    End Sub

	Private Sub btnDeleteSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSymbol.Click
		
		Dim filePointer As FileStream
		Dim filePointer2 As FileStream
		Dim fileReader As StreamReader
		Dim fileWriter As StreamWriter
		Dim origExtent As String
		
		'LAY_A_TRANSFORM FALSE
		'LAY_A_EXPRESSION /Building/
		'LAY_A_TEMPLATE building.gtp
		Dim fileName1 As String
		Dim fileName2 As String
		
		Dim currLyr As String
		
		Dim qString As String
		Dim cycles As Long
		Dim lineIn As String

        Dim multiClass As String
        Dim selectedLayer As String

        Dim onlyone As Boolean

        ' ALL FEATURES is refused because it names the class with expression /./ that matches
        ' every feature.
        multiClass = Me.comboMultiSymbols.SelectedItem

        If multiClass = "ALL FEATURES" Then
            MsgBox("ALL FEATURES filter cannot be removed." & vbCrLf & "Please click 'ADD' to define a new filter.")
            Exit Sub
        End If

        ' A cleared selection gives Nothing, which VB treats as equal to an empty string, so it is
        ' caught here too.
        If multiClass = "" Then
            MsgBox("Please select a symbol filter to delete.")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        multiClass = "(" & multiClass & ")"

        ' With one item in the list, the item being deleted is the layer's last class, and the
        ' header is rewritten below rather than removed.
        If comboMultiSymbols.Items.Count = 1 Then
            onlyone = True
        End If

        origExtent = GIS.IG88_Extent

        selectedLayer = comboLayers.SelectedItem

        fileName1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        fileName2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

        'If the return form input file is not found
        If Not File.Exists(fileName1) Then
            'Alert the user and exit the Sub
            MsgBox(fileName1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        'Check if tmp2 file exists - delete if it does
        If File.Exists(fileName2) Then
            File.Delete(fileName2)
        End If


        'Create the file pointer
        filePointer = File.OpenRead(fileName1)
        ' _tmp2 was removed first because OpenWrite on an existing file writes over it from the
        ' start without shortening it, so a shorter copy would keep old bytes at its end.
        filePointer2 = File.OpenWrite(fileName2)

        'Create the file reader
        fileReader = New StreamReader(filePointer)
        fileWriter = New StreamWriter(filePointer2)

        currLyr = comboLayers.SelectedItem

        ' Lines are copied still encrypted; decrypted text is used only for tests. The #END_MAIN
        ' line is written by Case Else and then the loop stops, so any lines after it do not reach
        ' the new file.
        Do While qString <> "#END_MAIN"
            lineIn = fileReader.ReadLine
            qString = DeCrypt(lineIn, "skywalker")

            'line is now in plain text
            Select Case qString
                ' selectedLayer and currLyr both hold comboLayers.SelectedItem, so the marker
                ' written back names the same layer.
                Case ("#LAY_" & selectedLayer & "_SYMCLS")
                    ' When only one class is left, its header is rewritten instead of removed, so
                    ' the layer keeps one class whose expression /./ matches every feature. The
                    ' five header lines are read and the marker and five new lines are written;
                    ' the rest of the class body is copied by Case Else.
                    If onlyone Then
                        lineIn = fileReader.ReadLine
                        lineIn = fileReader.ReadLine
                        lineIn = fileReader.ReadLine
                        lineIn = fileReader.ReadLine
                        lineIn = fileReader.ReadLine

                        fileWriter.Write(Crypt("#LAY_" & currLyr & "_SYMCLS", "skywalker"))
                        fileWriter.WriteLine()
                        fileWriter.Write(Crypt("#01", "skywalker"))
                        fileWriter.WriteLine()
                        fileWriter.Write(Crypt("CLASS", "skywalker"))
                        fileWriter.WriteLine()
                        fileWriter.Write(Crypt("#######################", "skywalker"))
                        fileWriter.WriteLine()

                        fileWriter.Write(Crypt("#LAY_" & currLyr & "_EXPRESSION", "skywalker"))
                        fileWriter.WriteLine()
                        fileWriter.Write(Crypt("EXPRESSION /./", "skywalker"))
                        fileWriter.WriteLine()

                    Else
                        Dim class1 As String
                        Dim class2 As String
                        Dim class3 As String
                        Dim class4 As String
                        Dim class5 As String

                        class1 = fileReader.ReadLine
                        class2 = fileReader.ReadLine
                        class3 = fileReader.ReadLine
                        class4 = fileReader.ReadLine
                        class5 = fileReader.ReadLine

                        ' Only the fifth header line, the expression, is decrypted and compared;
                        ' the other four are kept as read.
                        qString = DeCrypt(class5, "skywalker")
                        'line is now in plain text

                        If qString = "EXPRESSION " & multiClass Then

                            Do While qString <> "#END_CLASS"
                                lineIn = fileReader.ReadLine
                                qString = DeCrypt(lineIn, "skywalker")
                            Loop
                            lineIn = fileReader.ReadLine
                        Else
                            ' Header lines of classes that are kept, with their marker, are
                            ' written back still encrypted, exactly as read (no Crypt call).
                            fileWriter.Write(lineIn)
                            fileWriter.WriteLine()
                            fileWriter.Write(class1)
                            fileWriter.WriteLine()
                            fileWriter.Write(class2)
                            fileWriter.WriteLine()
                            fileWriter.Write(class3)
                            fileWriter.WriteLine()
                            fileWriter.Write(class4)
                            fileWriter.WriteLine()
                            fileWriter.Write(class5)
                            fileWriter.WriteLine()
                        End If

                    End If

                Case Else
                    fileWriter.Write(lineIn)
                    fileWriter.WriteLine()

            End Select

            ' As in the reader, only outer-loop lines are counted.
            cycles = cycles + 1

            ' The same 500000-line cap as in the reader. The streams are closed and the sub is
            ' left, so the working file is not replaced by the part copied so far.
            If cycles > 500000 Then
                MsgBox("500000 line limit reached")
                fileReader.Close()
                fileWriter.Close()
                Me.Cursor = Nothing
                Exit Sub
            End If
        Loop


        fileReader.Close()
        fileWriter.Close()


        'Delete the current mapfile
        'Rename

        File.Delete(fileName1)
        ' _tmp1 is replaced only after the whole copy has been written and both streams are
        ' closed.
        File.Move(fileName2, fileName1)

        ' Trim takes off the parentheses added above to give back the item text. Removing the
        ' selected item clears the selection, which comboMultiSymbols_SelectedIndexChanged
        ' ignores.
        comboMultiSymbols.Items.Remove(multiClass.Trim("("c, ")"c))

        ' After the last class was rewritten as /./, ALL FEATURES is listed so the combo shows
        ' that class.
        If onlyone Then comboMultiSymbols.Items.Add("ALL FEATURES")
        ' m_isChanges records that the working file differs from what was loaded.
        m_isChanges = True

        Me.Cursor = Nothing

    End Sub
	
	''' <summary>
	''' Adds a symbol class with EXPRESSION (strFilter) to layer strLayer in m_strGISTemp1 (frmSymbols
	''' Save). The class is a copy of the layer's first class, from its _SYMCLS marker through
	''' #END_CLASS and the class END, and goes in front of it: MapServer draws a feature with the
	''' first class that matches, and ALL FEATURES (/./) matches every feature.
	''' </summary>
	Friend Sub AddSymbolClass(ByVal strLayer As String, ByVal strFilter As String)
		Dim lines As ArrayList
		Dim newClass As ArrayList
		Dim iStart As Integer
		Dim iEnd As Integer

		' The lines go into an ArrayList so the copied class can be inserted in place with
		' InsertRange.
		lines = New ArrayList(File.ReadAllLines(m_strGISTemp1))
		' iStart is left at lines.Count when the layer has no _SYMCLS marker.
		Do Until iStart >= lines.Count OrElse DeCrypt(lines(iStart), "skywalker") = "#LAY_" & strLayer & "_SYMCLS"
			iStart = iStart + 1
		Loop
		iEnd = iStart
		' The scan stops one line short of the end so the line after #END_CLASS, the class END,
		' always exists to be copied.
		Do Until iEnd >= lines.Count - 1 OrElse DeCrypt(lines(iEnd), "skywalker") = "#END_CLASS"
			iEnd = iEnd + 1
		Loop
		' This catches a missing marker (iStart = lines.Count) and a class whose #END_CLASS is
		' missing or on the last line; the file is not changed.
		If iEnd >= lines.Count - 1 Then
			MsgBox("Layer " & strLayer & " has no symbol class to copy")
			Exit Sub
		End If
		' The range runs from the marker through the line after #END_CLASS: a marker at 10 and
		' #END_CLASS at 30 give 30 - 10 + 2 = 22 lines, indexes 10 to 31.
		newClass = New ArrayList(lines.GetRange(iStart, iEnd - iStart + 2))
		' Index 5 is the fifth line after the marker, the same expression line that the selection
		' handler and the delete read.
		newClass(5) = Crypt("EXPRESSION (" & strFilter & ")", "skywalker")
		' The copy goes in front of the first class, and the lines of the original class move down
		' unchanged.
		lines.InsertRange(iStart, newClass)
		File.WriteAllLines(m_strGISTemp1, CType(lines.ToArray(GetType(String)), String()))
		' Selecting the new item raises comboMultiSymbols_SelectedIndexChanged unless m_isInit is
		' set.
		comboMultiSymbols.Items.Add(strFilter)
		comboMultiSymbols.SelectedItem = strFilter
		m_isChanges = True
	End Sub

	''' <summary>
	''' Annotation Only: the layer's TYPE line in m_strGISTemp1 becomes TYPE ANNOTATION when checked
	''' (its labels are drawn, its symbols not), and the geometry type of the layer's data when
	''' unchecked. The layer is then read again, which sets the symbol controls for its type.
	''' </summary>
	Private Sub chkAnnotation_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnnotation.CheckedChanged
		Dim lines() As String
		Dim strKey As String
		Dim strType As String
		Dim strData As String
		Dim iType As Integer
		Dim i As Integer

		' While m_isInit is set, setting the box from code does not rewrite the file.
		If m_isInit Then Exit Sub
		lines = File.ReadAllLines(m_strGISTemp1)
		' The loop stops at the next-to-last line so lines(i + 1) always exists; a marker on the
		' last line is ignored.
		For i = 0 To lines.Length - 2
			strKey = DeCrypt(lines(i), "skywalker")
			' iType points at the value line after the marker. Because that is always 1 or more
			' when the marker is found, 0 means no TYPE marker, and a later marker for the same
			' layer replaces an earlier one.
			If strKey = "#LAY_" & comboLayers.SelectedItem & "_TYPE" Then iType = i + 1
			' The DATA keyword is removed so ShapeType gets only the data value.
			If strKey = "#LAY_" & comboLayers.SelectedItem & "_DATA" Then strData = Replace(DeCrypt(lines(i + 1), "skywalker"), "DATA ", "")
		Next
		If iType = 0 Then Exit Sub
		If chkAnnotation.Checked Then
			strType = "ANNOTATION"
		Else
			strType = ShapeType(strData)
		End If
		' Only the TYPE value line is replaced, encrypted again; all other lines are written back
		' as read.
		lines(iType) = Crypt("TYPE " & strType, "skywalker")
		File.WriteAllLines(m_strGISTemp1, lines)
		m_isChanges = True
		' Calling the layer handler reads the layer again, so the symbol controls follow the new
		' type.
		comboLayers_SelectedIndexChanged(comboLayers, e)
	End Sub

	''' <summary>
	''' Shows a fixed help text; Chr(13) &amp; Chr(10) starts a new line inside the message.
	''' </summary>
	Private Sub btnQuickZoomHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		MsgBox("This function sets the map zoom extents to that of the current layer." & Chr(13) & Chr(10) & "It is recommended that the Layer Properties " & "and the Map Properties form be used to take advantage of MapScript's dynamic map layer management.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "GIS Help")
	End Sub

	''' <summary>
	''' Both tab handlers are empty, so entering TabPage2 or clicking TabPage3 does nothing here.
	''' </summary>
	Private Sub TabPage2_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage2.Enter
	End Sub
	
	Private Sub TabPage3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage3.Click
		
	End Sub

	
End Class
