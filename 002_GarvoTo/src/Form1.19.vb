Option Compare Text

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.io
Imports ms1138
Imports System.text
Imports System.IO.ErrorEventArgs
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.ComponentModel.MarshalByValueComponent

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region " Public Functions "

    'use for all selects
    Public Function DoPolygonsIntersect(ByVal inCPoly1 As CPolygon, ByVal inCPoly2 As CPolygon) As Boolean
        Dim intPCount1 As Integer
        Dim intPCount2 As Integer

        ' Only the first part of each polygon is tested; further parts are never read.
        Dim inCPart1 As CPart = inCPoly1.Item(1) 'Warning!!! VB6 indexed property 
        Dim inCPart2 As CPart = inCPoly2.Item(1) 'Warning!!! VB6 indexed property 

        'if one of the points from one polygon is inside the other
        'they overlap
        Call SetRealPolyPoints(inCPoly2)
        Dim inCPoint1 As CPoint
        For intPCount1 = 1 To inCPart1.Count
            inCPoint1 = inCPart1.Item(intPCount1) 'Warning!!! VB6 indexed property 
            ' SetRealPolyPoints fills g_TryRealPolyPoints_WORLD, so it must be reloaded with the
            ' other polygon before the second loop tests its points.
            If PointInPolygon_NODES_1138(inCPoint1, g_TryRealPolyPoints_WORLD) = True Then
                Return True
            End If
        Next
        Call SetRealPolyPoints(inCPoly1)
        Dim inCPoint2 As CPoint
        For intPCount2 = 1 To inCPart2.Count
            inCPoint2 = inCPart2.Item(intPCount2) 'Warning!!! VB6 indexed property 
            If PointInPolygon_NODES_1138(inCPoint2, g_TryRealPolyPoints_WORLD) = True Then
                Return True
            End If
        Next


    End Function

#End Region
#Region " Timer "
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick

        txtNotice.Visible = True

        g_intTextTimer = g_intTextTimer + 1

        ' The count resets to zero here, so the notice hides on the fifth tick and the next run
        ' starts again from one.
        If g_intTextTimer > 4 Then 'FOR ABOUT 30 SECONDS
            m_isHyperText = False
            g_intTextTimer = 0
            Timer5.Enabled = False
            txtNotice.Visible = False
            m_strHyperText1 = ""
            m_strHyperText2 = ""
            m_strHyperText3 = ""
            m_strHyperText4 = ""
        End If

    End Sub
    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick
        Dim strMode As String
        Dim strZoom As String

        ' Mode and zoom are saved and put back after the redraw, but the extent and XY cleared
        ' below stay cleared.
        strMode = GIS.IG88_Mode
        strZoom = GIS.IG88_Zoom

        GIS.IG88_Mode = "browse"
        GIS.IG88_Extent = ""
        GIS.IG88_XY = ""
        GIS.IG88_Zoom = "1"

        loadMap()

        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
        panelArea.Visible = False

        ' Disabling the timer here makes this a one-shot reload.
        Timer6.Enabled = False
    End Sub
