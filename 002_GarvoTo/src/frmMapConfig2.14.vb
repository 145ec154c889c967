' Lets the user change per-layer display settings (label scale limits, overlay symbol, colour and
' size, symbol size) and delete a layer, by rewriting map definition files. Every line is stored
' through Crypt/DeCrypt, so each handler uses the same pattern: read the source file line by line,
' decrypt each line to find marker keys, copy it through unchanged, write a freshly encrypted
' replacement after a matching marker, and then swap the new file over the old one. Setting edits
' go to the _tmp1.gis working copy in g_TempPath and only set m_isChanges. Layer deletion rewrites
' the project .gis file and reloads the map at once.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class frmMapConfig2
Inherits System.Windows.Forms.Form


''' <summary>
''' Writes the max label scale typed for the layer selected in comboLayers into the working copy.
''' The current extent is saved first so a later reload can return to it.
''' </summary>
Private Sub btnLyrLabelSetMaxScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLyrLabelSetMaxScale.Click
	'lets check that numbers are entered
	Dim fsMap As System.IO.FileStream
	Dim Map1 As String
	Dim Map2 As String
	Dim streMap As System.IO.StreamReader
	Dim strmTemp As System.IO.StreamWriter
	Dim strKey As String
	Dim strLine As String
	Dim strLayerName As String
	Dim strSetting As String
	Dim lngLoopCount As Long
	
	m_strCurExtent = GIS.IG88_Extent 'save current extent to return to
	
	strLayerName = comboLayers.SelectedItem
	strSetting = txtLyrLabelMaxScale.Text
	
	' Text such as "abc" fails here. Negative values fail on the next check. Zero and any positive
	' number pass both checks.
	If Not IsNumeric(strSetting) Then
		MsgBox("Max Label Scale must be numeric and > 0")
		txtLyrLabelMaxScale.Text = ""
		Cursor = Nothing
		Exit Sub
	End If
	If CDbl(strSetting) < 0 Then
		MsgBox("Max Label Scale must be numeric and > 0")
		txtLyrLabelMaxScale.Text = ""
		Cursor = Nothing
		Exit Sub
	End If
	Cursor = System.Windows.Forms.Cursors.WaitCursor
	
	' Both paths come from the map open on the calling form. For a map named City they are
	' g_TempPath & "City_tmp1.gis" (source) and g_TempPath & "City_tmp2.gis" (output).
	Map1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
	Map2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
	If Not System.IO.File.Exists(Map1) Then
		MsgBox(Map1 & " not found")
		Cursor = Nothing
		Exit Sub
	End If
	' File.OpenWrite does not truncate an existing file. Deleting the old output first keeps
	' leftover bytes from a longer earlier run out of the result.
	If System.IO.File.Exists(Map2) Then
		System.IO.File.Delete(Map2)
	End If
	
	fsMap = System.IO.File.OpenRead(Map1)
	Dim fsMapW As System.IO.FileStream = System.IO.File.OpenWrite(Map2)
	streMap = New System.IO.StreamReader(fsMap)
	strmTemp = New System.IO.StreamWriter(fsMapW)
	
	' The "#END_MAIN" line is itself copied before the loop stops, and lines after it are not
	' carried over. Option Compare Text makes this and the other key matches case-insensitive.
	Do Until strKey = "#END_MAIN"
		strLine = streMap.ReadLine()
		strKey = DeCrypt(strLine, "skywalker")
		' For layer Roads the marker is "#LAY_Roads_LABELMAXSCALE". The marker line is kept, and a
		' new encrypted "LABELMAXSCALE <value>" line is written after it.
		If strKey = "#LAY_" & strLayerName & "_LABELMAXSCALE" Then
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
			strLine = Crypt("LABELMAXSCALE " & strSetting, "skywalker")
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
			' This reads the old value line, which sits directly after the marker. The next pass
			' overwrites it without writing it, so the old value is dropped rather than
			' duplicated.
			strLine = streMap.ReadLine()
		Else
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
		End If
		lngLoopCount = lngLoopCount + 1
		' Bounds the loop at 500000 lines when the end marker is never reached. Whatever was
		' copied so far still replaces the source below.
		If lngLoopCount > 500000 Then
			MsgBox("500000 line limit reached")
			Exit Do
		End If
	Loop 
	streMap.Close()
	strmTemp.Close()
	
	' The source is deleted before the rename because File.Move fails when the target name already
	' exists.
	System.IO.File.Delete(Map1)
	System.IO.File.Move(Map2, Map1)

	m_isChanges = True
	Cursor = Nothing
