' Event handlers of the map configuration form that each change one styling value of the selected
' layer in the open map's working file. Each handler reads g_TempPath & map name & "_tmp1.gis"
' line by line, decrypts each line with DeCrypt to compare it against a marker such as
' "#LAY_<layer>_LABEL_SIZE", and copies every line into "_tmp2.gis". The exception is the value
' line after a matching marker, which is replaced by a new line built from the form control and
' encrypted with Crypt. The fill and outline color handlers first look for the EXPRESSION line of
' the chosen class, and they only replace values inside that class up to "#END_CLASS". Copying
' ends once the "#END_MAIN" line has been written; then tmp1 is deleted and tmp2 renamed onto it,
' so the next handler finds the edited file under the tmp1 name.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Partial Public Class frmMapConfig2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Rewrites the label position value of the selected layer, turning the combo's wording into a
	''' two-letter anchor code. It then enables or disables the join controls depending on whether
	''' that layer is the parcel layer.
	''' </summary>
	Private Sub comboLyrLabelPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLyrLabelPosition.SelectedIndexChanged

		' While m_isInit is True the handler returns at once, so selection changes made during
		' that time leave the working file untouched.
		If m_isInit = True Then Exit Sub

		Me.Cursor = Cursors.WaitCursor
		m_strCurExtent = GIS.IG88_Extent

		Dim objStreamIN As FileStream
		Dim objStreamOUT As FileStream

		Dim lyrName As String
		Dim strString1 As String
		Dim strString2 As String

		Dim objStreamReader As StreamReader
		Dim objStreamWriter As StreamWriter

		lyrName = comboLayers.SelectedItem
		Dim inLine As String
		Dim strLine As String
		Dim strText As String
		Dim myCount As Long

		Dim strLabelPosn As String

		' Under Option Compare Text this match ignores case; for example "TopLeft" gives "UL" and
		' "BottomCenter" gives "LC". An item outside the ten listed leaves strLabelPosn as
		' Nothing, and the written line becomes just "POSITION ".
		Select Case comboLyrLabelPosition.SelectedItem
			Case "Automatic"
				strLabelPosn = "AUTO"
			Case "TopLeft"
				strLabelPosn = "UL"
			Case "TopCenter"
				strLabelPosn = "UC"
			Case "TopRight"
				strLabelPosn = "UR"
			Case "MiddleLeft"
				strLabelPosn = "CL"
			Case "MiddleCenter"
				strLabelPosn = "CC"
			Case "MiddleRight"
				strLabelPosn = "CR"
			Case "BottomLeft"
				strLabelPosn = "LL"
			Case "BottomCenter"
				strLabelPosn = "LC"
			Case "BottomRight"
				strLabelPosn = "LR"
		End Select

		' Both paths come from the map selected on the calling form. tmp1 is the working copy read
		' here, and tmp2 is the scratch output that replaces it.
		strString1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
		strString2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

		' Without the working copy there is nothing to edit, so the handler reports the path,
		' restores the cursor and stops before opening any stream.
		If File.Exists(strString1) = False Then
			MsgBox(strString1 & " not found")
			Me.Cursor = Nothing
			Exit Sub
		End If

		' File.OpenWrite does not truncate an existing file, so a leftover tmp2 longer than the
		' new output would keep stray trailing content; deleting it first makes the output start
		' empty.
		If File.Exists(strString2) = True Then
			File.Delete(strString2)
		End If

		objStreamIN = File.OpenRead(strString1)

		objStreamOUT = File.OpenWrite(strString2)

		objStreamReader = New StreamReader(objStreamIN)
		objStreamWriter = New StreamWriter(objStreamOUT)

		' strLine starts as Nothing, which never equals the marker, so the first line is always
		' read. The test runs before each read, so the "#END_MAIN" line itself is copied and then
		' the loop ends.
		Do Until strLine = "#END_MAIN"

			inLine = objStreamReader.ReadLine()
			strLine = DeCrypt(inLine, "skywalker")
			' Lines are compared in decrypted form, case-insensitively under Option Compare Text,
			' but written in their stored encrypted form, so untouched lines pass through as
			' stored. Every line equal to the marker is handled, not only the first.
			If strLine = "#LAY_" & lyrName & "_LABEL_POSITION" Then
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				' The value line is taken to follow its marker directly. The new encrypted
				' "POSITION" line is written in its place, and the next stored line is read and
				' dropped without being decrypted, so strLine still holds the marker when the loop
				' test runs.
				strText = "POSITION " & strLabelPosn
				inLine = Crypt(strText, "skywalker")
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				inLine = objStreamReader.ReadLine()
			Else
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
			End If

			' If "#END_MAIN" is never found, this counter ends the loop after 500000 lines with a
			' message; the file is still swapped in below.
			myCount = myCount + 1
			If myCount > 500000 Then
				MsgBox("500000 line limit reached")
				Exit Do
			End If

		Loop
		' Closing the writer flushes its buffer and releases both files, which has to happen
		' before tmp1 can be deleted and tmp2 moved onto its name.
		objStreamReader.Close()
		objStreamWriter.Close()

		File.Delete(strString1)
		File.Move(strString2, strString1)

		' Join controls are disabled for the parcel layer and enabled for every other layer.
		If lyrName = m_ParcelLayerName Then
			comboLyrJoin.Enabled = False
			txtJoinTable.Enabled = False
			btnOpenTable.Enabled = False
			comboTableJoinField.Enabled = False
		Else
			comboLyrJoin.Enabled = True
			txtJoinTable.Enabled = True
			btnOpenTable.Enabled = True
			comboTableJoinField.Enabled = True
		End If

		' m_isChanges is set only after the swap has completed, so any early exit above leaves it
		' as it was.
		m_isChanges = True
		Me.Cursor = Nothing
	End Sub

	''' <summary>
	''' Follows the same read, replace and swap sequence as the position handler. It writes "SIZE "
	''' followed by the chosen item's text unchanged, so an item reading 10 becomes "SIZE 10".
	''' </summary>
	Private Sub comboLyrLabelSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLyrLabelSize.SelectedIndexChanged

		If m_isInit = True Then Exit Sub

		Me.Cursor = Cursors.WaitCursor
		m_strCurExtent = GIS.IG88_Extent

		Dim objStreamIN As FileStream

		Dim lyrName As String
		Dim strString1 As String
		Dim strString2 As String

		Dim objStreamReader As StreamReader
		Dim objStreamWriter As StreamWriter

		lyrName = comboLayers.SelectedItem
		Dim inLine As String
		Dim strLine As String
		Dim strText As String
		Dim myCount As Long

		Dim size As String

		size = comboLyrLabelSize.SelectedItem

		strString1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
		strString2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

		If File.Exists(strString1) = False Then
			MsgBox(strString1 & " not found")
			Me.Cursor = Nothing
			Exit Sub
		End If
		If File.Exists(strString2) = True Then
			File.Delete(strString2)
		End If

		objStreamIN = File.OpenRead(strString1)
		Dim objStreamOUT As FileStream = File.OpenWrite(strString2)

		objStreamReader = New StreamReader(objStreamIN)
		objStreamWriter = New StreamWriter(objStreamOUT)

		Do Until strLine = "#END_MAIN"

			inLine = objStreamReader.ReadLine()
			strLine = DeCrypt(inLine, "skywalker")
			' Only the line right after the marker is replaced. The layer name comes straight from
			' comboLayers, so it must match the name in the stored marker apart from letter case.
			If strLine = "#LAY_" & lyrName & "_LABEL_SIZE" Then
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				strText = "SIZE " & size
				inLine = Crypt(strText, "skywalker")
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				inLine = objStreamReader.ReadLine()
			Else
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
			End If

			myCount = myCount + 1
			If myCount > 500000 Then
				MsgBox("500000 line limit reached")
				Exit Do
			End If

		Loop
		objStreamReader.Close()
		objStreamWriter.Close()

		File.Delete(strString1)
		File.Move(strString2, strString1)

		m_isChanges = True
		Me.Cursor = Nothing
	End Sub


	''' <summary>
	''' Follows the same sequence for the label font. The font name is lowercased before writing, so
	''' "Arial" is stored as "FONT arial".
	''' </summary>
	Private Sub comboLyrLabelFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLyrLabelFont.SelectedIndexChanged

		If m_isInit = True Then Exit Sub

		Me.Cursor = Cursors.WaitCursor
		m_strCurExtent = GIS.IG88_Extent

		Dim objStreamIN As FileStream
		Dim objStreamOUT As FileStream

		Dim lyrName As String
		Dim strString1 As String
		Dim strString2 As String

		Dim objStreamReader As StreamReader
		Dim objStreamWriter As StreamWriter

		lyrName = comboLayers.SelectedItem

		Dim inLine As String
		Dim strLine As String
		Dim strText As String
		Dim myCount As Long
		Dim font As String

		font = LCase(comboLyrLabelFont.SelectedItem)

		strString1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
		strString2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"


		If File.Exists(strString1) = False Then
			MsgBox(strString1 & " not found")
			Me.Cursor = Nothing
			Exit Sub
		End If
		If File.Exists(strString2) = True Then
			File.Delete(strString2)
		End If

		objStreamIN = File.OpenRead(strString1)
		objStreamOUT = File.OpenWrite(strString2)

		objStreamReader = New StreamReader(objStreamIN)
		objStreamWriter = New StreamWriter(objStreamOUT)

		Do Until strLine = "#END_MAIN"

			inLine = objStreamReader.ReadLine()
			strLine = DeCrypt(inLine, "skywalker")
			If strLine = "#LAY_" & lyrName & "_LABEL_FONT" Then
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				strText = "FONT " & font
				inLine = Crypt(strText, "skywalker")
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				inLine = objStreamReader.ReadLine()
			Else
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
			End If

			myCount = myCount + 1
			If myCount > 500000 Then
				MsgBox("500000 line limit reached")
				Exit Do
			End If

		Loop
		objStreamReader.Close()
		objStreamWriter.Close()

		File.Delete(strString1)
		File.Move(strString2, strString1)

		m_isChanges = True
		Me.Cursor = Nothing
	End Sub


	''' <summary>
	''' Writes the fill color picked in the color dialog for one class of the selected layer. The
	''' class comes from comboMultiSymbols: "ALL FEATURES" maps to the class line "EXPRESSION /./",
	''' and any other item x maps to "EXPRESSION (x)".
	''' </summary>
	Private Sub btnLyrColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLyrColor.Click
		m_strCurExtent = GIS.IG88_Extent

		Dim objStreamIN As FileStream

		Dim lyrName As String
		Dim strString1 As String
		Dim strString2 As String

		Dim objStreamReader As StreamReader
		Dim objStreamWriter As StreamWriter

		Dim inLine As String
		Dim strLine As String
		Dim strText As String
		Dim myCount As Long

		Dim className As String

		className = comboMultiSymbols.SelectedItem

		If className = "ALL FEATURES" Then
			className = "EXPRESSION /./"
		Else
			className = "EXPRESSION (" & className & ")"
		End If

		Dim myColor As System.Drawing.Color
		lyrName = comboLayers.SelectedItem

		' The dialog opens on the swatch's current color. On cancel the handler exits before any
		' file is touched, and the wait cursor is shown only once a color is accepted.
		ColorDialog1.Color = panelLyrColor.BackColor
		If ColorDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
			' Cancel was clicked
			Me.Cursor = Nothing
			Exit Sub
		Else
			Me.Cursor = Cursors.WaitCursor
		End If

		myColor = ColorDialog1.Color

		strString1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
		strString2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

		If File.Exists(strString1) = False Then
			MsgBox(strString1 & " not found")
			Me.Cursor = Nothing
			Exit Sub
		End If
		If File.Exists(strString2) = True Then
			File.Delete(strString2)
		End If

		objStreamIN = File.OpenRead(strString1)
		Dim objStreamOUT As FileStream = File.OpenWrite(strString2)

		objStreamReader = New StreamReader(objStreamIN)
		objStreamWriter = New StreamWriter(objStreamOUT)

		Do Until strLine = "#END_MAIN"
			inLine = objStreamReader.ReadLine()
			strLine = DeCrypt(inLine, "skywalker")
			' On reaching the chosen class line, the inner loop copies that class up to and
			' including "#END_CLASS". It replaces the color value line only when its marker
			' appears inside that class; the same marker in other classes is copied as is.
			If strLine = className Then
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				' The inner loop has no line cap of its own; it runs until it decrypts an
				' "#END_CLASS" line.
				Do Until strLine = "#END_CLASS"
					inLine = objStreamReader.ReadLine()
					strLine = DeCrypt(inLine, "skywalker")
					If strLine = "#LAY_" & lyrName & "_COLOR" Then
						objStreamWriter.Write(inLine)
						objStreamWriter.WriteLine()
						'color 32 65 223
						strText = "COLOR " & myColor.R & " " & myColor.G & " " & myColor.B
						inLine = Crypt(strText, "skywalker")
						objStreamWriter.Write(inLine)
						objStreamWriter.WriteLine()
						inLine = objStreamReader.ReadLine()
					Else
						objStreamWriter.Write(inLine)
						objStreamWriter.WriteLine()
					End If
				Loop
			Else
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
			End If

			' Lines consumed by the inner class loop are not added to this count, so the limit
			' counts outer iterations only.
			myCount = myCount + 1
			If myCount > 500000 Then
				MsgBox("500000 line limit reached")
				Exit Do
			End If

		Loop
		objStreamReader.Close()
		objStreamWriter.Close()

		File.Delete(strString1)
		File.Move(strString2, strString1)

		' The swatch is updated only after the swap, so it shows the value now stored in the file.
		panelLyrColor.BackColor = myColor

		m_isChanges = True
		Me.Cursor = Nothing
	End Sub

	''' <summary>
	''' Performs the same class-scoped edit as the fill color handler, but targets the
	''' "_OUTLINECOLOR" marker. It writes an "OUTLINECOLOR r g b" line and updates the outline
	''' swatch.
	''' </summary>
	Private Sub btnChooseOutlineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseOutlineColor.Click
		m_strCurExtent = GIS.IG88_Extent

		Dim objStreamIN As FileStream

		Dim lyrName As String
		Dim strString1 As String
		Dim strString2 As String

		Dim objStreamReader As StreamReader
		Dim objStreamWriter As StreamWriter

		Dim inLine As String
		Dim strLine As String
		Dim strText As String
		Dim myCount As Long
		Dim className As String

		className = comboMultiSymbols.SelectedItem

		If className = "ALL FEATURES" Then
			className = "EXPRESSION /./"
		Else
			className = "EXPRESSION (" & className & ")"
		End If

		Dim myColor As System.Drawing.Color

		lyrName = comboLayers.SelectedItem

		ColorDialog1.Color = panelLyrSymbolOutlineColor.BackColor
		If ColorDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
			' Cancel was clicked
			Me.Cursor = Nothing
			Exit Sub
		Else
			Me.Cursor = Cursors.WaitCursor
		End If

		myColor = ColorDialog1.Color

		strString1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
		strString2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

		If File.Exists(strString1) = False Then
			MsgBox(strString1 & " not found")
			Me.Cursor = Nothing
			Exit Sub
		End If
		If File.Exists(strString2) = True Then
			File.Delete(strString2)
		End If

		objStreamIN = File.OpenRead(strString1)
		Dim objStreamOUT As FileStream = File.OpenWrite(strString2)

		objStreamReader = New StreamReader(objStreamIN)
		objStreamWriter = New StreamWriter(objStreamOUT)

		Do Until strLine = "#END_MAIN"
			inLine = objStreamReader.ReadLine()
			strLine = DeCrypt(inLine, "skywalker")
			If strLine = className Then
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()

				Do Until strLine = "#END_CLASS"
					inLine = objStreamReader.ReadLine()
					strLine = DeCrypt(inLine, "skywalker")
					If strLine = "#LAY_" & lyrName & "_OUTLINECOLOR" Then
						objStreamWriter.Write(inLine)
						objStreamWriter.WriteLine()
						'color 32 65 223
						strText = "OUTLINECOLOR " & myColor.R & " " & myColor.G & " " & myColor.B
						inLine = Crypt(strText, "skywalker")
						objStreamWriter.Write(inLine)
						objStreamWriter.WriteLine()
						inLine = objStreamReader.ReadLine()
					Else
						objStreamWriter.Write(inLine)
						objStreamWriter.WriteLine()
					End If
				Loop
			Else
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
			End If

			myCount = myCount + 1
			If myCount > 500000 Then
				MsgBox("500000 line limit reached")
				Exit Do
			End If

		Loop
		objStreamReader.Close()
		objStreamWriter.Close()

		File.Delete(strString1)
		File.Move(strString2, strString1)

		panelLyrSymbolOutlineColor.BackColor = myColor

		m_isChanges = True
		Me.Cursor = Nothing
	End Sub

	''' <summary>
	''' Changes the label color of the selected layer. This edit is not scoped to a class, so the
	''' line after every "#LAY_&lt;layer&gt;_LABEL_COLOR" marker up to "#END_MAIN" is replaced.
	''' </summary>
	Private Sub btnLyrLabelColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLyrLabelColor.Click
		m_strCurExtent = GIS.IG88_Extent

		Dim objStreamIN As FileStream
		Dim objStreamOUT As FileStream
		Dim lyrName As String
		Dim strString1 As String
		Dim strString2 As String

		Dim objStreamReader As StreamReader
		Dim objStreamWriter As StreamWriter

		Dim inLine As String
		Dim strLine As String
		Dim strText As String
		Dim myCount As Long

		Dim myColor As System.Drawing.Color

		lyrName = comboLayers.SelectedItem

		ColorDialog1.Color = panelLyrLabelColor.BackColor
		If ColorDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
			' Cancel was clicked
			Me.Cursor = Nothing
			Exit Sub
		Else
			Me.Cursor = Cursors.WaitCursor
		End If

		myColor = ColorDialog1.Color

		strString1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
		strString2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

		If File.Exists(strString1) = False Then
			MsgBox(strString1 & " not found")
			Me.Cursor = Nothing
			Exit Sub
		End If
		If File.Exists(strString2) = True Then
			File.Delete(strString2)
		End If

		objStreamIN = File.OpenRead(strString1)
		objStreamOUT = File.OpenWrite(strString2)

		objStreamReader = New StreamReader(objStreamIN)
		objStreamWriter = New StreamWriter(objStreamOUT)

		Do Until strLine = "#END_MAIN"
			inLine = objStreamReader.ReadLine()
			strLine = DeCrypt(inLine, "skywalker")
			If strLine = "#LAY_" & lyrName & "_LABEL_COLOR" Then
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				'color 32 65 223
				strText = "COLOR " & myColor.R & " " & myColor.G & " " & myColor.B
				inLine = Crypt(strText, "skywalker")
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				inLine = objStreamReader.ReadLine()
			Else
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
			End If

			myCount = myCount + 1
			If myCount > 500000 Then
				MsgBox("500000 line limit reached")
				Exit Do
			End If

		Loop
		objStreamReader.Close()
		objStreamWriter.Close()

		File.Delete(strString1)
		File.Move(strString2, strString1)

		panelLyrLabelColor.BackColor = myColor
		Me.m_isChanges = True
		Me.Cursor = Nothing
	End Sub

	''' <summary>
	''' Button1 writes the label shadow color. It follows the label color handler's pattern, using
	''' the "_LABEL_SHADOWCOLOR" marker and a "SHADOWCOLOR r g b" value line.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		m_strCurExtent = GIS.IG88_Extent

		Dim objStreamIN As FileStream
		Dim objStreamOUT As FileStream
		Dim lyrName As String
		Dim strString1 As String
		Dim strString2 As String

		Dim objStreamReader As StreamReader
		Dim objStreamWriter As StreamWriter

		Dim inLine As String
		Dim strLine As String
		Dim strText As String
		Dim myCount As Long

		Dim myColor As System.Drawing.Color

		lyrName = comboLayers.SelectedItem

		ColorDialog1.Color = panelLyrLabelShadowColor.BackColor
		If ColorDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
			' Cancel was clicked
			Me.Cursor = Nothing
			Exit Sub
		Else
			Me.Cursor = Cursors.WaitCursor
		End If

		myColor = ColorDialog1.Color

		strString1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
		strString2 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

		If File.Exists(strString1) = False Then
			MsgBox(strString1 & " not found")
			Me.Cursor = Nothing
			Exit Sub
		End If
		If File.Exists(strString2) = True Then
			File.Delete(strString2)
		End If

		objStreamIN = File.OpenRead(strString1)
		objStreamOUT = File.OpenWrite(strString2)

		objStreamReader = New StreamReader(objStreamIN)
		objStreamWriter = New StreamWriter(objStreamOUT)

		Do Until strLine = "#END_MAIN"
			inLine = objStreamReader.ReadLine()
			strLine = DeCrypt(inLine, "skywalker")
			If strLine = "#LAY_" & lyrName & "_LABEL_SHADOWCOLOR" Then
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				'color 32 65 223
				strText = "SHADOWCOLOR " & myColor.R & " " & myColor.G & " " & myColor.B
				inLine = Crypt(strText, "skywalker")
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
				inLine = objStreamReader.ReadLine()
			Else
				objStreamWriter.Write(inLine)
				objStreamWriter.WriteLine()
			End If

			myCount = myCount + 1
			If myCount > 500000 Then
				MsgBox("500000 line limit reached")
				Exit Do
			End If

		Loop
		objStreamReader.Close()
		objStreamWriter.Close()

		File.Delete(strString1)
		File.Move(strString2, strString1)

		' The shadow swatch takes the new color only after tmp2 has replaced tmp1, matching the
		' order used by the other color handlers.
		panelLyrLabelShadowColor.BackColor = myColor
		Me.m_isChanges = True
		Me.Cursor = Nothing
	End Sub


End Class