#End Region
#Region " Menu Buttons "
    Private Sub btnOwner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOwner.Click
        ' The selected tab uses the reddish colour and the others the grey one, and the Lot,
        ' Building and All handlers repeat this scheme.
        btnOwner.BackColor = Color.FromArgb(217, 190, 183)
        btnBuilding.BackColor = Color.FromArgb(221, 223, 230)
        btnLot.BackColor = Color.FromArgb(221, 223, 230)
        btnAll.BackColor = Color.FromArgb(221, 223, 230)

        panelMoreInfo.Visible = True
        txtOWNER.Visible = True
        txtOWNER.BringToFront()

    End Sub
    Private Sub btnBuilding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuilding.Click
        btnBuilding.BackColor = Color.FromArgb(217, 190, 183)
        btnOwner.BackColor = Color.FromArgb(221, 223, 230)
        btnLot.BackColor = Color.FromArgb(221, 223, 230)
        btnAll.BackColor = Color.FromArgb(221, 223, 230)

        panelMoreInfo.Visible = True
        txtBUILDING.Visible = True
        txtBUILDING.BringToFront()

    End Sub
    Private Sub btnLot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLot.Click
        btnLot.BackColor = Color.FromArgb(217, 190, 183)
        btnOwner.BackColor = Color.FromArgb(221, 223, 230)
        btnBuilding.BackColor = Color.FromArgb(221, 223, 230)
        btnAll.BackColor = Color.FromArgb(221, 223, 230)

        panelMoreInfo.Visible = True
        txtLOT.Visible = True
        txtLOT.BringToFront()


    End Sub
    'TRANSLATE
    Private Sub SetTranslateInfo()
        'THIS SUB PUTS THE FIELD NAMES INTO THE TRANSLATION ARRAYS
        'CURRENT NUMBER OF FIELDS INITIALIZED HERE AS EACH
        'G_INRECORD IS SEPARATED AGAINST EACH ARRAY BY THE : CHARACTER

        On Error Resume Next
        Dim i As Integer 'COUNTER
        Dim strLookupPath As String

        strLookupPath = g_DataPath & "Lookup\"

        ' Each array starts with one slot, and index 0 is never filled. Entries start at 1, and
        ' TranslateInfo loops from 1 for this reason.
        ReDim O_OWNER(0)
        ReDim O_BUILDING(0)
        ReDim O_LOT(0)

        ReDim T_OWNER(0)
        ReDim T_BUILDING(0)
        ReDim T_LOT(0)

        'DEFINE AN ADO RECORDSET
        Dim objAdo_da As OdbcDataAdapter
        Dim objDS As DataSet
        Dim adoRS As ADODB.Recordset
        Dim adoCN As ADODB.Connection
        Dim strTABLE As String
        Dim strSQL As String

        'instantiate an Adapter to bring in my data
        objAdo_da = New OdbcDataAdapter

        'instantiate a Dataset to hold my data
        objDS = New DataSet
        adoCN = New ADODB.Connection 'Connection
        adoRS = New ADODB.Recordset

        'PUT THE OWNER RECORDS INTO AN ARRAY
        strTABLE = "OWNER.csv"

        'NOTE: try using the new Microsoft ACE OLEDB 12.0 instaed of the Jet Provider:
        'http://www.microsoft.com/downloads/details.aspx?familyid=7554F536-8C28-4598-9B72-EF94E038C891&displaylang=en


        '        http://www.microsoft.com/downloads/details.aspx?FamilyId=94BB6E34-D890-4932-81A5-5B50C657DE08&displaylang=en
        'Add Reference: "Program Files\Common Files\System\ADO\msadox.dll

        strSQL = "SELECT * FROM " & strTABLE

        ' Open the destination recordset using a CSV text connection
        Err.Clear()
        adoCN.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strLookupPath &
           ";Extended Properties=Text")

        ' Open a recordset and put the data to it
        adoRS.Open(strSQL, adoCN, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        If Err.Number <> 0 Then MsgBox("Unable to open " & strLookupPath & strTABLE & ": " & Err.Description)

        'GOING THRU ADO WITH ALL 2000 LINES WILL TAKE FOREVER
        If Not adoRS.BOF Then  'IF RECORD FOUND
            While Not adoRS.EOF
                'increment counter
                i = i + 1

                ' Reading stops after 100 rows or at the first row with an empty first column, so
                ' at most 100 pairs load and each array reaches a length of at most 101.
                If i > 100 OrElse adoRS.Fields(0).Value = "" Then
                    Exit While
                End If

                'INCREMENT THE ARRAY
                ReDim Preserve O_OWNER(O_OWNER.Length)
                ' Both arrays grow together, so O_OWNER(n) holds the field name and T_OWNER(n) its
                ' display name for the same n.
                ReDim Preserve T_OWNER(T_OWNER.Length)

                'ASSIGN THE KEYNAME TO THE KEY ARRAY, IN RECORD
                O_OWNER(O_OWNER.Length - 1) = adoRS.Fields(0).Value
                T_OWNER(T_OWNER.Length - 1) = adoRS.Fields(1).Value
                adoRS.MoveNext()

            End While
        End If

        ' The same connection and recordset objects are reused for every file, so each must be
        ' closed before the next Open.
        adoRS.Close()
        adoCN.Close()

        'BUILDING
        strTABLE = "BUILDING.csv"
        strSQL = "SELECT * FROM " & strTABLE
        Err.Clear()
        adoCN.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strLookupPath & ";Extended Properties=Text")
        adoRS.Open(strSQL, adoCN, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        If Err.Number <> 0 Then MsgBox("Unable to open " & strLookupPath & strTABLE & ": " & Err.Description)

        'GOING THRU ADO WITH ALL 2000 LINES WILL TAKE FOREVER
        i = 0
        If Not adoRS.BOF Then  'IF RECORD FOUND
            While Not adoRS.EOF
                'increment counter
                i = i + 1

                If i > 100 OrElse adoRS.Fields(0).Value = "" Then
                    Exit While
                End If

                'INCREMENT THE ARRAY
                ReDim Preserve O_BUILDING(O_BUILDING.Length)
                ReDim Preserve T_BUILDING(T_BUILDING.Length)

                'ASSIGN THE KEYNAME TO THE KEY ARRAY, IN RECORD
                O_BUILDING(O_BUILDING.Length - 1) = adoRS.Fields(0).Value
                T_BUILDING(T_BUILDING.Length - 1) = adoRS.Fields(1).Value
                adoRS.MoveNext()

            End While
        End If
        adoRS.Close()
        adoCN.Close()

        'LOT
        strTABLE = "LOT.csv"
        strSQL = "SELECT * FROM " & strTABLE
        Err.Clear()
        adoCN.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strLookupPath & ";Extended Properties=Text")
        adoRS.Open(strSQL, adoCN, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        If Err.Number <> 0 Then MsgBox("Unable to open " & strLookupPath & strTABLE & ": " & Err.Description)

        'GOING THRU ADO WITH ALL 2000 LINES WILL TAKE FOREVER
        i = 0
        If Not adoRS.BOF Then  'IF RECORD FOUND
            While Not adoRS.EOF
                'increment counter
                i = i + 1

                If i > 100 OrElse adoRS.Fields(0).Value = "" Then
                    Exit While
                End If

                'INCREMENT THE ARRAY
                ReDim Preserve O_LOT(O_LOT.Length)
                ReDim Preserve T_LOT(T_LOT.Length)

                'ASSIGN THE KEYNAME TO THE KEY ARRAY, IN RECORD
                O_LOT(O_LOT.Length - 1) = adoRS.Fields(0).Value
                T_LOT(T_LOT.Length - 1) = adoRS.Fields(1).Value
                adoRS.MoveNext()

            End While
        End If

        objDS.Dispose()
        objAdo_da.Dispose()

        objDS = Nothing
        objAdo_da = Nothing

        adoRS.Close()
        adoCN.Close()

        adoCN = Nothing
        adoRS = Nothing

    End Sub

    ''' <summary>
    ''' Output lines appear in translation-table order, not in the order of strData. Lines whose
    ''' field name is not in a table are left out.
    ''' </summary>
    Public Sub TranslateInfo(ByVal strData As String)
        'ADDED THIS TO SUPPORT TRANSLATION TABLES AND CUSTOMERS WHO WANT FIELD NAMES TRANSLATED
        'BUT MUST SKIP CERTAIN Fields OR aliAS Field names
        'SO INSTEAD OF USING THE OLD METHOD OF T_OWNER(MASTERKEY)

        On Error Resume Next
        'SET LOCAL STRINGS

        Dim strInData As String = strData
        Dim G_INTYPE() As String
        Dim strData1 As String
        Dim xx As Integer 'COUNTER
        Dim l2 As Integer 'COUNTER
        Dim l3 As Integer 'COUNTER
        Dim cx As Integer 'COUNTER

        'separate string into input array
        G_INTYPE = strInData.Split(vbCr)
        'refresh the screen info
        txtOWNER.Clear()
        txtBUILDING.Clear()
        txtLOT.Clear()
        'OWNER INFO
        'LOOP THROUGH OWNER STRINGS, WITHIN OUTPUTS
        For cx = 1 To O_OWNER.Length - 1
            ' Splitting on vbCr leaves a leading vbLf on lines after a CRLF. The trimmed lines are
            ' written back into G_INTYPE, and the building and lot loops depend on that because
            ' they do not trim themselves.
            For xx = 0 To G_INTYPE.Length - 1
                'NOW TEST EACH LINE AGAINST THE DESIRED REPLACEMENT
                G_INTYPE(xx) = G_INTYPE(xx).TrimStart(vbLf)

                'IF LINE STARTS WITH A FIELD VALUE THEN
                If G_INTYPE(xx).StartsWith(O_OWNER(cx) & ":") Then

                    'SEPARATE OUT THE " : " COLON, AND TEST VALUE
                    strData1 = G_INTYPE(xx)
                    ' String.Replace changes every occurrence in the line, not only the prefix.
                    ' For example, "OWN:1" with T_OWNER "Owner" becomes "Owner:1".
                    strData1 = strData1.Replace(O_OWNER(cx) & ":", T_OWNER(cx) & ":")

                    'NOW PUT IT IN TEXTBOX
                    txtOWNER.AppendText(strData1 & vbCrLf)
                End If
            Next xx

        Next cx
        'NOW BUILDING INFO
        'LOOP THROUGH FIELD STRINGS, WITHIN OUTPUTS
        For cx = 1 To O_BUILDING.Length - 1
            For l2 = 0 To G_INTYPE.Length - 1
                'NOW TEST EACH LINE AGAINST THE DESIRED REPLACEMENT
                If G_INTYPE(l2).StartsWith(O_BUILDING(cx) & ":") Then

                    'SEPARATE OUT THE " : " COLON, AND TEST VALUE
                    strData1 = G_INTYPE(l2)
                    strData1 = strData1.Replace(O_BUILDING(cx) & ":", T_BUILDING(cx) & ":")

                    txtBUILDING.AppendText(strData1 & vbCrLf)

                End If
            Next l2
        Next cx
        'NOW LOT INFO
        'LOOP THROUGH FIELD STRINGS, WITHIN OUTPUTS
        For cx = 1 To O_LOT.Length - 1
            For l3 = 0 To G_INTYPE.Length - 1
                'NOW TEST EACH LINE AGAINST THE DESIRED REPLACEMENT
                If G_INTYPE(l3).StartsWith(O_LOT(cx) & ":") Then

                    'SEPARATE OUT THE " : " COLON, AND TEST VALUE
                    strData1 = G_INTYPE(l3)
                    strData1 = strData1.Replace(O_LOT(cx) & ":", T_LOT(cx) & ":")

                    txtLOT.AppendText(strData1 & vbCrLf)

                End If
            Next l3
        Next cx
        'END OF LOOP THROUGH FIELD STRINGS, WITHIN OUTPUTS

    End Sub


#End Region
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        panelMoreInfo.Visible = False
        btnAll.BackColor = Color.FromArgb(217, 190, 183)
        btnOwner.BackColor = Color.FromArgb(221, 223, 230)
        btnBuilding.BackColor = Color.FromArgb(221, 223, 230)
        btnLot.BackColor = Color.FromArgb(221, 223, 230)

    End Sub

    Private Sub btnLyrSetMinScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLyrSetMinScale.Click
        Dim strNewScale As String
        Dim strXY As String
        Dim strMode As String
        Dim strZoom As String

        strNewScale = cboSetScale.Text
        If strNewScale = "" Then
            MsgBox("Scale must be greater than 0.")
            Exit Sub
        End If

        If Not IsNumeric(strNewScale) Then
            MsgBox("Scale must be numeric.")
            Exit Sub
        End If

        ' This only runs after IsNumeric has passed, so CDbl gets a parsable value.
        If CDbl(strNewScale) <= 0 Then
            MsgBox("Scale must be greater than 0.")
            Exit Sub
        End If


        strXY = NewMapScale(strNewScale, m_EXT_xMin, m_EXT_xMax, m_EXT_yMin, m_EXT_yMax)

        strMode = GIS.IG88_Mode
        strZoom = GIS.IG88_Zoom

        GIS.IG88_Mode = "browse"
        GIS.IG88_Extent = strXY
        ' The extent is set with zoom "0", and then the view is re-centred on the picture box.
        GIS.IG88_Zoom = "0"

        GIS.IG88_Mode = "browse"
        ' Width / 2 is a Double division, so an 801x600 box gives "400.5+300".
        GIS.IG88_XY = (PB1.Width / 2) & "+" & (PB1.Height / 2)
        GIS.IG88_Zoom = "0"

        loadMap()

        ' Only mode and zoom are restored. The new extent and XY stay in place for later redraws.
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom

    End Sub
    Private Sub ToggleScalebar(ByVal gisFileName As String, ByVal intStatus As Integer)
        'IF intStatus IS SET TO ZERO, IT MEANS TURN THE PANELS OFF
        Dim strFileName As String 'GIS File
        Dim strTempFile As String
        Dim fsINFILE As FileStream
        Dim fsOUTFILE As FileStream
        Dim srTextFile As StreamReader
        Dim swTextFile As StreamWriter
        Dim strLine1 As String
        Dim x As Long 'COUNTER
        Dim strLine2 As String

        strFileName = g_ProjectPath & gisFileName & ".gis"
        strTempFile = g_ProjectPath & gisFileName & "_tmp.gis"

        If Not File.Exists(strFileName) Then
            MsgBox(strFileName & " not found")
            Cursor = Nothing
            Exit Sub
        End If

        Dim strLine3 As String
        ' Zero or a negative status writes OFF, and any positive value writes EMBED.
        If intStatus < 1 Then strLine3 = "OFF" Else strLine3 = "EMBED"

        'IF TEMP FILE EXISTS THEN DELETE IT, LEAVE ORIGINAL
        If File.Exists(strTempFile) Then
            ' File.OpenWrite does not truncate, so a leftover temp file must be removed first or
            ' its old tail would remain after the new content.
            File.Delete(strTempFile)
        End If

        fsINFILE = File.OpenRead(strFileName)
        fsOUTFILE = File.OpenWrite(strTempFile)
        srTextFile = New StreamReader(fsINFILE)
        swTextFile = New StreamWriter(fsOUTFILE)

        'COPY THE FILE, UP TO THE #SCALEBAR LINE
        Do While strLine1 <> "#END_MAIN"
            strLine2 = srTextFile.ReadLine()
            strLine1 = DeCrypt(strLine2, "skywalker")
            ' The marker line is kept and a fresh encrypted STATUS line follows it. The next line
            ' read is the old status, and it is dropped because the loop reads again before
            ' writing.
            If strLine1 = "#INTER_SB_STATUS" Then
                swTextFile.Write(strLine2)
                swTextFile.WriteLine()
                strLine2 = Crypt("STATUS " & strLine3, "skywalker")
                swTextFile.Write(strLine2)
                swTextFile.WriteLine()
                'AND NOW ALSO READ IN THE NEXT LINE
                strLine2 = srTextFile.ReadLine()
            Else
                swTextFile.Write(strLine2)
                swTextFile.WriteLine()
            End If

            'safety net
            x = x + 1
            ' This cap ends the loop when #END_MAIN is never reached.
            If x > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        ' Both streams must be closed before the delete and move, because open handles would block
        ' them.
        srTextFile.Close()
        swTextFile.Close()
        'NOW DELETE THE ORIGINAL GIS AND RENAME TEMP
        File.Delete(strFileName)
        File.Move(strTempFile, strFileName)

        End Sub
        'NOTE: THE LEGEND SUBROUTINE IS DIFFERENT FOR 2003
        Private Sub ToggleLegend(ByVal gisFileName As String, ByVal intStatus As Integer)
            Dim strFileName As String
            Dim strTempFile As String
            Dim fsINFILE As FileStream
            Dim fsOUTFILE As FileStream
            Dim srTextFile As StreamReader
            Dim swTextFile As StreamWriter
            Dim strLine1 As String
            Dim x As Long

            strFileName = g_ProjectPath & gisFileName & ".gis"
            strTempFile = g_ProjectPath & gisFileName & "_tmp.gis"

            If Not File.Exists(strFileName) Then
                MsgBox(strFileName & " not found")
                Cursor = Nothing
                Exit Sub
            End If

            Dim strLine2 As String
            Dim strLine3 As String

            ' The legend uses ON where the scale bar uses EMBED.
            If intStatus < 1 Then strLine3 = "OFF" Else strLine3 = "ON"

            'IF TEMP FILE EXISTS THEN DELETE IT, LEAVE ORIGINAL
            If File.Exists(strTempFile) Then
                File.Delete(strTempFile)
            End If

            fsINFILE = File.OpenRead(strFileName)
            fsOUTFILE = File.OpenWrite(strTempFile)
            srTextFile = New StreamReader(fsINFILE)
            swTextFile = New StreamWriter(fsOUTFILE)

            'COPY THE FILE, UP TO THE #CLASS_BEGIN_LEGEND LINE
            Do While strLine1 <> "#END_MAIN"
                strLine2 = srTextFile.ReadLine()
                strLine1 = DeCrypt(strLine2, "skywalker")
                ' The marker and the line right after it are copied unchanged, so the STATUS line
                ' is expected as the second line after the marker. That old line is read and
                ' dropped after the new one is written.
                If strLine1 = "#CLASS_BEGIN_LEGEND" Then
                    swTextFile.Write(strLine2)
                    swTextFile.WriteLine()
                    strLine2 = srTextFile.ReadLine()
                    swTextFile.Write(strLine2)
                    swTextFile.WriteLine()
                    'INSERT NEW LEGEND STRING... GET THE OLD LINE FOR POSITION...
                    strLine2 = Crypt("STATUS " & strLine3, "skywalker")
                    swTextFile.Write(strLine2)
                    swTextFile.WriteLine()

                    'AND NOW ALSO READ IN THE NEXT LINE
                    strLine2 = srTextFile.ReadLine()
                Else
                    swTextFile.Write(strLine2)
                    swTextFile.WriteLine()
                End If
                x = x + 1
                If x > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop

            ' Both streams must be closed before the delete and move, because open handles would
            ' block them.
            srTextFile.Close()
            swTextFile.Close()
            'NOW DELETE THE ORIGINAL GIS AND RENAME TEMP
            File.Delete(strFileName)
            File.Move(strTempFile, strFileName)

        End Sub

End Class