End Sub
''' <summary>
''' Same rewrite as the max-scale handler, driven by txtLyrLabelMinScale and the LABELMINSCALE
''' marker and value line.
''' </summary>
Private Sub btnLyrLabelSetMinScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLyrLabelSetMinScale.Click
	'lets check that numbers are entered
	Dim fsMap As System.IO.FileStream
	Dim Map1 As String
	Dim Map2 As String
	Dim streMap As System.IO.StreamReader
	Dim strmTemp As System.IO.StreamWriter
	Dim strKey As String
	Dim strLine As String
	Dim strLayerName As String
	Dim strSetting As String
	Dim lngLoopCount As Long
	
	m_strCurExtent = GIS.IG88_Extent 'save current extent to return to
	
	strLayerName = comboLayers.SelectedItem
	strSetting = txtLyrLabelMinScale.Text
	
	If Not IsNumeric(strSetting) Then
		MsgBox("Min Label Scale must be numeric and > 0")
		txtLyrLabelMinScale.Text = ""
		Cursor = Nothing
		Exit Sub
	End If
	If CDbl(strSetting) < 0 Then
		MsgBox("Min Label Scale must be numeric and > 0")
		txtLyrLabelMinScale.Text = ""
		Cursor = Nothing
		Exit Sub
	End If
	Cursor = System.Windows.Forms.Cursors.WaitCursor
	
	Map1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
	Map2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
	If Not System.IO.File.Exists(Map1) Then
		MsgBox(Map1 & " not found")
		Cursor = Nothing
		Exit Sub
	End If
	If System.IO.File.Exists(Map2) Then
		System.IO.File.Delete(Map2)
	End If
	
	fsMap = System.IO.File.OpenRead(Map1)
	Dim fsMapW As System.IO.FileStream = System.IO.File.OpenWrite(Map2)
	streMap = New System.IO.StreamReader(fsMap)
	strmTemp = New System.IO.StreamWriter(fsMapW)
	
	Do Until strKey = "#END_MAIN"
		strLine = streMap.ReadLine()
		strKey = DeCrypt(strLine, "skywalker")
		' For layer Roads and input 5000, the marker "#LAY_Roads_LABELMINSCALE" is kept and
		' "LABELMINSCALE 5000" replaces the line that followed it.
		If strKey = "#LAY_" & strLayerName & "_LABELMINSCALE" Then
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
			strLine = Crypt("LABELMINSCALE " & strSetting, "skywalker")
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
			strLine = streMap.ReadLine()
		Else
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
		End If
		lngLoopCount = lngLoopCount + 1
		If lngLoopCount > 500000 Then
			MsgBox("500000 line limit reached")
			Exit Do
		End If
	Loop 
	streMap.Close()
	strmTemp.Close()
	
	System.IO.File.Delete(Map1)
	System.IO.File.Move(Map2, Map1)

	m_isChanges = True
	Cursor = Nothing
