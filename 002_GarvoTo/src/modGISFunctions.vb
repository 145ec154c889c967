Option Compare Text
Option Strict Off
Option Explicit On
Imports GarvoTo.modPublic
Module modGISFunctions

	''' <summary>
	''' Returns the new extent as "minX+minY+maxX+maxY", or "ERROR". The requested scale divided by
	''' the constant below is the target length of the longer side. That side grows or shrinks
	''' equally at both ends and the other side by the same factor, so the aspect ratio is kept.
	''' Example: W = 1000, h = 500 and target 2000 give dblAdjust = 500 and scale = 0.5; X widens
	''' 500 on each side and Y widens 250, giving 2000 by 1000.
	''' </summary>
	Public Function NewMapScale(ByVal strNewScale As String, ByVal curXmin As Double, ByVal curXmax As Double, ByVal curYmin As Double, ByVal curYmax As Double) As String
		'Given the current map enveople and a requested new scale, this
		'function adjusts the enveople accordingly
		
	' Set up error handler
	On Error GoTo ErrorHandler
    Dim dblAdjust As Double
    Dim h As Double
    Dim W As Double
	Dim strMinX As String
	Dim strMinY As String
	Dim strMaxX As String
	Dim strMaxY As String
	Dim strDistortEW As String
	Dim scale As Double
    Dim strReply As String

    strReply = strNewScale

    W = curXmax - curXmin
    h = curYmax - curYmin

    If strReply = "" Then
        NewMapScale = "ERROR"
        Exit Function
    End If

    ' CDbl on non-numeric text raises before IsNumeric is reached, and the handler turns that into
    ' "ERROR" as well.
    If CDbl(strReply) <= 0 Then
        NewMapScale = "ERROR"
        Exit Function
    End If

    If Not IsNumeric(strReply) Then
        NewMapScale = "ERROR"
        Exit Function
    End If

    '****CONVERT SCALE TO INCHES IN REALITY***************************
    strReply = CStr(CDbl(strReply) / 0.130548302870630181111)

    If W = 0 And h = 0 Then
        NewMapScale = "ERROR"
        Exit Function
    End If

    ' When W equals h the height branch is taken; both branches give the same extent in that case.
    If W > h Then
        If CDbl(strReply) > W Then
            'OK now calculate the ENEW amount for East and==============
			'West Borders, then add for their full population

			dblAdjust = (CDbl(strReply) - W) / 2
            'OK now calculate the scale factor here== using either w or h works
			scale = dblAdjust / W
			'Now add back the new stuff for the EW
			strDistortEW = CStr(dblAdjust)

			'NOW CLACULATE AND OUTPUT STRINGS
			strMinX = CStr(curXmin - dblAdjust)
			strMaxX = CStr(curXmax + dblAdjust)
			strMinY = CStr(curYmin - (scale * h))
			strMaxY = CStr(curYmax + (scale * h))
        Else
            'OK now calculate the ENEW amount for East and==============
            'West Borders, then add for their full population

            dblAdjust = (W - CDbl(strReply)) / 2

            'OK now calculate the scale factor here== using either w or h works
            scale = dblAdjust / W
            'Now add back the new stuff for the EW
            strDistortEW = CStr(dblAdjust)

            'NOW CLACULATE AND OUTPUT STRINGS
            strMinX = CStr(curXmin + dblAdjust)
            strMaxX = CStr(curXmax - dblAdjust)
            strMinY = CStr(curYmin + (scale * h))
            strMaxY = CStr(curYmax - (scale * h))
        End If
        'First find out if the adjustment is positive or negative & act accordingly
	Else
		'==================================
		'NOW FOR THE MORE COMMON CASE OF ENEW GREATER============
		'==================================
        If CDbl(strReply) > h Then
            'OK now calculate the ENEW amount for east and==============
            'West Borders, then add for their full population

            dblAdjust = (CDbl(strReply) - h) / 2

            'OK now calculate the scale factor here== using either w or h works
            scale = dblAdjust / h
            'Now add back the new stuff for the EW
            strDistortEW = CStr(dblAdjust)

            'NOW CLACULATE AND OUTPUT STRINGS
            strMinX = CStr(curXmin - (scale * W))
            strMaxX = CStr(curXmax + (scale * W))
            strMinY = CStr(curYmin - dblAdjust)
            strMaxY = CStr(curYmax + dblAdjust)
        Else
            'OK now calculate the ENEW amount for east and==============
            'West Borders, then add for their full population

            dblAdjust = (h - CDbl(strReply)) / 2

            'OK now calculate the scale factor here== using either w or h works
            scale = dblAdjust / h
            'Now add back the new stuff for the EW
            strDistortEW = CStr(dblAdjust)

            'NOW CLACULATE AND OUTPUT STRINGS
            strMinX = CStr(curXmin + (scale * W))
            strMaxX = CStr(curXmax - (scale * W))
            strMinY = CStr(curYmin + dblAdjust)
            strMaxY = CStr(curYmax - dblAdjust)
        End If
    End If
    ' CStr follows the current culture, so a comma may appear as the decimal separator; "+" is
    ' only the field separator.
    NewMapScale = strMinX & "+" & strMinY & "+" & strMaxX & "+" & strMaxY

    Exit Function

ErrorHandler:
            NewMapScale = "ERROR"
            Exit Function
	End Function

	''' <summary>
	''' Redraws the map of the open main window (Form1.loadMap), for callers that name the module.
	''' </summary>
	Public Sub loadMap()
		Dim frm As System.Windows.Forms.Form
		For Each frm In System.Windows.Forms.Application.OpenForms
			If TypeOf frm Is Form1 Then
				CType(frm, Form1).loadMap()
				Exit Sub
			End If
		Next
	End Sub
End Module
