' Produces a map image by running an external program in the style of a CGI GET request and reads
' the layer names from a map file. getMap joins the public fields and the caller's layer list into
' one query string and hands it to runExe, which passes it to the program in QUERY_STRING and
' collects its standard output. It then picks name=value lines out of that output, loads the named
' image into IG88_Img and deletes the image file. The returned image_ext is written back into
' IG88_Extent, so the next getMap call sends the updated extent. loadMapfile must run before
' getLayers, or getLayers returns Nothing.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Diagnostics
Public Class IG88
    ''' <summary>
    ''' Path of the executable that runExe starts.
    ''' </summary>
    Public IG88_Program As String
    Public IG88_Map As String
    Public IG88_Temp As String
    Public IG88_Output As String
    Public IG88_Template As String
    ''' <summary>
    ''' Sent as imgext and replaced by getMap whenever the output carries image_ext.
    ''' </summary>
    Public IG88_Extent As String
    Public IG88_XY As String
    Public IG88_Zoom As String
    Public IG88_Mode As String
    Public IG88_ZoomSize As String
    Public IG88_MapSize As String

    ''' <summary>
    ''' Holds a Bitmap copy of the last image, so it does not depend on the deleted file.
    ''' </summary>
    Public IG88_Img As System.Drawing.Image

    Public strSLAYER As String
    Public strQLAYER As String
    Public strQITEM As String
    Public strQSTRING As String
    Public strEXTRA As String
    Public strSelectionText As String
    Public strBufferText As String

    Private msImageFile As String
    ''' <summary>
    ''' Filled only by loadMapfile and handed out as is by getLayers.
    ''' </summary>
    Private msLayerNames As Collection

    Public Function getMap(ByVal activeLayerNames As Collection) As Boolean
        Dim strOption() As String
        Dim strName As String
        Dim strValue As String
        Dim lngCount As Integer
        Dim lngTokens As Integer
        Dim strLayers As String
        Dim strImageFile As String
        Dim strOutput() As String
        Dim strQuery As String
        Dim fsImage As FileStream
        ' Each name gets a trailing "+", so "roads" and "parcels" give "roads+parcels+". An empty
        ' collection leaves the list empty.
        For lngCount = 1 To activeLayerNames.Count
            strLayers = strLayers & activeLayerNames.Item(lngCount) & "+"
        Next lngCount

        strQuery = "map=" & IG88_Map
        strQuery = strQuery & "&map_web_template=" & IG88_Template
        strQuery = strQuery & "&map_web_imagepath=" & IG88_Temp
        strQuery = strQuery & "&imgext=" & IG88_Extent
        strQuery = strQuery & "&imgxy=" & IG88_XY
        strQuery = strQuery & "&zoomdir=" & IG88_Zoom
        strQuery = strQuery & "&zoomsize=" & IG88_ZoomSize
        strQuery = strQuery & "&mode=" & IG88_Mode
        strQuery = strQuery & "&layers=" & strLayers
        strQuery = strQuery & "&mapsize=" & IG88_MapSize
        strQuery = strQuery & strSelectionText
        strQuery = strQuery & strBufferText
        'sLayer, qLayer, qItem, qString, extra
        strQuery = strQuery & "&sLayer=" & strSLAYER
        strQuery = strQuery & "&qLayer=" & strQLAYER
        strQuery = strQuery & "&qItem=" & strQITEM
        strQuery = strQuery & "&qString=" & strQSTRING
        strQuery = strQuery & strEXTRA

        ' Puts selparcels at the front of the layer list, so "layers=roads+" becomes
        ' "layers=selparcels+roads+".
        strQuery = strQuery.Replace("layers=", "layers=selparcels+")

        ' The header text is removed, so only the output lines are left to parse.
        IG88_Output = Replace(runExe(IG88_Program, strQuery), "Content-type: text/html", "")
        strOutput = Split(IG88_Output, vbCrLf)
        For lngCount = 0 To strOutput.Length - 1
            If InStr(strOutput(lngCount), "=") Then
                ' Only the text before the first "=" and the text after it are used. Anything
                ' after a second "=" in the value is dropped.
                strOption = Split(strOutput(lngCount), "=")
                strName = strOption(0)
                strValue = strOption(1)
                ' Under Option Compare Text this name test ignores case.
                If strName = "image_file" Then strImageFile = strValue
                ' Spaces become "+" so the extent can go back into the next query, for example "0
                ' 0 100 100" becomes "0+0+100+100".
                If strName = "image_ext" Then IG88_Extent = Replace(strValue, " ", "+")
            End If
        Next lngCount
        If strImageFile <> "" Then
            msImageFile = IG88_Temp & strImageFile
            fsImage = New FileStream(msImageFile, FileMode.Open)
            ' The image is copied into a new Bitmap because an image read from a stream needs that
            ' stream to stay open. The copy is what lets the file be closed and deleted.
            Using imgStream As System.Drawing.Image = System.Drawing.Image.FromStream(fsImage)
                IG88_Img = New System.Drawing.Bitmap(imgStream)
            End Using
            fsImage.Close()
            Kill(msImageFile)
            getMap = True
        Else
            getMap = False
        End If
    End Function
    Public Function loadMapfile()
        Dim fsMapfile As FileStream
        Dim ByteArray() As Byte
        Dim lngCount As Integer
        Dim strLayer() As String
        Dim strLayerLine As String
        Dim strMapLines() As String
        Dim strTemp As String
        Dim colLayers As New Collection
        Dim utfString As New System.Text.UTF8Encoding(True)
        fsMapfile = File.OpenRead(IG88_Map)
        ' The buffer is sized to the whole file, so one Read normally returns all of it.
        ReDim ByteArray(fsMapfile.Length - 1)
        Dim intRead As Integer = fsMapfile.Read(ByteArray, 0, ByteArray.Length)
        Do While intRead > 0
            strTemp = strTemp & utfString.GetString(ByteArray, 0, intRead)
            intRead = fsMapfile.Read(ByteArray, 0, ByteArray.Length)
        Loop
        ' CRLF is turned into LF first, so a single split on LF handles both line-ending styles.
        strMapLines = Split(Replace(strTemp, vbCrLf, vbLf), vbLf)
        For lngCount = 0 To strMapLines.Length - 1
            strLayerLine = parseMapFileLine(strMapLines(lngCount))
            ' The test ignores case and matches "LAYER" anywhere in the line.
            If InStr(strLayerLine, "LAYER") Then
                ' The layer name is the second word of the next line, so `  NAME "roads"` becomes
                ' "NAME roads" and then "roads".
                strLayerLine = Replace(parseMapFileLine(strMapLines(lngCount + 1)), """", "")
                strLayer = Split(strLayerLine, " ")
                If strLayer.Length > 1 Then colLayers.Add(strLayer(1))
            End If
        Next lngCount
        fsMapfile.Close()
        msLayerNames = colLayers
    End Function
    Public Function getLayers() As Collection
        getLayers = msLayerNames
    End Function
    Private Function runExe(ByVal strExe As String, ByVal strQuery As String) As String
        Dim str As String
        Dim pRunExe As Process
        Dim strOutput As IO.StreamReader
        pRunExe = New Process
        pRunExe.StartInfo.FileName = strExe 'Point it to the exe
        pRunExe.StartInfo.UseShellExecute = False
        pRunExe.StartInfo.CreateNoWindow = True
        pRunExe.StartInfo.RedirectStandardOutput = True
        ' The program reads its request from these CGI variables, not from command-line arguments.
        pRunExe.StartInfo.EnvironmentVariables.Add("QUERY_STRING", strQuery)
        pRunExe.StartInfo.EnvironmentVariables.Add("REQUEST_METHOD", "GET")
        pRunExe.StartInfo.EnvironmentVariables.Add("SERVER_PROTOCOL", "HTTP")
        Try
            pRunExe.Start() 'Run the exe
        Catch ex As Exception
            pRunExe.Dispose()
            Throw
        End Try
        strOutput = pRunExe.StandardOutput
        ' Every line read gets vbCrLf added, and so does the final Nothing, which leaves a
        ' trailing blank line.
        Do
            str = strOutput.ReadLine
            runExe = runExe & str & vbCrLf
        Loop Until str Is Nothing
        ' All output is read before waiting, so the child cannot block on a full output pipe while
        ' this method waits for it to exit.
        pRunExe.WaitForExit()
        pRunExe.Dispose()
    End Function
    Private Function parseMapFileLine(ByVal strLine As String) As String
        ' Runs of spaces are cut down until none are left, so "a    b" becomes "a b". Tabs are
        ' left as they are.
        While InStr(strLine, "  ")
            strLine = Replace(strLine, "  ", " ")
        End While
        ' After collapsing, at most one leading space is left, and this removes it.
        If Mid$(strLine, 1, 1) = " " Then strLine = Replace(strLine, " ", "", 1, 1)
        parseMapFileLine = strLine
    End Function
End Class