End Sub
''' <summary>
''' Converts the "_2" map file into a backup .gis file. For m_Map = City it passes g_ProjectPath
''' &amp; "City_2.map" and g_ProjectPath &amp; "\backup\City_2.gis" to the calling form's MAPtoGIS.
''' </summary>
Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
	callingForm.MAPtoGIS(g_ProjectPath & m_Map & "_2.map", g_ProjectPath & "\backup\" & m_Map & "_2.gis")
End Sub
''' <summary>
''' Removes the layer selected in lstLayerOrder from the project map file and from all layer lists,
''' then reloads the map at the saved extent.
''' </summary>
Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
	
	Dim strLine As String
	Dim strKey As String
	Dim strLayerName As String
	Dim Map1 As String
	Dim Map2 As String
	Dim fsMap As System.IO.FileStream
	Dim streMap As System.IO.StreamReader
	Dim strmTemp As System.IO.StreamWriter
	Dim lngLoopCount As Long
	
	If lstLayerOrder.SelectedIndex < 0 Then
		MsgBox("Please select a layer to remove")
		Exit Sub
	End If
	Cursor = System.Windows.Forms.Cursors.WaitCursor
	' Clearing this flag before the list items are removed below keeps the list changes from being
	' written back to the map file.
	m_isInitializingMainfromList = False 'stop update of map file from listbox
	strLayerName = lstLayerOrder.SelectedItem
	' Deleting either zoom layer leaves the zoom lists stale, so a refresh is requested. This is
	' checked against the name before it is removed from the lists.
	If strLayerName = m_strStreetZoomLayerName Then
		g_isRefreshZoomLists = True 'force a refresh of lists
	End If
	If strLayerName = m_strZoomLayerName Then
		g_isRefreshZoomLists = True 'force a refresh of lists
	End If
	
	' Unlike the setting handlers, this edits the project .gis file itself, using a _tmp.gis
	' sibling as the output.
	Map1 = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
	Map2 = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"
	If Not System.IO.File.Exists(Map1) Then
		MsgBox(Map1 & " not found")
		Cursor = Nothing
		Exit Sub
	End If
	m_strCurExtent = GIS.IG88_Extent 'save current extent to return to
	
	If System.IO.File.Exists(Map2) Then
		System.IO.File.Delete(Map2)
	End If
	
	fsMap = System.IO.File.OpenRead(Map1)
	Dim fsMapW As System.IO.FileStream = System.IO.File.OpenWrite(Map2)
	streMap = New System.IO.StreamReader(fsMap)
	strmTemp = New System.IO.StreamWriter(fsMapW)
	
	Do Until strKey = "#END_MAIN"
		'read and write line from source encrypted file
		strLine = streMap.ReadLine()
		strKey = DeCrypt(strLine, "skywalker")
		' A decrypted "#CLASS_BEGIN_LAY_<name>" header starts the block to remove. Neither the
		' header nor any line up to the matching end marker is written.
		If strKey = "#CLASS_BEGIN_LAY_" & strLayerName Then
			Do Until strLine = "#CLASS_END_LAY_" & strLayerName
				
				'read but do not write the rest of the lines in the layer
				strLine = streMap.ReadLine()
				' The end test compares this decrypted text, so the block ends on the line that
				' decrypts to "#CLASS_END_LAY_<name>". That line is also left out.
				strLine = DeCrypt(strLine, "skywalker")
			Loop 
			'skip reading line below class end
			strLine = streMap.ReadLine()
		Else
			
			'write the line if not a layer to be deleted
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
		End If
		lngLoopCount = lngLoopCount + 1
		If lngLoopCount > 500000 Then
			MsgBox("500000 line limit reached")
			Exit Do
		End If
	Loop 
	streMap.Close()
	strmTemp.Close()
	
	System.IO.File.Delete(Map1)
	System.IO.File.Move(Map2, Map1)
	
	'remove from listboxes
	lstLayerOrder.Items.Remove(strLayerName)
	' The layer is taken out of all four lists so that none of them can select it again.
	comboLayers.Items.Remove(strLayerName)
	C_comboAZlayer.Items.Remove(strLayerName)
	C_comboRZlayer.Items.Remove(strLayerName)
	
	'reload the map, resetting all layer symbology to original setting
	callingForm.comboOpenMap.SelectedItem = Nothing
	' Clearing the selection first makes the reassignment of the same map a real change, so the
	' calling form's selection handling runs again and reloads the rewritten file.
	callingForm.comboOpenMap.SelectedItem = m_Map
	' The reload resets the view, so the extent captured before the rewrite is restored
	' afterwards.
	GoBackToExtent(m_strCurExtent)
	
	Cursor = Nothing
End Sub
''' <summary>
''' Writes the chosen overlay symbol into the class blocks selected by comboMultiSymbols for the
''' current layer. Changes raised while m_isInit is set are ignored so that filling the controls
''' does not rewrite the file.
''' </summary>
Private Sub comboOverlaySymbol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboOverlaySymbol.SelectedIndexChanged
	'ignore initilization change
	If m_isInit Then
		Exit Sub
	End If
	Cursor = System.Windows.Forms.Cursors.WaitCursor
	
	m_strCurExtent = GIS.IG88_Extent 'save current extent to return to
	Dim fsMap As System.IO.FileStream
	Dim Map1 As String
	Dim Map2 As String
	Dim streMap As System.IO.StreamReader
	Dim strmTemp As System.IO.StreamWriter
	Dim strKey As String
	Dim strLine As String
	Dim strLayerName As String
	Dim strFind As String
	
	strLayerName = comboLayers.SelectedItem
	'16Jan06 get temp multisymbol name
	strFind = comboMultiSymbols.SelectedItem
	' Builds the class header to look for. "ALL FEATURES" maps to "EXPRESSION /./", and a
	' selection such as Parks maps to "EXPRESSION (Parks)".
	If strFind = "ALL FEATURES" Then
		strFind = "EXPRESSION /./"
	Else
		strFind = "EXPRESSION (" & strFind & ")"
	End If
	
	' A size only applies when an overlay symbol is chosen, so the size box is disabled for NONE.
	' This happens before the file checks, so it changes even if the rewrite stops early.
	If comboOverlaySymbol.SelectedItem = "NONE" Then
		comboLyrOverlaySize.Enabled = False
	Else
		comboLyrOverlaySize.Enabled = True
	End If
	
	Map1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
	Map2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
	If Not System.IO.File.Exists(Map1) Then
		MsgBox(Map1 & " not found")
		Cursor = Nothing
		Exit Sub
	End If
	If System.IO.File.Exists(Map2) Then
		System.IO.File.Delete(Map2)
	End If
	
	fsMap = System.IO.File.OpenRead(Map1)
	Dim fsMapW As System.IO.FileStream = System.IO.File.OpenWrite(Map2)
	streMap = New System.IO.StreamReader(fsMap)
	strmTemp = New System.IO.StreamWriter(fsMapW)
	
	Dim lngLoopCount As Long
	
	Do Until strKey = "#END_MAIN"
		'read and write line from source encrypted file
		strLine = streMap.ReadLine()
		strKey = DeCrypt(strLine, "skywalker")
		' Each class block whose decrypted header equals strFind is processed, not only the first
		' one. Lines outside those blocks are copied unchanged.
		If strKey = strFind Then
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
			'read and write line from source encrypted file until classend
			Do Until strKey = "#END_CLASS"
				' The inner loop copies lines up to and including the "#END_CLASS" line, and only
				' replaces values inside that block.
				strLine = streMap.ReadLine()
				strKey = DeCrypt(strLine, "skywalker")
				
				'check for a class overlaysymbol entry
				If strKey = "#LAY_" & strLayerName & "_OVERLAYSYMBOL" Then
					'replace line with setting
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
					' With no overlay symbol (NONE), the overlay line is written with a leading #;
					' otherwise it is written as a plain OVERLAYSYMBOL entry. In both
					' cases the symbol name is wrapped in single quotes.
					If comboOverlaySymbol.SelectedItem = "NONE" Then
						strLine = Crypt("#OVERLAYSYMBOL " & "'" & comboOverlaySymbol.SelectedItem & "'", "skywalker")
					Else
						strLine = Crypt("OVERLAYSYMBOL " & "'" & comboOverlaySymbol.SelectedItem & "'", "skywalker")
					End If
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
					' Reads the old overlay-symbol value line so that the next inner pass discards
					' it in favour of the line just written.
					strLine = streMap.ReadLine()
				Else
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
				End If
			Loop 
		Else
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
		End If
		lngLoopCount = lngLoopCount + 1
		If lngLoopCount > 500000 Then
			MsgBox("500000 line limit reached")
			Exit Do
		End If
	Loop 
	streMap.Close()
	strmTemp.Close()
	
	System.IO.File.Delete(Map1)
	System.IO.File.Move(Map2, Map1)
	
	m_isChanges = True 'set flag to reload to apply changes
	Cursor = Nothing
End Sub
''' <summary>
''' Asks for an overlay colour and writes it into the selected class blocks of the current layer,
''' then shows it on panelOverlayColor.
''' </summary>
Private Sub btnLyrOverlayColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLyrOverlayColor.Click
	
	Dim strLayerName As String
	Dim strFind As String
	Dim fsMap As System.IO.FileStream
	Dim Map1 As String
	Dim Map2 As String
	Dim streMap As System.IO.StreamReader
	Dim strmTemp As System.IO.StreamWriter
	Dim strKey As String
	Dim strLine As String
	Dim CC As System.Drawing.Color
	
	strLayerName = comboLayers.SelectedItem
	
	strFind = comboMultiSymbols.SelectedItem
	If strFind = "ALL FEATURES" Then
		strFind = "EXPRESSION /./"
	Else
		strFind = "EXPRESSION (" & strFind & ")"
	End If
	m_strCurExtent = GIS.IG88_Extent 'save current extent to return to
	
	' The dialog opens on the colour currently shown. Cancelling returns before any file is
	' touched.
	ColorDialog1.Color = panelOverlayColor.BackColor
	' Display the dialog.
	If ColorDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
		Cursor = Nothing
		Exit Sub
	End If
	Cursor = System.Windows.Forms.Cursors.WaitCursor
	'get the new color
	CC = ColorDialog1.Color()
	
	Map1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
	Map2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
	If Not System.IO.File.Exists(Map1) Then
		MsgBox(Map1 & " not found")
		Cursor = Nothing
		Exit Sub
	End If
	If System.IO.File.Exists(Map2) Then
		System.IO.File.Delete(Map2)
	End If
	
	fsMap = System.IO.File.OpenRead(Map1)
	Dim fsMapW As System.IO.FileStream = System.IO.File.OpenWrite(Map2)
	streMap = New System.IO.StreamReader(fsMap)
	strmTemp = New System.IO.StreamWriter(fsMapW)
	
	Dim lngLoopCount As Long
	
	Do Until strKey = "#END_MAIN"
		'read and write line from source encrypted file
		strLine = streMap.ReadLine()
		strKey = DeCrypt(strLine, "skywalker")
		If strKey = strFind Then
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
			'read and write line from source encrypted file until classend
			Do Until strKey = "#END_CLASS"
				strLine = streMap.ReadLine()
				strKey = DeCrypt(strLine, "skywalker")
				'check for a class overlaycolor entry
				If strKey = "#LAY_" & strLayerName & "_OVERLAYCOLOR" Then
					'replace line with setting
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
					' The colour is stored as decimal channel values. Orange (255, 128, 0) becomes
					' "OVERLAYCOLOR 255 128 0".
					strLine = Crypt("OVERLAYCOLOR " & CStr(CC.R) & " " & CStr(CC.G) & " " & CStr(CC.B), "skywalker")
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
					strLine = streMap.ReadLine()
				Else
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
				End If
			Loop 
		Else
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
		End If
		lngLoopCount = lngLoopCount + 1
		If lngLoopCount > 500000 Then
			MsgBox("500000 line limit reached")
			Exit Do
		End If
	Loop 
	streMap.Close()
	strmTemp.Close()
	
	System.IO.File.Delete(Map1)
	System.IO.File.Move(Map2, Map1)
	
	'update color legend
	panelOverlayColor.BackColor = CC
	m_isChanges = True 'set flag to reload to apply changes
	Cursor = Nothing
End Sub
''' <summary>
''' Writes the chosen overlay size into the selected class blocks of the current layer, using the
''' same header matching and replace-and-drop steps as the overlay symbol handler.
''' </summary>
Private Sub comboLyrOverlaySize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLyrOverlaySize.SelectedIndexChanged
	'ignore initilization change
	If m_isInit Then
		Exit Sub
	End If
	Cursor = System.Windows.Forms.Cursors.WaitCursor
	
	m_strCurExtent = GIS.IG88_Extent 'save current extent to return to
	Dim fsMap As System.IO.FileStream
	Dim Map1 As String
	Dim Map2 As String
	Dim streMap As System.IO.StreamReader
	Dim strmTemp As System.IO.StreamWriter
	Dim strKey As String
	Dim strLine As String
	Dim strLayerName As String
	Dim strFind As String
	
	strLayerName = comboLayers.SelectedItem
	'16Jan06 get temp multisymbol name
	strFind = comboMultiSymbols.SelectedItem
	If strFind = "ALL FEATURES" Then
		strFind = "EXPRESSION /./"
	Else
		strFind = "EXPRESSION (" & strFind & ")"
	End If
	
	Map1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
	Map2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
	If Not System.IO.File.Exists(Map1) Then
		MsgBox(Map1 & " not found")
		Cursor = Nothing
		Exit Sub
	End If
	If System.IO.File.Exists(Map2) Then
		System.IO.File.Delete(Map2)
	End If
	
	fsMap = System.IO.File.OpenRead(Map1)
	Dim fsMapW As System.IO.FileStream = System.IO.File.OpenWrite(Map2)
	streMap = New System.IO.StreamReader(fsMap)
	strmTemp = New System.IO.StreamWriter(fsMapW)
	
	Dim lngLoopCount As Long
	
	Do Until strKey = "#END_MAIN"
		'read and write line from source encrypted file
		strLine = streMap.ReadLine()
		strKey = DeCrypt(strLine, "skywalker")
		If strKey = strFind Then
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
			'read and write line from source encrypted file until classend
			Do Until strKey = "#END_CLASS"
				strLine = streMap.ReadLine()
				strKey = DeCrypt(strLine, "skywalker")
				'check for a class overlaysize entry
				If strKey = "#LAY_" & strLayerName & "_OVERLAYSIZE" Then
					'replace line with setting
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
					' The selected item is written as it appears. Choosing 8 produces "OVERLAYSIZE
					' 8" after the "#LAY_<layer>_OVERLAYSIZE" marker.
					strLine = Crypt("OVERLAYSIZE " & comboLyrOverlaySize.SelectedItem, "skywalker")
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
					strLine = streMap.ReadLine()
				Else
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
				End If
			Loop 
		Else
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
		End If
		lngLoopCount = lngLoopCount + 1
		If lngLoopCount > 500000 Then
			MsgBox("500000 line limit reached")
			Exit Do
		End If
	Loop 
	streMap.Close()
	strmTemp.Close()
	
	System.IO.File.Delete(Map1)
	System.IO.File.Move(Map2, Map1)
	
	m_isChanges = True 'set flag to reload to apply changes
	Cursor = Nothing
End Sub
''' <summary>
''' Writes the chosen symbol size into the selected class blocks of the current layer.
''' Initialisation-time changes are skipped through m_isInit.
''' </summary>
Private Sub comboSymbolSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboSymbolSize.SelectedIndexChanged
	'ignore initilization change
	If m_isInit Then
		Exit Sub
	End If
	Cursor = System.Windows.Forms.Cursors.WaitCursor
	
	m_strCurExtent = GIS.IG88_Extent 'save current extent to return to
	Dim fsMap As System.IO.FileStream
	Dim Map1 As String
	Dim Map2 As String
	Dim streMap As System.IO.StreamReader
	Dim strmTemp As System.IO.StreamWriter
	Dim strKey As String
	Dim strLine As String
	Dim strLayerName As String
	Dim strFind As String
	
	strLayerName = comboLayers.SelectedItem
	'16Jan06 get temp multisymbol name
	strFind = comboMultiSymbols.SelectedItem
	If strFind = "ALL FEATURES" Then
		strFind = "EXPRESSION /./"
	Else
		strFind = "EXPRESSION (" & strFind & ")"
	End If
	
	Map1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
	Map2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
	If Not System.IO.File.Exists(Map1) Then
		MsgBox(Map1 & " not found")
		Cursor = Nothing
		Exit Sub
	End If
	If System.IO.File.Exists(Map2) Then
		System.IO.File.Delete(Map2)
	End If
	
	fsMap = System.IO.File.OpenRead(Map1)
	Dim fsMapW As System.IO.FileStream = System.IO.File.OpenWrite(Map2)
	streMap = New System.IO.StreamReader(fsMap)
	strmTemp = New System.IO.StreamWriter(fsMapW)
	
	Dim lngLoopCount As Long
	
	Do Until strKey = "#END_MAIN"
		'read and write line from source encrypted file
		strLine = streMap.ReadLine()
		strKey = DeCrypt(strLine, "skywalker")
		If strKey = strFind Then
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
			'read and write line from source encrypted file until classend
			Do Until strKey = "#END_CLASS"
				strLine = streMap.ReadLine()
				strKey = DeCrypt(strLine, "skywalker")
				'check for a class size entry
				If strKey = "#LAY_" & strLayerName & "_SIZE" Then
					'replace line with setting
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
					' Choosing 12 for layer Roads writes "SIZE 12" after the "#LAY_Roads_SIZE"
					' marker. The next read drops the old size line.
					strLine = Crypt("SIZE " & comboSymbolSize.SelectedItem, "skywalker")
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
					strLine = streMap.ReadLine()
				Else
					strmTemp.Write(strLine)
					strmTemp.WriteLine()
				End If
			Loop 
		Else
			strmTemp.Write(strLine)
			strmTemp.WriteLine()
		End If
		lngLoopCount = lngLoopCount + 1
		If lngLoopCount > 500000 Then
			MsgBox("500000 line limit reached")
			Exit Do
		End If
	Loop 
	streMap.Close()
	strmTemp.Close()
	
	System.IO.File.Delete(Map1)
	System.IO.File.Move(Map2, Map1)
	
	m_isChanges = True 'set flag to reload to apply changes
	Cursor = Nothing
End Sub
End Class
