Option Compare Text
Imports Microsoft.Win32
Imports ADODB
Imports GarvoTo.modShapeFile
Imports GarvoTo.modRasterSupport
Imports GarvoTo.modGDI
Imports GarvoTo.modClassSupport
Imports System.IO
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb

Module modDataAccess

    ''' <summary>
    ''' Returns the column names of a layer's own attribute table, upper-cased and in table order.
    ''' The table name comes from the map's .gis file through readGis under the key
    ''' "#LAY_&lt;layer&gt;_DATA"; for example a stored value "DATA roads" leads to g_DataPath &amp;
    ''' "roads.dbf". Names are read from a temporary copy of that table rather than from the file
    ''' itself. On any error a message box names the layer and the names gathered so far are
    ''' returned, so callers always receive a Collection, possibly empty.
    ''' </summary>
    Function GetFieldNames(ByVal strMap As String, ByVal strLayer As String) As Collection
        On Error GoTo ErrHandler
        Dim cnADO As ADODB.Connection, i As Integer, strField As String
        Dim thisCollection As New Collection, strConnType As String
        Dim strTempFileFullPath As String, strDT As String
        Dim displayADO As ADODB.Recordset, strConnectionString As String
        Dim strSQL As String, TempFile As String
        Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet

        ' The copy is always made under this one fixed name in g_TempPath, so only one copy exists
        ' at a time and each call replaces the one before.
        TempFile = "zywy4y33.dbf"

        Adapter = New Odbc.OdbcDataAdapter
        ds = New DataSet

        ' File.Copy below is called without the overwrite flag and would throw if a copy from an
        ' earlier call were still present, so any such copy is removed first.
        If File.Exists(g_TempPath & TempFile) Then File.Delete(g_TempPath & TempFile)
        ' g_ProjectPath must end with a path separator, since the map name and ".gis" are appended
        ' to it directly. When the key is missing, readGis returns Nothing and the Replace below
        ' raises, which sends control to ErrHandler.
        strDT = readGis(g_ProjectPath & strMap & ".gis", "#LAY_" & strLayer & "_DATA")
        ' The stored value carries a "DATA " prefix; removing it leaves the bare table name
        ' without extension. String.Replace is case-sensitive even under Option Compare Text, so
        ' only that exact prefix is removed.
        strDT = strDT.Replace("DATA ", "")
        ' The query runs against this copy in the temp folder, so the provider connection never
        ' opens the file under g_DataPath. g_DataPath, like g_TempPath, must end with a separator.
        File.Copy(g_DataPath & strDT & ".dbf", g_TempPath & TempFile)
        strTempFileFullPath = g_TempPath
        strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strTempFileFullPath & ";InternetTimeout=300000;Transact Updates=False"

        strSQL = "SELECT * FROM " & TempFile
        cnADO = New ADODB.Connection
        displayADO = New ADODB.Recordset

        ' The Jet OLE DB provider with the dBASE IV extended property treats the Data Source
        ' folder as the database and each .dbf in it as a table, which is why the folder is passed
        ' here and the file name appears as the table in the SQL.
        cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & g_TempPath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
        ' A forward-only, read-only recordset is enough because only the Fields collection is
        ' read, never the rows themselves.
        displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        ' Field order follows the table's column order; each name is upper-cased so all callers
        ' see one consistent form.
        For i = 0 To displayADO.Fields.Count - 1
            thisCollection.Add(UCase(displayADO.Fields(i).Name.ToString))
        Next i
        ' Closing the recordset and connection before the delete releases the provider's hold on
        ' the copy, so File.Delete can remove it.
        displayADO.Close()
        cnADO.Close()
        If File.Exists(g_TempPath & TempFile) Then File.Delete(g_TempPath & TempFile)

        Return thisCollection

' Reached only through On Error, since the normal path has already returned above.
ErrHandler:

        MsgBox("Error reading field names for layer: " & strLayer)
        Return thisCollection

    End Function

    ''' <summary>
    ''' Lists the column names of up to two join tables configured for a layer: join 1 first, each
    ''' name prefixed "*", then join 2 with "**". For each join the .gis file supplies a join-field
    ''' setting (the join is skipped when it reads "NONE"), a file path and a file field. The file's
    ''' suffix picks how names are read: the header line split on commas for csv, on tabs for txt,
    ''' or the dBASE field list for dbf. GetJoinedRow_FieldsANDValues uses the same prefixes, so
    ''' names listed here line up with its "NAME: value" entries.
    ''' </summary>
    Function GetJoinedFieldNames(ByVal strMap As String, ByVal strLayer As String) As Collection
        ' This handler covers the two initial readGis calls: a missing key yields Nothing, Remove
        ' then raises, and the function shows a message and returns an empty collection.
        On Error GoTo ErrHandler

        Dim thisCollection As New Collection
        Dim strTable As String, strField As String, strJoin As String
        Dim strFoxProConnString As String
        Dim strSQL As String

        Dim strFile As String, strConnType As String, strTempFileFullPath As String
        Dim thisFileInfo As FileInfo, strFileName As String, strFileExtension As String
        Dim strFilePath As String, fs As FileStream, sr As StreamReader, dr As OleDbDataReader
        Dim strFileLine As String, strFileSubLine As String, strParam As String
        Dim lngLoop As Integer
        Dim command As OleDbCommand, displayADO As ADODB.Recordset
        Dim recDS As OleDbDataAdapter, recRS As DataSet
        Dim strConnectionString As String, strFoxProSQL As String
        Dim cnADO As ADODB.Connection
        Dim i As Integer
        Dim h As String, strData As String

        Dim strLayerName As String
        Dim strGIS As String, strJNFILE1 As String, strJNFLD1 As String
        Dim strJNFILE2 As String, strJNFLD2 As String

        strLayerName = strLayer
        strGIS = strMap

        ' Each stored join setting has one leading character before its value, which Remove(0, 1)
        ' drops. An empty stored value makes Remove throw and ends the function through
        ' ErrHandler.
        strJNFLD1 = readGis(g_ProjectPath & strGIS & ".gis", "#LAY_" & strLayerName & "_JNFLD")
        strJNFLD1 = strJNFLD1.Remove(0, 1)
        strJNFLD2 = readGis(g_ProjectPath & strGIS & ".gis", "#LAY_" & strLayerName & "_JNFLD2")
        strJNFLD2 = strJNFLD2.Remove(0, 1)

        ' From here on, a failure while reading join 1 skips the rest of join 1 and continues with
        ' join 2, so one unreadable join file does not hide the other join's names.
        On Error GoTo SecondJoin

        ' Under Option Compare Text this test ignores case, so "none" also disables the join.
        If strJNFLD1 <> "NONE" Then

            strJNFILE1 = readGis(g_ProjectPath & strGIS & ".gis", "#LAY_" & strLayerName & "_JNFL")
            strJNFILE1 = strJNFILE1.Remove(0, 1)
            ' Paths stored relative as "..\Data\Tables\" are resolved against the per-user
            ' application data folder when g_UseUserDir is above zero, otherwise against the
            ' program's startup folder. Example: "..\Data\Tables\owners.dbf" with g_UseUserDir = 0
            ' becomes Application.StartupPath & "\Data\Tables\owners.dbf". StartsWith and Replace
            ' here are case-sensitive.
            If strJNFILE1.StartsWith("..\Data\Tables\") = True Then
                If g_UseUserDir > 0 Then
                    strJNFILE1 = strJNFILE1.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
                Else
                    strJNFILE1 = strJNFILE1.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
                End If
            End If
            ' A missing join-file-field key also raises here, through Remove on Nothing, and sends
            ' control to SecondJoin.
            strJNFLD1 = readGis(g_ProjectPath & strGIS & ".gis", "#LAY_" & strLayerName & "_JNFLFLD")
            strJNFLD1 = strJNFLD1.Remove(0, 1)

            strFile = strJNFILE1
            strFileExtension = strJNFILE1
            ' The connection type comes from the end of the path, matched case-sensitively by
            ' EndsWith; a suffix matching none of the three leaves strConnType empty and the
            ' Select below adds nothing for this join.
            If strFileExtension.EndsWith("csv") = True Then strConnType = "csv"
            If strFileExtension.EndsWith("txt") = True Then strConnType = "txt"
            If strFileExtension.EndsWith("dbf") = True Then strConnType = "dbf"
            ' FileInfo splits the path: Directory gives the folder used as the dBASE data source,
            ' and Name with its extension removed gives the table name. Example:
            ' "C:\Data\Tables\owners.dbf" gives folder "C:\Data\Tables" and table "owners".
            thisFileInfo = New FileInfo(strFile)
            strFilePath = thisFileInfo.Directory.ToString
            strFileName = thisFileInfo.Name
            strTable = thisFileInfo.Name.Replace(thisFileInfo.Extension, "")

            Select Case strConnType
                Case "csv"
                    ' Only the header line is read and the stream is closed straight after, so the
                    ' join file is not held open.
                    fs = File.OpenRead(strFile)
                    sr = New StreamReader(fs)
                    strFileSubLine = sr.ReadLine()
                    sr.Close()
                    strFileLine = strFileSubLine
                    ' Each pass takes the text before the first comma as one column name and keeps
                    ' the rest. Example: "id,name,zone" adds "*ID" and "*NAME" in the loop, and
                    ' the remaining "zone" is added after it as "*ZONE". No CSV quoting is parsed,
                    ' so quote characters around names stay part of the name.
                    While strFileLine.IndexOf(",") > -1
                        strParam = strFileLine.Substring(0, strFileLine.IndexOf(","))
                        strFileLine = strFileLine.Substring(strFileLine.IndexOf(",") + 1, strFileLine.Length - strFileLine.IndexOf(",") - 1)
                        thisCollection.Add("*" & UCase(strParam))
                    End While
                    ' The text after the last comma, or the whole line when it has no comma, is
                    ' the final column name.
                    thisCollection.Add("*" & UCase(strFileLine))
                Case "txt"
                    fs = File.OpenRead(strFile)
                    sr = New StreamReader(fs)
                    strFileSubLine = sr.ReadLine()
                    sr.Close()
                    strFileLine = strFileSubLine
                    ' Same splitting as the csv case but on tab characters, matching the
                    ' tab-delimited layout the txt readers in this module declare in schema.ini.
                    While strFileLine.IndexOf(vbTab) > -1
                        strParam = strFileLine.Substring(0, strFileLine.IndexOf(vbTab))
                        strFileLine = strFileLine.Substring(strFileLine.IndexOf(vbTab) + 1, strFileLine.Length - strFileLine.IndexOf(vbTab) - 1)
                        thisCollection.Add("*" & UCase(strParam))
                    End While
                    thisCollection.Add("*" & UCase(strFileLine))
                Case "dbf"
                    strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                    strSQL = "SELECT * FROM " & strTable
                    cnADO = New ADODB.Connection
                    displayADO = New ADODB.Recordset
                    ' Data Source is the join file's own folder and the table is the file name
                    ' without extension; unlike GetFieldNames, the file is read in place rather
                    ' than through a temporary copy.
                    cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                    displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    ' Each dBASE column name is added with the join-1 prefix "*", upper-cased.
                    For i = 0 To displayADO.Fields.Count - 1
                        thisCollection.Add("*" & UCase(displayADO.Fields(i).Name.ToString))
                    Next i
                    displayADO.Close()
                    cnADO.Close()
            End Select
        End If

' Reached either after join 1 finishes normally or by a jump from a failure inside join 1.
SecondJoin:
        ' Errors while reading join 2 end the function quietly through ErrHandler2, with no
        ' message, returning every name gathered so far.
        On Error GoTo ErrHandler2

        ' Join 2 follows the same steps as join 1, reading the keys with a "2" suffix and
        ' prefixing names with "**". Relative "..\Data\Tables\" paths are not rewritten for this
        ' join, so the stored path is used exactly as read.
        If strJNFLD2 <> "NONE" Then

            strJNFILE2 = readGis(g_ProjectPath & strGIS & ".gis", "#LAY_" & strLayerName & "_JNFL2")
            strJNFILE2 = strJNFILE2.Remove(0, 1)
            strJNFLD2 = readGis(g_ProjectPath & strGIS & ".gis", "#LAY_" & strLayerName & "_JNFLFLD2")
            strJNFLD2 = strJNFLD2.Remove(0, 1)

            strFile = strJNFILE2
            strFileExtension = strJNFILE2
            If strFileExtension.EndsWith("csv") = True Then strConnType = "csv"
            If strFileExtension.EndsWith("txt") = True Then strConnType = "txt"
            If strFileExtension.EndsWith("dbf") = True Then strConnType = "dbf"

            thisFileInfo = New FileInfo(strFile)
            strFilePath = thisFileInfo.Directory.ToString
            strFileName = thisFileInfo.Name
            ' The FileInfo extension includes its dot, so "rates.dbf" gives table "rates"; only
            ' the dbf case uses the table name.
            strTable = thisFileInfo.Name.Replace(thisFileInfo.Extension, "")

            Select Case strConnType
                Case "csv"
                    fs = File.OpenRead(strFile)
                    sr = New StreamReader(fs)
                    strFileSubLine = sr.ReadLine()
                    sr.Close()
                    strFileLine = strFileSubLine
                    ' Example for join 2: a header "id,rate" adds "**ID" in the loop and "**RATE"
                    ' after it.
                    While strFileLine.IndexOf(",") > -1
                        strParam = strFileLine.Substring(0, strFileLine.IndexOf(","))
                        strFileLine = strFileLine.Substring(strFileLine.IndexOf(",") + 1, strFileLine.Length - strFileLine.IndexOf(",") - 1)
                        thisCollection.Add("**" & UCase(strParam))
                    End While
                    thisCollection.Add("**" & UCase(strFileLine))
                Case "txt"
                    fs = File.OpenRead(strFile)
                    sr = New StreamReader(fs)
                    strFileSubLine = sr.ReadLine()
                    sr.Close()
                    strFileLine = strFileSubLine
                    ' Tab-separated header split for join 2, each name prefixed "**".
                    While strFileLine.IndexOf(vbTab) > -1
                        strParam = strFileLine.Substring(0, strFileLine.IndexOf(vbTab))
                        strFileLine = strFileLine.Substring(strFileLine.IndexOf(vbTab) + 1, strFileLine.Length - strFileLine.IndexOf(vbTab) - 1)
                        thisCollection.Add("**" & UCase(strParam))
                    End While
                    thisCollection.Add("**" & UCase(strFileLine))
                Case "dbf"
                    strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                    strSQL = "SELECT * FROM " & strTable
                    cnADO = New ADODB.Connection
                    displayADO = New ADODB.Recordset
                    cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                    displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    ' dBASE field names for join 2, prefixed "**" so callers can tell them from
                    ' join-1 names.
                    For i = 0 To displayADO.Fields.Count - 1
                        thisCollection.Add("**" & UCase(displayADO.Fields(i).Name.ToString))
                    Next i
                    displayADO.Close()
                    cnADO.Close()
            End Select

        End If

' Shared exit: the normal path and both error handlers end here, so the caller always receives the
' collection built so far.
ExitFunction:

        GetJoinedFieldNames = thisCollection
        Exit Function

' Only failures in the first readGis steps reach this handler, because later failures are routed
' to SecondJoin or ErrHandler2.
ErrHandler:

        MsgBox("Error reading joined field names from layer: " & strLayer)
        ' Resume clears the error state before leaving through ExitFunction, which returns the
        ' partial collection.
        Resume ExitFunction

        Exit Function
ErrHandler2:
        ' Join-2 errors are dropped without a message and the partial collection is returned.
        Resume ExitFunction
    End Function

    ''' <summary>
    ''' Looks up one setting in an encrypted .gis file: each line is passed through DeCrypt with a
    ''' fixed key, and when a decrypted line equals strKey the decrypted line after it is returned
    ''' as the value. The scan stops at the "#END_MAIN" line or after 500000 lines. When the key is
    ''' not found, the file is missing or reading fails, the result is Nothing, after a message box
    ''' in the last two cases; callers that then call string methods on the result raise an error in
    ''' their own handlers.
    ''' </summary>
    Private Function readGis(ByVal strGISfile As String, ByVal strKey As String) As String
        Dim fs As FileStream, sr As StreamReader, strData As String, strLine As String

        On Error GoTo ErrHandler
        Dim lngLoop As Long

        ' A missing file is reported and Nothing is returned without opening anything.
        If File.Exists(strGISfile) = False Then
            MsgBox(strGISfile & " not found")
            Exit Function
        End If

        fs = File.OpenRead(strGISfile)
        sr = New StreamReader(fs)

        ' strData starts as Nothing, which VB compares as "" and not as "#END_MAIN", so at least
        ' one line is always read.
        Do Until strData = "#END_MAIN"
            strLine = sr.ReadLine
            ' Every line is decrypted, keys and values alike, so the key comparison is made
            ' against decrypted text.
            strData = DeCrypt(strLine, "skywalker")
            ' Select Case compares under Option Compare Text, so the key matches regardless of
            ' letter case. Example: searching for "#LAY_Roads_DATA" also matches a decrypted line
            ' "#lay_roads_data", and the next decrypted line, such as "DATA roads", is returned.
            Select Case strData
                Case strKey
                    ' The value is always the line directly after its key.
                    strLine = sr.ReadLine
                    strData = DeCrypt(strLine, "skywalker")
                    readGis = strData
                    Exit Do
            End Select
            ' Caps the scan at 500000 lines, so a file lacking the end marker cannot keep the loop
            ' reading indefinitely.
            lngLoop = lngLoop + 1
            If lngLoop > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        sr.Close()

        Exit Function
' On a read error the reader is closed if it was created, a message names the file and key, and
' the function returns Nothing.
ErrHandler:
        If Not sr Is Nothing Then sr.Close()
        MsgBox("Error reading .gis file:" & vbCrLf & strGISfile & vbCrLf & "Key: " & strKey)
    End Function

    ''' <summary>
    ''' Looks up one value in a join table: the first row whose strJoinField matches strJoinItem,
    ''' and in it the column named strItemField. The file type comes from the last three characters
    ''' of strFile, and each type is opened through the Jet OLE DB provider with the file's folder
    ''' as data source. Returns the value as text, Nothing when no row or no such column is found or
    ''' the suffix is not dbf, txt or csv, and "ERROR" when anything raises.
    ''' </summary>
    Function GetJoinedValue(ByVal strMap As String, ByVal strLayer As String, ByVal strFile As String, ByVal strJoinField As String, _
                            ByVal strJoinItem As String, ByVal strItemField As String) As String
        On Error GoTo ErrHandler
        Dim strTable As String, strField As String, strJoin As String
        Dim strFoxProConnString As String, strSQL As String
        Dim strFileExtension As String
        Dim strFilePath As String, fs As System.IO.FileStream
        Dim sr As System.IO.StreamReader
        Dim dr As System.Data.OleDb.OleDbDataReader
        Dim attemptsCount As Integer, strParam As String
        Dim lngLoop As Integer
        Dim command As System.Data.OleDb.OleDbCommand
        Dim displayADO As ADODB.Recordset
        Dim recDS As System.Data.OleDb.OleDbDataAdapter
        Dim recRS As DataSet
        Dim strConnectionString As String
        Dim cnADO As ADODB.Connection
        Dim i As Integer
        Dim h As String, strData As String
        Dim strJoinItemResult As String

        Dim sw As StreamWriter
        Dim fsw As FileStream
        Dim bSchemaFound As Boolean

        ' Select Case compares under Option Compare Text, so "DBF" and "dbf" take the same branch;
        ' any other suffix falls through and the function returns Nothing.
        strFileExtension = strFile.Substring(strFile.Length - 3)
        Select Case strFileExtension
            Case "dbf"
                ' The table name is the text after the last backslash with ".dbf" removed, and the
                ' folder keeps its trailing backslash. Example: "C:\Data\Tables\owners.dbf" gives
                ' table "owners" and folder "C:\Data\Tables\". The path must use backslashes, and
                ' Replace strips only a lowercase ".dbf".
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' The join value becomes a quoted literal with each single quote doubled, so
                ' "OWNER'S LOT" becomes 'OWNER''S LOT'. With LIKE and no wildcard characters in
                ' the value this matches the whole field value; wildcard characters in the value
                ' act as patterns. The field name is inserted as given.
                strSQL = "SELECT * FROM " & strTable & " WHERE " & strJoinField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                ' BOF and EOF both false means at least one row matched; only that first row is
                ' examined.
                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        For i = 0 To displayADO.Fields.Count - 1

                            ' Field names compare case-insensitively under Option Compare Text.
                            ' Converting a null field value to String raises, which makes the
                            ' function return "ERROR".
                            If displayADO.Fields(i).Name = strItemField Then
                                strJoinItemResult = displayADO.Fields(i).Value
                                displayADO.Close()
                                cnADO.Close()
                                ' This early return closes the recordset and connection itself,
                                ' because the cleanup further down is skipped on this path.
                                Return strJoinItemResult
                            End If

                        Next i
                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                ' Reached when no row matched or no column has the requested name; the function
                ' then ends without assigning a result and returns Nothing.
                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
            Case "txt"
                ' Same table and folder split as the dbf case, removing ".txt" instead.
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    ' Scans schema.ini for a section header naming this file, such as
                    ' "[owners.txt]". The comparison is against the whole line and ignores case
                    ' under Option Compare Text, so a header with extra spaces around it is not
                    ' recognised and a second section would be appended.
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        ' The appended section tells the Jet text driver that the file has a
                        ' header row and tab-separated columns in the ANSI character set; the
                        ' driver reads these settings from schema.ini in the Data Source folder.
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' File.Create guarantees the file exists; its stream is closed at once so
                    ' OpenWrite can open the same file for writing.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet

                ' Text tables are named by file name including the extension, so the query selects
                ' from "owners.txt" in the folder given as Data Source.
                strSQL = "SELECT * FROM " & strTable & ".txt WHERE " & strJoinField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                ' The extended properties contain semicolons, so they are wrapped in double quotes
                ' (Chr(34)) to stay one value inside the connection string.
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        For i = 0 To displayADO.Fields.Count - 1

                            ' The first row's column is matched by name, ignoring case; a null
                            ' value raises and the function returns "ERROR".
                            If displayADO.Fields(i).Name = strItemField Then
                                strJoinItemResult = displayADO.Fields(i).Value
                                displayADO.Close()
                                cnADO.Close()
                                ' Closed here because Return skips the cleanup below.
                                Return strJoinItemResult
                            End If
                        Next i

                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
            ' csv files get no schema.ini entry; with only "Text" as extended property, delimiter
            ' and header handling are left to the driver's defaults.
            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                ' The table is named with its ".csv" extension, and the join value is quoted the
                ' same way as in the dbf case.
                strSQL = "SELECT * FROM " & strTable & ".csv WHERE " & strJoinField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        For i = 0 To displayADO.Fields.Count - 1

                            ' Same first-row, name-matched lookup as the other two branches.
                            If displayADO.Fields(i).Name = strItemField Then
                                strJoinItemResult = displayADO.Fields(i).Value
                                displayADO.Close()
                                cnADO.Close()
                                Return strJoinItemResult
                            End If
                        Next i

                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
        End Select

ExitFunction:

        Exit Function
' Any failure in any branch, such as a null value, an unknown field name in the SQL or an
' unreadable schema.ini, returns "ERROR".
ErrHandler:

        Return "ERROR"
    End Function

    ''' <summary>
    ''' Returns the value of column strField from the first row of a dbf, txt or csv table that
    ''' satisfies a caller-written WHERE condition. The table is located and opened the same way as
    ''' in GetJoinedValue, including the schema.ini preparation for txt files. Returns Nothing when
    ''' no row matches or the column is absent, and "ERROR" on any failure.
    ''' </summary>
    Public Function GetFieldValueFromClause(ByVal strFile As String, ByVal strField As String, ByVal strQuery As String) As String
        On Error GoTo ErrHandler

        Dim strTable As String
        Dim strFilePath As String
        Dim strFileExtension As String

        Dim i As Integer, ADO_Recordset As Recordset, ADO_Connection As Connection

        Dim sw As StreamWriter, fs As FileStream
        Dim fsw As FileStream, sr As StreamReader
        Dim bSchemaFound As Boolean

        ' Case-insensitive suffix dispatch as in GetJoinedValue; an unknown suffix returns
        ' Nothing.
        strFileExtension = strFile.Substring(strFile.Length - 3)
        Select Case strFileExtension
            Case "dbf"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                Dim recDS As OleDbDataAdapter
                Dim recRS As DataSet
                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                Dim strConnectionString As String, strSQL As String
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' strQuery is inserted verbatim after WHERE, so it must be valid Jet SQL with its
                ' own quoting. Example: "PIN = '0412'" gives "SELECT * FROM parcels WHERE PIN =
                ' '0412'".
                strSQL = "SELECT * FROM " & strTable & " WHERE " & strQuery
                ADO_Connection = New ADODB.Connection
                ADO_Recordset = New ADODB.Recordset
                ADO_Connection.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                ADO_Recordset.Open(strSQL, ADO_Connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                ' Only the first row that satisfies the condition is read.
                If ADO_Recordset.BOF = False Then
                    If ADO_Recordset.EOF = False Then

                        For i = 0 To ADO_Recordset.Fields.Count - 1

                            If ADO_Recordset.Fields(i).Name = strField Then
                                ' Assigning to the function name sets the return value; the
                                ' recordset and connection are closed here because Exit Function
                                ' skips the cleanup below.
                                GetFieldValueFromClause = ADO_Recordset.Fields(i).Value
                                ADO_Recordset.Close()
                                ADO_Connection.Close()
                                Exit Function
                            End If
                        Next i

                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                ' Reached with no matching row or no such column, leaving the result Nothing.
                ADO_Recordset.Close()
                ADO_Connection.Close()
                ADO_Connection = Nothing
                ADO_Recordset = Nothing
            Case "txt"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    ' Looks for this file's "[name.txt]" section so the tab-delimited settings are
                    ' added only once per file.
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        ' Writes a new section at the end of the existing schema.ini, keeping the
                        ' sections of other files in the folder.
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' A new schema.ini holds only this file's section.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                Dim recDS As OleDbDataAdapter
                Dim recRS As DataSet
                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet
                Dim strConnectionString As String, strSQL As String
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                ' The condition is appended after WHERE exactly as in the dbf case, with the table
                ' named "name.txt".
                strSQL = "SELECT * FROM " & strTable & ".txt WHERE " & strQuery
                ADO_Connection = New ADODB.Connection
                ADO_Recordset = New ADODB.Recordset
                ' Quoted extended properties, so their semicolons stay inside one
                ' connection-string value.
                ADO_Connection.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                ADO_Recordset.Open(strSQL, ADO_Connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If ADO_Recordset.BOF = False Then
                    If ADO_Recordset.EOF = False Then

                        For i = 0 To ADO_Recordset.Fields.Count - 1

                            If ADO_Recordset.Fields(i).Name = strField Then
                                ' First matching row only; a null value raises and returns
                                ' "ERROR".
                                GetFieldValueFromClause = ADO_Recordset.Fields(i).Value
                                ADO_Recordset.Close()
                                ADO_Connection.Close()
                                Exit Function
                            End If
                        Next i

                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                ADO_Recordset.Close()
                ADO_Connection.Close()
                ADO_Connection = Nothing
                ADO_Recordset = Nothing

            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                Dim recDS As OleDbDataAdapter
                Dim recRS As DataSet
                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                Dim strConnectionString As String, strSQL As String
                ' csv table named with its extension; the condition is used verbatim.
                strSQL = "SELECT * FROM " & strTable & ".csv WHERE " & strQuery
                ADO_Connection = New ADODB.Connection
                ADO_Recordset = New ADODB.Recordset
                ADO_Connection.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                ADO_Recordset.Open(strSQL, ADO_Connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If ADO_Recordset.BOF = False Then
                    If ADO_Recordset.EOF = False Then

                        For i = 0 To ADO_Recordset.Fields.Count - 1

                            If ADO_Recordset.Fields(i).Name = strField Then
                                ' Same first-row lookup as the other branches.
                                GetFieldValueFromClause = ADO_Recordset.Fields(i).Value
                                ADO_Recordset.Close()
                                ADO_Connection.Close()
                                Exit Function
                            End If
                        Next i

                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                ADO_Recordset.Close()
                ADO_Connection.Close()
                ADO_Connection = Nothing
                ADO_Recordset = Nothing
        End Select
ExitFunction:

        Exit Function
ErrHandler:

        ' Every failure is reported to the caller only through this string.
        Return "ERROR"
    End Function

    ''' <summary>
    ''' Collects the value of strField from every row that satisfies a caller-written WHERE
    ''' condition, in the order the provider returns them. Unlike the single-value readers it has no
    ''' error handler, so a missing file, bad SQL or unknown column name raises to the caller. An
    ''' unrecognised suffix returns an empty collection.
    ''' </summary>
    Public Function GetFieldValuesFromClause(ByVal strFile As String, ByVal strField As String, ByVal strQuery As String) As Collection
        Dim strTable As String, strFilePath As String
        Dim strFileExtension As String, strConnectionString As String
        Dim strSQL As String
        Dim thisCollection As New Collection

        strFileExtension = strFile.Substring(strFile.Length - 3)
        Select Case strFileExtension
            Case "dbf"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                Dim recDS As OleDbDataAdapter
                Dim recRS As DataSet
                Dim Adapter As OdbcDataAdapter, ds As DataSet
                Dim ADO_Connection As ADODB.Connection
                Adapter = New OdbcDataAdapter
                ds = New DataSet
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' The condition is used verbatim after WHERE, e.g. "ZONE = 'R1'".
                strSQL = "SELECT * FROM " & strTable & " WHERE " & strQuery
                ADO_Connection = New ADODB.Connection
                Dim ADO_Recordset As ADODB.Recordset
                ADO_Recordset = New ADODB.Recordset
                ADO_Connection.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                ADO_Recordset.Open(strSQL, ADO_Connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Dim i As Integer, intIndex As Integer
                If ADO_Recordset Is Nothing = False Then
                    ' The column index is looked up once so the row loop can read by position. If
                    ' no column name matches, intIndex stays 0 and the first column's values are
                    ' collected instead.
                    For i = 0 To ADO_Recordset.Fields.Count - 1
                        If ADO_Recordset.Fields(i).Name = strField Then
                            intIndex = i
                            Exit For
                        End If
                    Next i
                    ' With no matching rows BOF is true and nothing is added. Values are stored as
                    ' ADO returns them, so a null field adds DBNull rather than a string.
                    If ADO_Recordset.BOF = False Then
                        ADO_Recordset.MoveFirst()
                        While ADO_Recordset.EOF = False
                            ' One entry per matching row, so duplicate values are kept. Example:
                            ' three rows with ZONE R1, R1 and C2 give a collection of three items.
                            thisCollection.Add(ADO_Recordset.Fields(intIndex).Value)
                            ADO_Recordset.MoveNext()
                        End While
                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()

                ds = Nothing
                Adapter = Nothing

                ADO_Recordset.Close()
                ADO_Connection.Close()
                ADO_Connection = Nothing
                ADO_Recordset = Nothing
            Case "txt"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                Dim sw As StreamWriter, fs As FileStream
                Dim fsw As FileStream, sr As StreamReader
                Dim bSchemaFound As Boolean

                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    ' Adds this file's tab-delimited section only when schema.ini has none for it.
                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' A fresh schema.ini is created holding only this file's section.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                Dim recDS As OleDbDataAdapter
                Dim recRS As DataSet
                Dim Adapter As OdbcDataAdapter, ds As DataSet
                Adapter = New OdbcDataAdapter
                ds = New DataSet
                ' Text table named with its extension; the condition follows WHERE as given.
                strSQL = "SELECT * FROM " & strTable & ".txt WHERE " & strQuery
                Dim ADO_Connection As ADODB.Connection
                ADO_Connection = New ADODB.Connection
                Dim ADO_Recordset As ADODB.Recordset
                ADO_Recordset = New ADODB.Recordset
                ADO_Connection.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                ADO_Recordset.Open(strSQL, ADO_Connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Dim i As Integer, intIndex As Integer

                If ADO_Recordset Is Nothing = False Then
                    ' This search runs to the last column without stopping, so the index of the
                    ' last name that matches is kept.
                    For i = 0 To ADO_Recordset.Fields.Count - 1
                        If ADO_Recordset.Fields(i).Name = strField Then
                            intIndex = i
                        End If
                    Next i
                    If ADO_Recordset.BOF = False Then
                        ADO_Recordset.MoveFirst()
                        While ADO_Recordset.EOF = False
                            ' Reads the same column position from each row until EOF.
                            thisCollection.Add(ADO_Recordset.Fields(intIndex).Value)
                            ADO_Recordset.MoveNext()
                        End While
                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()

                ds = Nothing
                Adapter = Nothing

                ADO_Recordset.Close()
                ADO_Connection.Close()
                ADO_Connection = Nothing
                ADO_Recordset = Nothing

            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                Dim recDS As OleDbDataAdapter
                Dim recRS As DataSet
                Dim Adapter As OdbcDataAdapter, ds As DataSet
                Adapter = New OdbcDataAdapter
                ds = New DataSet
                ' csv table named with its extension; no schema.ini is written for csv files.
                strSQL = "SELECT * FROM " & strTable & ".csv WHERE " & strQuery
                Dim ADO_Connection As ADODB.Connection
                ADO_Connection = New ADODB.Connection
                Dim ADO_Recordset As ADODB.Recordset
                ADO_Recordset = New ADODB.Recordset
                ADO_Connection.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                ADO_Recordset.Open(strSQL, ADO_Connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Dim i As Integer, intIndex As Integer
                If ADO_Recordset Is Nothing = False Then
                    ' Same column search as the txt branch; an unmatched name leaves index 0.
                    For i = 0 To ADO_Recordset.Fields.Count - 1
                        If ADO_Recordset.Fields(i).Name = strField Then
                            intIndex = i
                        End If
                    Next i
                    If ADO_Recordset.BOF = False Then
                        ADO_Recordset.MoveFirst()
                        While ADO_Recordset.EOF = False
                            thisCollection.Add(ADO_Recordset.Fields(intIndex).Value)
                            ADO_Recordset.MoveNext()
                        End While
                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()

                ds = Nothing
                Adapter = Nothing

                ADO_Recordset.Close()
                ADO_Connection.Close()
                ADO_Connection = Nothing
                ADO_Recordset = Nothing
        End Select

        ' Empty when the suffix matched no branch or no row met the condition.
        Return thisCollection

    End Function

    ''' <summary>
    ''' Returns every column of the first row in a join file whose strJoinFileField matches
    ''' strJoinValue, as strings "*NAME: value" for join 1 and "**NAME: value" for any other join
    ''' number. The prefixes match those of GetJoinedFieldNames, so each entry pairs with a listed
    ''' column name. An empty value or missing file gives an empty collection without any query; a
    ''' failure shows the join number, file, field and value and returns what was gathered.
    ''' </summary>
    Function GetJoinedRow_FieldsANDValues(ByVal intJoinNum As Integer, ByVal strJoinFile As String, ByVal strJoinFileField As String, ByVal strJoinValue As String) As Collection
        On Error GoTo ErrHandler
        Dim strTable As String, strField As String, strJoin As String
        Dim strFoxProConnString As String, strSQL As String

        Dim strFileExtension As String
        Dim strFilePath As String, fs As System.IO.FileStream
        Dim sr As System.IO.StreamReader
        Dim dr As System.Data.OleDb.OleDbDataReader
        Dim attemptsCount As Integer, strParam As String
        Dim lngLoop As Integer
        Dim command As System.Data.OleDb.OleDbCommand
        Dim displayADO As ADODB.Recordset
        Dim recDS As System.Data.OleDb.OleDbDataAdapter
        Dim recRS As DataSet
        Dim strConnectionString As String
        Dim cnADO As ADODB.Connection
        Dim i As Integer
        Dim h As String, strData As String
        Dim thisCollection As New Collection, strJoinItemResult As String

        Dim sw As StreamWriter
        Dim fsw As FileStream
        Dim bSchemaFound As Boolean

        ' An empty string and Nothing both compare equal to "" in VB, so either returns at once.
        If strJoinValue = "" Then Return thisCollection
        If System.IO.File.Exists(strJoinFile) = False Then Return thisCollection

        ' Suffix dispatch ignores case under Option Compare Text.
        strFileExtension = strJoinFile.Substring(strJoinFile.Length - 3)
        Select Case strFileExtension
            Case "dbf"
                strTable = strJoinFile.Substring(strJoinFile.LastIndexOf("\") + 1, (strJoinFile.Length - strJoinFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strJoinFile.Substring(0, strJoinFile.LastIndexOf("\")) & "\"
                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' LIKE match with single quotes doubled, as in GetJoinedValue.
                strSQL = "SELECT * FROM " & strTable & " WHERE " & strJoinFileField & " LIKE '" & Replace(strJoinValue, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        ' Join number 1 gets "*", every other number gets "**". Example: a column
                        ' ZONE holding R1 becomes "*ZONE: R1" for join 1 and "**ZONE: R1" for join
                        ' 2.
                        If intJoinNum = 1 Then

                            For i = 0 To displayADO.Fields.Count - 1
                                thisCollection.Add("*" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value)
                            Next i
                        Else

                            For i = 0 To displayADO.Fields.Count - 1
                                thisCollection.Add("**" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value)
                            Next i
                        End If
                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
            Case "txt"
                strTable = strJoinFile.Substring(strJoinFile.LastIndexOf("\") + 1, (strJoinFile.Length - strJoinFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strJoinFile.Substring(0, strJoinFile.LastIndexOf("\")) & "\"
                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    ' Checks schema.ini for an existing "[name.txt]" section before the text
                    ' driver opens the file.
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        ' Declares the file as tab-delimited with a header row, so the column
                        ' names used in the WHERE clause come from the file's first line.
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' Writes a new schema.ini with this file's section only.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If


                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                ' Text table named "name.txt"; the value is quoted and matched with LIKE.
                strSQL = "SELECT * FROM " & strTable & ".txt WHERE " & strJoinFileField & " LIKE '" & Replace(strJoinValue, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        ' Same prefix rule as the dbf branch.
                        If intJoinNum = 1 Then
                            For i = 0 To displayADO.Fields.Count - 1
                                thisCollection.Add("*" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value)
                            Next i
                        Else
                            For i = 0 To displayADO.Fields.Count - 1
                                thisCollection.Add("**" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value)
                            Next i
                        End If
                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
            Case "csv"
                strTable = strJoinFile.Substring(strJoinFile.LastIndexOf("\") + 1, (strJoinFile.Length - strJoinFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strJoinFile.Substring(0, strJoinFile.LastIndexOf("\")) & "\"
                Dim Adapter As Odbc.OdbcDataAdapter, ds As DataSet
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                ' csv table named with its extension; no schema.ini entry is prepared.
                strSQL = "SELECT * FROM " & strTable & ".csv WHERE " & strJoinFileField & " LIKE '" & Replace(strJoinValue, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        ' Same prefix rule as the other branches.
                        If intJoinNum = 1 Then
                            For i = 0 To displayADO.Fields.Count - 1
                                thisCollection.Add("*" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value)
                            Next i
                        Else
                            For i = 0 To displayADO.Fields.Count - 1
                                thisCollection.Add("**" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value)
                            Next i
                        End If
                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
        End Select

ExitFunction:

        ' Normal exit; the error handler below also resumes here after its message.
        Return thisCollection
ErrHandler:
        MsgBox("There was an error accessing joined data..." & vbCrLf & _
                "Join #: " & intJoinNum & vbCrLf & _
                "File: " & strJoinFile & vbCrLf & _
                "Field: " & strJoinFileField & vbCrLf & _
                "Value: " & strJoinValue)
        ' Resume clears the error and returns the entries collected before the failure.
        Resume ExitFunction
    End Function

    ''' <summary>
    ''' Finds which layer uses a given data file by scanning decrypted .gis lines for "DATA " &amp;
    ''' strFileName, then taking the line two positions later and stripping "#LAY_" and "_GROUP"
    ''' from it. Example: a match on "DATA roads", then one line, then "#LAY_Roads_GROUP" yields
    ''' "Roads". Returns Nothing when there is no match before "#END_MAIN" or the file is missing;
    ''' there is no error handler, so read errors reach the caller.
    ''' </summary>
    Function LayerNameFromFileName(ByVal strGISfile As String, ByVal strFileName As String) As String
        Dim fs As FileStream, sr As StreamReader, strData As String, strLine As String
        Dim lngLoop As Long, strFileAndPath As String

        If System.IO.File.Exists(strGISfile) = False Then
            MsgBox(strGISfile & " not found")
            Exit Function
        End If

        fs = File.OpenRead(strGISfile)
        sr = New StreamReader(fs)
        ' strFileName must be given as it appears after "DATA " in the file; the match ignores
        ' case only.
        strFileAndPath = "DATA " & strFileName

        Do Until strData = "#END_MAIN"
            strLine = sr.ReadLine
            strData = DeCrypt(strLine, "skywalker")
            Select Case strData
                Case strFileAndPath
                    ' The first ReadLine skips the line right after the match without decrypting
                    ' it; only the second is decrypted and used, so the result depends on the
                    ' fixed order of lines after each data entry.
                    strLine = sr.ReadLine
                    strLine = sr.ReadLine
                    strData = DeCrypt(strLine, "skywalker")
                    ' String.Replace is case-sensitive, so only the exact "#LAY_" and "_GROUP"
                    ' markers are removed.
                    strData = strData.Replace("#LAY_", "")
                    strData = strData.Replace("_GROUP", "")
                    LayerNameFromFileName = strData
                    Exit Do
            End Select
            lngLoop = lngLoop + 1
            ' Same 500000-line cap as readGis.
            If lngLoop > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        sr.Close()
    End Function

    Function RasterFileCheck(ByVal strLayerName As String, ByVal strGISfile As String) As Integer
        'RETURN VALUES
        'RETURN 1 = RASTER
        'RETURN -1 = NO RASTER
        'RETURN 0 = SHAPE FILE, 
        Dim strDT As String

        On Error GoTo ErrHandler
        ' The layer's data entry, e.g. "DATA aerial.tif", is read through readGis; a missing key
        ' gives Nothing and the Replace raises, returning -1.
        strDT = readGis(strGISfile, "#LAY_" & strLayerName & "_DATA")
        strDT = strDT.Replace("DATA ", "")
        ' Keeps the last four characters: "aerial.tif" gives ".tif". A value shorter than four
        ' characters makes Substring throw and returns -1 through ErrHandler.
        strDT = strDT.Substring(strDT.Length - 4, 4)
        ' A leading dot marks a three-letter extension. Example: ".tif" becomes "tif" and returns
        ' 1 when g_RasterTypes holds it; "roads" gives "oads", no dot, so 0; "photo.jpeg" gives
        ' "jpeg", also 0.
        If strDT.StartsWith(".") = True Then
            strDT = strDT.TrimStart(".")
            ' Array.IndexOf matches by element equality, not by Option Compare Text.
            If Array.IndexOf(g_RasterTypes, strDT) > -1 Then
                Return 1
            Else
                Return -1
            End If
        Else
            Return 0
        End If

ErrHandler:
        ' Reached only through an error, since every path above returns.
        Return -1
    End Function

    ''' <summary>
    ''' Lists the layers assigned to the group "AerialPhoto": whenever a decrypted line equals
    ''' "GROUP 'AerialPhoto'" (any case), the line before it is taken as the layer key and stripped
    ''' to the bare name. Example: "#LAY_Ortho_GROUP" followed by "GROUP 'AerialPhoto'" adds
    ''' "Ortho". A missing file returns Nothing rather than an empty collection; a read error shows
    ''' a message and returns the names found so far.
    ''' </summary>
    Function RasterLayerNames(ByVal strGISfile As String) As Collection
        Dim fs As FileStream, sr As StreamReader, strData As String, strLine As String
        Dim prevLayerName As String

        On Error GoTo ErrHandler
        Dim lngLoop As Long
        Dim thisCollection As Collection, strLayerName As String

        If System.IO.File.Exists(strGISfile) = False Then
            MsgBox(strGISfile & " not found")
            Exit Function
        End If

        thisCollection = New Collection
        fs = File.OpenRead(strGISfile)
        sr = New StreamReader(fs)
        Dim strGroup As String
        strGroup = "GROUP 'AerialPhoto'"

        Do Until strData = "#END_MAIN"

            strLine = sr.ReadLine
            strData = DeCrypt(strLine, "skywalker")
            Select Case strData
                Case strGroup
                    ' prevLayerName holds the previous decrypted line, which in the file's layout
                    ' is the group key for this value line.
                    strLayerName = prevLayerName
                    strLayerName = strLayerName.Replace("#LAY_", "")
                    strLayerName = strLayerName.Replace("_GROUP", "")
                    thisCollection.Add(strLayerName)
            End Select
            ' Every decrypted line is remembered so the next match can use the key that preceded
            ' it.
            prevLayerName = strData
            lngLoop = lngLoop + 1
            If lngLoop > 500000 Then
                ' Same line cap as readGis; the names found up to the cap are still returned.
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        sr.Close()
        ' Normal return; ErrHandler below is reached only through an error.
        Return thisCollection
ErrHandler:
        MsgBox("Error reading .gis file")
        sr.Close()
        Return thisCollection
    End Function

    ''' <summary>
    ''' Opens and returns an ADO recordset of all rows in a dbf, txt or csv file whose strJoinField
    ''' matches strJoinItem. The recordset and its connection are not closed here, so the caller
    ''' takes over both. There is no error handler: a missing file, bad field name or provider
    ''' failure raises to the caller.
    ''' </summary>
    Public Function GetMultipleRecords(ByVal strFile As String, ByVal strJoinField As String, ByVal strJoinItem As String) As ADODB.Recordset
        Dim strTable As String, strField As String, strJoin As String
        Dim strFoxProConnString As String, strSQL As String
        Dim strFileExtension As String
        Dim strFilePath As String, fs As FileStream
        Dim sr As StreamReader
        Dim dr As OleDbDataReader
        Dim attemptsCount As Integer, strParam As String
        Dim lngLoop As Integer
        Dim oleadapter As OleDbDataAdapter
        Dim command As OleDbCommand, displayADO As ADODB.Recordset
        Dim recDS As OleDbDataAdapter, recRS As DataSet
        Dim strConnectionString As String, strADOSQL As String
        Dim dt As DataTable, cnADO As ADODB.Connection
        Dim i As Integer
        Dim h As String, strData As String
        Dim sw As StreamWriter, fsw As FileStream, sr2 As StreamReader
        Dim strNewChar As String = ""
        Dim bSchemaFound As Boolean

        ' The connection and recordset are created before the branch so each case opens the same
        ' two objects.
        strFileExtension = strFile.Substring(strFile.Length - 3)
        oleadapter = New OleDbDataAdapter
        dt = New DataTable("moose")
        cnADO = New ADODB.Connection
        displayADO = New ADODB.Recordset

        Select Case strFileExtension
            Case "dbf"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' LIKE match with single quotes in the value doubled.
                strSQL = "SELECT * FROM " & strTable & " WHERE " & strJoinField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"

                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Case "txt"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    ' Adds this file's tab-delimited section only when schema.ini lacks one.
                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' New schema.ini with just this file's section.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                ' Text table named with its extension, queried through the quoted text extended
                ' properties on the next line.
                strSQL = "SELECT * FROM " & strTable & ".txt WHERE " & strJoinField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                ' csv table named with its extension; the driver's defaults decide delimiter and
                ' header handling.
                strSQL = "SELECT * FROM " & strTable & ".csv WHERE " & strJoinField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        End Select

        ' OleDbDataAdapter.Fill accepts an ADO recordset and copies its rows into the local
        ' DataTable; the recordset itself is what the function returns.
        oleadapter.Fill(dt, displayADO)
        GetMultipleRecords = displayADO

        Return displayADO
    End Function

    ''' <summary>
    ''' Returns an ADO recordset of all rows whose strField value is one of the entries in strItems,
    ''' using SQL IN. strItems must be a ready-made comma list in SQL form, such as "'A1','B2'" for
    ''' text or "3,7,12" for numbers; an empty list makes the SQL invalid and goes to the error
    ''' handler. On error the connection is closed if open, a message names the file and Nothing is
    ''' returned; on success the open recordset and connection are left to the caller.
    ''' </summary>
    Public Function GetRecordsFromQuery(ByVal strFile As String, ByVal strField As String, ByVal strItems As String) As Recordset
        On Error GoTo ErrHandler
        Dim strTable As String, strJoinField As String, strJoinItem As String
        Dim strFileExtension As String
        Dim strFilePath As String, fs As FileStream
        Dim sr As StreamReader
        Dim strADOSQL As String
        Dim dt As DataTable, cnADO As ADODB.Connection
        Dim i As Integer
        Dim h As String, strData As String
        Dim strNewChar As String = ""
        Dim strConnectionString As String, strSQL As String
        Dim recDS As DataSet, oleadapter As OleDbDataAdapter
        Dim command As System.Data.OleDb.OleDbCommand, displayADO As ADODB.Recordset
        Dim sw As StreamWriter, fsw As FileStream, sr2 As StreamReader


        Dim bSchemaFound As Boolean

        strFileExtension = strFile.Substring(strFile.Length - 3)
        oleadapter = New OleDbDataAdapter
        dt = New DataTable("moose")
        cnADO = New ADODB.Connection
        displayADO = New ADODB.Recordset

        Select Case strFileExtension
            Case "dbf"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' Example: field PIN with items "'A1','B2'" gives "SELECT * FROM parcels WHERE PIN
                ' IN ('A1','B2')".
                strSQL = "SELECT * FROM " & strTable & " WHERE " & strField & " IN (" & strItems & ")"

                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Case "txt"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    ' Adds this file's tab-delimited section when schema.ini has none for it.
                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' New schema.ini with this file's section only.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                ' The IN list is inserted verbatim, just as in the dbf case.
                strSQL = "SELECT * FROM " & strTable & ".txt WHERE " & strField & " IN (" & strItems & ")"
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                ' csv variant of the same IN query.
                strSQL = "SELECT * FROM " & strTable & ".csv WHERE " & strField & " IN (" & strItems & ")"
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        End Select

        ' Rows are copied into the local DataTable before the recordset is returned.
        oleadapter.Fill(dt, displayADO)
        Return displayADO

ExitFunctionbyReturn:

        Exit Function
ErrHandler:
        ' No recordset is returned on this path, so the connection is closed here if it got
        ' opened.
        If Not cnADO Is Nothing Then
            If cnADO.State <> ADODB.ObjectStateEnum.adStateClosed Then cnADO.Close()
        End If
        MsgBox("Error reading records from: " & strFile)
    End Function

    ''' <summary>
    ''' Fills a ListBox with the distinct values of one column by binding it to a DataTable read
    ''' from a dbf, txt or csv file. The list displays the table's first column, which is the only
    ''' column the DISTINCT query returns. A missing file leaves the list unchanged, and every error
    ''' ends the sub through the empty handler, so a failed load shows no message.
    ''' </summary>
    Public Sub LoadListWithColumnUniques(ByVal strFile As String, ByVal strField As String, ByVal List1 As ListBox)
        On Error GoTo ErrHandler
        If File.Exists(strFile) = False Then
            Exit Sub
        End If

        Dim strTable As String, strJoinField As String, strJoinItem As String
        Dim strFileExtension As String
        Dim strFilePath As String, fs As FileStream
        Dim sr As StreamReader
        Dim dr As OleDbDataReader
        Dim attemptsCount As Integer, strParam As String
        Dim lngLoop As Integer
        Dim oleadapter As OleDbDataAdapter
        Dim command As OleDbCommand, displayADO As ADODB.Recordset
        Dim recDS As DataSet, recRS As DataSet
        Dim strConnectionString As String, strADOSQL As String
        Dim dt As DataTable, cnADO As ADODB.Connection
        Dim i As Integer
        Dim h As String, strData As String
        Dim strNewChar As String = ""

        Dim sw As StreamWriter, fsw As FileStream, sr2 As StreamReader
        Dim bSchemaFound As Boolean

        strFileExtension = strFile.Substring(strFile.Length - 3)
        oleadapter = New OleDbDataAdapter
        cnADO = New ADODB.Connection
        dt = New DataTable("moose")
        displayADO = New ADODB.Recordset

        Select Case strFileExtension
            Case "dbf"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' DISTINCT over one column yields each value once. Example: a ZONE column holding
                ' R1, R1, C2 gives two list entries.
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable

                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                ' Fill copies the recordset rows into dt, which becomes the list's data source.
                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                ' DisplayMember takes the caption of the single returned column, which by default
                ' equals its name.
                List1.DisplayMember = dt.Columns(0).Caption
            Case "txt"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    ' Appends this file's section when schema.ini has none for it.
                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' New schema.ini with this file's section only.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                ' The header row declared in schema.ini supplies the column names, so strField
                ' must match a name in the file's first line.
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable & ".txt"
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                oleadapter.Fill(dt, displayADO)

                ' Binding replaces any items previously shown in the list.
                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                ' csv variant; no schema.ini entry is prepared.
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable & ".csv"
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
        End Select

        If Not recDS Is Nothing Then recDS.Dispose()
        oleadapter.Dispose()

        displayADO.Close()
        cnADO.Close()
        cnADO = Nothing
        displayADO = Nothing
        oleadapter = Nothing
        recDS = Nothing
        ' Clearing the local variables does not clear the list, because the ListBox keeps its own
        ' reference to the DataTable through DataSource.
        dt = Nothing
        Exit Sub

' Empty handler: errors end the sub without any message.
ErrHandler:
    End Sub

    ''' <summary>
    ''' Same as LoadListWithColumnUniques, but caller text is appended after the table name, so the
    ''' query can carry its own WHERE and ORDER BY. Errors are likewise swallowed.
    ''' </summary>
    Public Sub LoadListWithColumnUniquesWithQuery(ByVal strFile As String, ByVal strField As String, ByVal strQuery As String, ByVal List1 As ListBox)
        On Error GoTo ErrHandler
        If File.Exists(strFile) = False Then
            Exit Sub
        End If

        Dim strTable As String, strJoinField As String, strJoinItem As String
        Dim strFileExtension As String
        Dim strFilePath As String, fs As FileStream
        Dim sr As StreamReader
        Dim dr As OleDbDataReader
        Dim attemptsCount As Integer, strParam As String
        Dim lngLoop As Integer
        Dim oleadapter As OleDbDataAdapter
        Dim command As OleDbCommand, displayADO As ADODB.Recordset
        Dim recDS As DataSet, recRS As DataSet
        Dim strConnectionString As String, strADOSQL As String
        Dim dt As DataTable, cnADO As ADODB.Connection
        Dim i As Integer
        Dim h As String, strData As String
        Dim strNewChar As String = ""

        Dim sw As StreamWriter, fsw As FileStream, sr2 As StreamReader
        Dim bSchemaFound As Boolean

        strFileExtension = strFile.Substring(strFile.Length - 3)
        oleadapter = New OleDbDataAdapter
        cnADO = New ADODB.Connection
        dt = New DataTable("moose")
        displayADO = New ADODB.Recordset

        Select Case strFileExtension
            Case "dbf"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' strQuery follows the table name after one space with no keyword added, so it
                ' must start with its own keyword. Example: "WHERE ZONE <> 'C2' ORDER BY ZONE". An
                ' empty strQuery selects every distinct value.
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable & " " & strQuery

                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
            Case "txt"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    ' Appends this file's section when schema.ini lacks one.
                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' New schema.ini with this file's section only.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                ' For text files the table is "name.txt" and the caller's text follows after one
                ' space.
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable & ".txt " & strQuery
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                ' csv variant; the caller's text follows the table name unchanged.
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable & ".csv " & strQuery
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
        End Select

        If Not recDS Is Nothing Then recDS.Dispose()
        oleadapter.Dispose()

        displayADO.Close()
        cnADO.Close()
        cnADO = Nothing
        displayADO = Nothing
        oleadapter = Nothing
        recDS = Nothing
        dt = Nothing
        Exit Sub

ErrHandler:
    End Sub

    ''' <summary>
    ''' Adds each line of a text file to the ListBox as one item, after any items already present.
    ''' Items.Add raises when the list has a DataSource set, so the list must not be data-bound.
    ''' There is no error handling, so a missing file raises to the caller.
    ''' </summary>
    Public Sub LoadListByLine(ByVal List1 As ListBox, ByVal strFile As String)
        Dim sr As StreamReader, fs As FileStream

        fs = File.OpenRead(strFile)
        sr = New StreamReader(fs)

        ' Peek returns -1 at end of file, so reading stops after the last line, including a last
        ' line without a line break.
        While sr.Peek > -1
            List1.Items.Add(sr.ReadLine)
        End While

        sr.Close()
        fs = Nothing
    End Sub

    ''' <summary>
    ''' Binds the ListBox to every row of a dbf, txt or csv file and displays the first column of
    ''' each row. Unlike the DISTINCT loaders it has no error handler, so failures raise to the
    ''' caller; a missing file returns with the list unchanged.
    ''' </summary>
    Public Sub LoadListByRow(ByVal List1 As ListBox, ByVal strFile As String)
        Dim oleadapter As OleDbDataAdapter
        Dim command As OleDbCommand, displayADO As ADODB.Recordset
        Dim recDS As DataSet, recRS As DataSet
        Dim strConnectionString As String, strADOSQL As String
        Dim dt As DataTable, cnADO As ADODB.Connection
        Dim h As String, strData As String
        Dim attemptsCount As Integer, strParam As String
        Dim lngLoop As Integer
        Dim strNewChar As String = ""
        Dim strFileExtension As String
        Dim fs As System.IO.FileStream, strFilePath As String, sr As System.IO.StreamReader
        Dim strTable As String, strField As String, strLine As String, strSubLine As String
        Dim bExists As Boolean, strFileSubLine As String
        Dim sw As StreamWriter, fsw As FileStream
        Dim bSchemaFound As Boolean

        If File.Exists(strFile) = False Then
            Exit Sub
        End If

        oleadapter = New OleDbDataAdapter
        cnADO = New ADODB.Connection
        dt = New DataTable("moose")
        displayADO = New ADODB.Recordset

        strFileExtension = strFile.Substring(strFile.Length - 3)
        Select Case strFileExtension
            Case "dbf"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' No WHERE and no DISTINCT: every row is listed, duplicates included.
                strADOSQL = "SELECT * FROM " & strTable

                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                ' SELECT * returns the columns in file order, so the list displays the table's own
                ' first column.
                List1.DisplayMember = dt.Columns(0).Caption
            Case "txt"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    ' Appends this file's section when schema.ini lacks one.
                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' New schema.ini with this file's section only.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                ' All rows of the tab-delimited file, read with the header row as column names.
                strADOSQL = "SELECT * FROM " & strTable & ".txt"
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                ' All rows of the csv file under the driver's defaults.
                strADOSQL = "SELECT * FROM " & strTable & ".csv"
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
        End Select

        If Not recDS Is Nothing Then recDS.Dispose()
        oleadapter.Dispose()

        displayADO.Close()
        cnADO.Close()

        cnADO = Nothing
        displayADO = Nothing

        oleadapter = Nothing
        recDS = Nothing
        dt = Nothing
    End Sub

    ''' <summary>
    ''' Binds the ListBox to the distinct values of one column among rows that satisfy a
    ''' caller-written condition. WHERE is added here, so strClause holds only the condition itself,
    ''' such as "ZONE = 'R1'". Errors end the sub silently, as in LoadListWithColumnUniques.
    ''' </summary>
    Public Sub LoadListWithColumnUniquesFromClause(ByVal strFile As String, ByVal strField As String, ByVal List1 As ListBox, ByVal strClause As String)
        On Error GoTo ErrHandler

        If File.Exists(strFile) = False Then
            Exit Sub
        End If
        Dim strTable As String, strFilePath As String, strFileExtension As String
        Dim oleadapter As OleDbDataAdapter, cnADO As ADODB.Connection
        Dim displayADO As ADODB.Recordset, strConnectionString As String
        Dim strADOSQL As String, dt As DataTable, recDS As DataSet

        strFileExtension = strFile.Substring(strFile.Length - 3)
        oleadapter = New OleDbDataAdapter
        cnADO = New ADODB.Connection
        dt = New DataTable("moose")
        displayADO = New ADODB.Recordset

        Select Case strFileExtension
            Case "dbf"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' Example: field STREET with clause "ZONE = 'R1'" gives "SELECT DISTINCT STREET
                ' FROM parcels WHERE ZONE = 'R1'".
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable & " WHERE " & strClause

                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
            Case "txt"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"


                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                Dim sw As StreamWriter, fs As FileStream
                Dim fsw As FileStream, sr As StreamReader
                Dim bSchemaFound As Boolean

                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    ' Appends this file's section when schema.ini has none for it.
                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' New schema.ini with this file's section only.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                ' Text table named with its extension; the condition is inserted after WHERE as
                ' given.
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable & ".txt WHERE " & strClause
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
            Case "csv"
                strTable = strFile.Substring(strFile.LastIndexOf("\") + 1, (strFile.Length - strFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strFile.Substring(0, strFile.LastIndexOf("\")) & "\"
                ' csv variant of the same filtered DISTINCT query.
                strADOSQL = "SELECT DISTINCT " & strField & " FROM " & strTable & ".csv WHERE " & strClause

                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strADOSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                oleadapter.Fill(dt, displayADO)

                List1.DataSource = dt
                List1.DisplayMember = dt.Columns(0).Caption
        End Select

        If Not recDS Is Nothing Then recDS.Dispose()
        oleadapter.Dispose()

        displayADO.Close()
        cnADO.Close()

        cnADO = Nothing
        displayADO = Nothing
        oleadapter = Nothing
        recDS = Nothing
        dt = Nothing
        Exit Sub

ErrHandler:
    End Sub

    ''' <summary>
    ''' Looks up the row of a join file that matches a selected feature's join value and adds its
    ''' columns to the selection output. The first matching row's columns are appended to TXT as
    ''' lines "*NAME: value"; unless isRemoveArrayItem is set, they are also appended to the last
    ''' entry of g_SELECTION_TEXT and the g_frmInfo text box is rebuilt from that array. For dbf
    ''' files on the layer named by m_ParcelLayerName, every matching row is also shown in the
    ''' g_frmMultiAdd grid. Any error ends the sub silently.
    ''' </summary>
    Public Sub AddJoinedDataToOutput(ByVal strLayerName As String, ByVal strDataSetName As String, _
                                     ByVal strJoinField As String, ByVal strJoinItem As String, _
                                     ByVal strJoinFile As String, ByVal strJoinFileField As String, _
                                     ByVal DG As DataGrid, ByVal TXT As TextBox, ByVal isRemoveArrayItem As Boolean)
        On Error GoTo ErrHandler

        Dim strTable As String, strField As String, strJoin As String
        Dim strFoxProConnString As String, strSQL As String
        Dim strFile As String, strConnType As String, strTempFileFullPath As String
        Dim thisFileInfo As FileInfo, strFileName As String, strFileExtension As String
        Dim strFilePath As String, fs As FileStream, sr As StreamReader, dr As OleDbDataReader
        Dim strFileLine As String, strFileSubLine As String, strParam As String
        Dim lngLoop As Integer
        Dim command As OleDbCommand, displayADO As ADODB.Recordset
        Dim recDS As OleDbDataAdapter, recRS As DataSet
        Dim strConnectionString As String, strFoxProSQL As String
        Dim oleadapter As OleDbDataAdapter, dt As DataTable
        Dim cnADO As ADODB.Connection
        Dim i As Integer
        Dim h As String, strData As String
        Dim strJoinData As String

        Dim sw As StreamWriter
        Dim fsw As FileStream
        Dim bSchemaFound As Boolean

        Dim Adapter As Odbc.OdbcDataAdapter
        Dim ds As DataSet

        ' "NONE" in any case marks a layer with no join, and the sub does nothing.
        If strJoinField = "NONE" Then Exit Sub
        Dim strKey As String = "r2d2"

        If System.IO.File.Exists(strJoinFile) = False Then Exit Sub

        ' Suffix dispatch ignores case; an unknown suffix does nothing.
        strFileExtension = strJoinFile.Substring(strJoinFile.Length - 3)
        Select Case strFileExtension
            Case "dbf"
                strTable = strJoinFile.Substring(strJoinFile.LastIndexOf("\") + 1, (strJoinFile.Length - strJoinFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".dbf", "")
                strFilePath = strJoinFile.Substring(0, strJoinFile.LastIndexOf("\")) & "\"
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                oleadapter = New OleDbDataAdapter
                dt = New DataTable(strDataSetName)
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFilePath & ";InternetTimeout=300000;Transact Updates=False"
                ' LIKE match with single quotes doubled; this exact SQL text is also stored on the
                ' form below.
                strSQL = "SELECT * FROM " & strTable & " WHERE " & strJoinFileField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                ' Only dbf joins on the layer named by m_ParcelLayerName fill the grid; txt and
                ' csv joins skip this step. The form's h_layer, h_map, h_query and h_path text
                ' boxes receive the layer, current map, exact SQL and folder used for the lookup.
                If m_ParcelLayerName = strLayerName Then
                    ' Fill reads every matching row into dt, named after strDataSetName, so
                    ' lblCount shows the number of matches.
                    oleadapter.Fill(dt, displayADO)
                    g_frmMultiAdd.DG_ATTRIBUTES.DataSource = dt
                    g_frmMultiAdd.lblCount.Text = "items found: " & dt.Rows.Count
                    g_frmMultiAdd.GroupBox2.Text = "Addresses found for the last selected parcel... ID: " & strJoinItem
                    g_frmMultiAdd.h_layer.Text = strLayerName
                    g_frmMultiAdd.h_map.Text = g_CurrentMapName
                    g_frmMultiAdd.h_query.Text = strSQL
                    g_frmMultiAdd.h_path.Text = strFilePath
                End If


                ' Moves back to the first match when the recordset has rows, so the fields read
                ' below come from the first matching row even after the Fill above.
                If displayADO.BOF = False Then displayADO.MoveFirst()
                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        ' Each field becomes a new line "*NAME: value" with the name upper-cased,
                        ' always with the "*" prefix. Example: fields ZONE and ACRES holding R1
                        ' and 2.5 give vbCrLf & "*ZONE: R1" & vbCrLf & "*ACRES: 2.5".
                        For i = 0 To displayADO.Fields.Count - 1
                            strJoinData = strJoinData & vbCrLf & "*" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value
                        Next i
                        ' Only the first matching row goes into the text, even when the grid above
                        ' lists several.
                        TXT.AppendText(strJoinData)

                        If isRemoveArrayItem = False Then
                            ' Works on the newest entry of g_SELECTION_TEXT; with an empty array
                            ' the index is -1, which raises and ends the sub through the silent
                            ' handler.
                            h = g_SELECTION_TEXT(g_SELECTION_TEXT.Length - 1)
                            ' Alternating trims of line feed and carriage return strip up to three
                            ' trailing CR LF pairs, so the join lines attach directly under the
                            ' entry's last text line. Example: "PIN: 12" & vbCrLf & vbCrLf becomes
                            ' "PIN: 12".
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))

                            ' The entry gets the join lines plus two line breaks, restoring the
                            ' blank line that separates entries.
                            g_SELECTION_TEXT(g_SELECTION_TEXT.Length - 1) = h & strJoinData & vbCrLf & vbCrLf

                            ' The info box is cleared and rebuilt from the whole array, so it
                            ' mirrors g_SELECTION_TEXT; in this branch each entry is preceded by
                            ' two lines of asterisks.
                            g_frmInfo.TextBox1.Clear()
                            For i = 0 To g_SELECTION_TEXT.Length - 1
                                g_frmInfo.TextBox1.AppendText("**********************************************************" & vbCrLf)
                                g_frmInfo.TextBox1.AppendText("**********************************************************" & vbCrLf)
                                g_frmInfo.TextBox1.AppendText(g_SELECTION_TEXT(i))
                            Next i

                        End If

                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                ' Closed after the grid and text have been filled, since Fill and the field reads
                ' both need the open recordset.
                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
            Case "txt"
                strTable = strJoinFile.Substring(strJoinFile.LastIndexOf("\") + 1, (strJoinFile.Length - strJoinFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".txt", "")
                strFilePath = strJoinFile.Substring(0, strJoinFile.LastIndexOf("\")) & "\"

                '
                'CHECK TXT CONTAINING FOLDER FOR EXISTENCE OF SCHEMA.INI FILE
                '   IF FOUND, VERIFY THAT OUR SOURCE FILE HAS A LINE FOR IT
                '       IF NO LINE EXISTS, THEN APPEND AN ENTRY TO IT, SO THAT IT WILL BE A TAB DELIMITED FILE WITH HEADER RECORDS
                '   IF NOT FOUND, THEN WE WRITE A NEW SCHEMA.INI FILE
                '
                If File.Exists(strFilePath & "schema.ini") Then
                    '   CHECK TO SEE IF CURRENT SOURCE FILE EXISTS IN SCHEMA.INI
                    fs = File.OpenRead(strFilePath & "schema.ini")
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        If sr.ReadLine = "[" & strTable & ".txt]" Then bSchemaFound = True : Exit While
                    End While
                    sr.Close()

                    ' Appends this file's section when schema.ini has none for it.
                    If bSchemaFound = False Then
                        '   WE DIDN'T FIND SCHEMA FOR THIS FILE, SO WE NEED TO APPEND A NEW ENTRY FOR THIS FILE
                        sw = File.AppendText(strFilePath & "schema.ini")
                        sw.Write("[" & strTable & ".txt]")
                        sw.WriteLine()
                        sw.Write("ColNameHeader = True")
                        sw.WriteLine()
                        sw.Write("Format = TabDelimited")
                        sw.WriteLine()
                        sw.Write("CharacterSet=ANSI")
                        sw.WriteLine()
                        sw.Close()
                    End If
                Else
                    '   WE DIDN'T FIND A SCHEMA FOR THIS SOURCE TXT FILE
                    File.Create(strFilePath & "schema.ini").Close()
                    ' New schema.ini with this file's section only.
                    fsw = File.OpenWrite(strFilePath & "schema.ini")
                    sw = New StreamWriter(fsw)
                    sw.Write("[" & strTable & ".txt]")
                    sw.WriteLine()
                    sw.Write("ColNameHeader = True")
                    sw.WriteLine()
                    sw.Write("Format = TabDelimited")
                    sw.WriteLine()
                    sw.Write("CharacterSet=ANSI")
                    sw.WriteLine()
                    sw.Close()
                End If

                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                ' Same LIKE lookup as the dbf branch; no grid is filled for text files.
                strSQL = "SELECT * FROM " & strTable & ".txt WHERE " & strJoinFileField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "text;HDR=Yes;FMT=Delimited" & Chr(34), "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        ' Same "*NAME: value" lines as the dbf branch, taken from the first
                        ' matching row.
                        For i = 0 To displayADO.Fields.Count - 1
                            strJoinData = strJoinData & vbCrLf & "*" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value
                        Next i
                        TXT.AppendText(strJoinData)

                        If isRemoveArrayItem = False Then
                            ' Newest selection entry; an empty array raises and ends the sub
                            ' silently.
                            h = g_SELECTION_TEXT(g_SELECTION_TEXT.Length - 1)
                            ' Strips up to three trailing CR LF pairs before the join lines are
                            ' attached.
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))

                            ' Adds the join lines and two line breaks to the newest entry.
                            g_SELECTION_TEXT(g_SELECTION_TEXT.Length - 1) = h & strJoinData & vbCrLf & vbCrLf

                            g_frmInfo.TextBox1.Clear()
                            ' In this branch the two asterisk lines are written once before all
                            ' entries, not before each entry as in the dbf branch.
                            g_frmInfo.TextBox1.AppendText("**********************************************************" & vbCrLf)
                            g_frmInfo.TextBox1.AppendText("**********************************************************" & vbCrLf)

                            For i = 0 To g_SELECTION_TEXT.Length - 1

                                g_frmInfo.TextBox1.AppendText(g_SELECTION_TEXT(i))
                            Next i

                        End If

                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
            Case "csv"
                strTable = strJoinFile.Substring(strJoinFile.LastIndexOf("\") + 1, (strJoinFile.Length - strJoinFile.LastIndexOf("\") - 1))
                strTable = strTable.Replace(".csv", "")
                strFilePath = strJoinFile.Substring(0, strJoinFile.LastIndexOf("\")) & "\"
                Adapter = New Odbc.OdbcDataAdapter
                ds = New DataSet
                ' csv variant of the same LIKE lookup; no grid is filled.
                strSQL = "SELECT * FROM " & strTable & ".csv WHERE " & strJoinFileField & " LIKE '" & Replace(strJoinItem, "'", "''") & "'"
                cnADO = New ADODB.Connection
                displayADO = New ADODB.Recordset
                cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=Text", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
                displayADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If displayADO.BOF = False Then
                    If displayADO.EOF = False Then

                        ' Same "*NAME: value" lines from the first matching row.
                        For i = 0 To displayADO.Fields.Count - 1
                            strJoinData = strJoinData & vbCrLf & "*" & UCase(displayADO.Fields(i).Name) & ": " & displayADO.Fields(i).Value
                        Next i
                        TXT.AppendText(strJoinData)

                        If isRemoveArrayItem = False Then
                            ' Newest selection entry; an empty array ends the sub silently.
                            h = g_SELECTION_TEXT(g_SELECTION_TEXT.Length - 1)
                            ' Strips up to three trailing CR LF pairs, as in the dbf branch.
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))
                            h = h.TrimEnd(Chr(10))
                            h = h.TrimEnd(Chr(13))

                            ' The entry gains the join lines followed by a blank line.
                            g_SELECTION_TEXT(g_SELECTION_TEXT.Length - 1) = h & strJoinData & vbCrLf & vbCrLf

                            g_frmInfo.TextBox1.Clear()
                            ' Asterisk lines once before all entries, as in the txt branch.
                            g_frmInfo.TextBox1.AppendText("**********************************************************" & vbCrLf)
                            g_frmInfo.TextBox1.AppendText("**********************************************************" & vbCrLf)

                            For i = 0 To g_SELECTION_TEXT.Length - 1
                                g_frmInfo.TextBox1.AppendText(g_SELECTION_TEXT(i))
                            Next i

                        End If

                    End If
                End If

                ds.Dispose()
                Adapter.Dispose()
                ds = Nothing
                Adapter = Nothing

                displayADO.Close()
                cnADO.Close()
                cnADO = Nothing
                displayADO = Nothing
        End Select

ExitFunction:

        Exit Sub
' Empty handler: any error ends the sub without a message.
ErrHandler:
    End Sub

    ''' <summary>
    ''' Writes strData to FullPath, replacing any existing file, and returns True on success. On
    ''' failure it returns False and puts the exception message into ErrInfo, which is ByRef so the
    ''' caller can read it.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, _
     ByVal FullPath As String, _
     Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Dim objReader As StreamWriter
        Try
            ' A StreamWriter built from a path alone creates or overwrites the file and writes
            ' UTF-8.
            objReader = New StreamWriter(FullPath)
            objReader.Write(strData)
            objReader.Close()
            bAns = True
        Catch Ex As Exception
            ' Closing in the Catch releases the file when the failure came after it was opened; a
            ' failure while closing is ignored so ErrInfo keeps the original message.
            If Not objReader Is Nothing Then
                Try
                    objReader.Close()
                Catch
                End Try
            End If
            ErrInfo = Ex.Message
        End Try
        Return bAns
    End Function

    ''' <summary>
    ''' Reads a whole text file into one string. On failure ErrInfo receives the exception message
    ''' and the function returns Nothing, since the Catch block assigns no result.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
        Dim strContents As String
        Dim objReader As StreamReader
        Try

            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Copies the files directly inside strInDir, not its subfolders, to strOutDir, updating the
    ''' progress form as it goes, and sets the given attributes on each copy. With checkDate set, a
    ''' file is copied only when the destination is missing or has an older last-write time. The
    ''' first failing file shows a message and ends the sub, so the remaining files are not copied.
    ''' </summary>
    Public Sub CopyFiles(ByVal strInDir As String, ByVal strOutDir As String, ByVal isOverwrite As Boolean, ByVal checkDate As Boolean, _
                         ByVal FormCopy As frmCopy, ByVal fileAttributes As System.IO.FileAttributes)
        On Error GoTo ErrHandler

        FormCopy.lblCopy.Visible = False
        FormCopy.lblFrom.Text = strInDir
        FormCopy.lblFrom.Refresh()
        FormCopy.lblTo.Text = strOutDir
        FormCopy.lblTo.Refresh()
        FormCopy.ProgressBar2.Value = 0
        FormCopy.Refresh()

        Dim i As Integer

        ' A missing folder ends the sub with no message and nothing copied, after the form labels
        ' have already been set.
        If Directory.Exists(strOutDir) = False Then Exit Sub
        If Directory.Exists(strInDir) = False Then Exit Sub

        Dim dt_SourceDate As Date
        Dim dt_OutputDate As Date
        Dim strSourceFile As String
        Dim strClientFile As String
        Dim strFiles() As String = Directory.GetFiles(strInDir, "*.*")

        ' Maximum is the file count while Value runs from 0 to count - 1, so the bar stops one
        ' step short of full.
        FormCopy.ProgressBar2.Maximum = strFiles.GetLength(0)

        For i = 0 To strFiles.GetLength(0) - 1
            FormCopy.ProgressBar2.Value = i
            FormCopy.Refresh()
            strSourceFile = strFiles(i)
            ' The destination is strOutDir followed by the source path with strInDir removed, so
            ' both folders must be given in the same trailing-separator form. Example: in
            ' "C:\Src\", out "D:\Dst\" and file "C:\Src\a.shp" give "D:\Dst\a.shp".
            strClientFile = strOutDir & Replace(strSourceFile, strInDir, "")
            If checkDate = True Then
                If File.Exists(strClientFile) Then
                    dt_SourceDate = File.GetLastWriteTime(strSourceFile)
                    dt_OutputDate = File.GetLastWriteTime(strClientFile)
                    ' Equal times skip the copy; only a strictly older destination is replaced.
                    ' The replacement needs isOverwrite True, or File.Copy raises because the
                    ' destination exists and the handler ends the sub.
                    If dt_OutputDate < dt_SourceDate Then
                        ' lblCopy becomes visible on the first real copy and stays visible for the
                        ' rest of the run.
                        FormCopy.lblCopy.Visible = True
                        FormCopy.lblCopy.Refresh()
                        File.Copy(sourceFileName:=strSourceFile, destFileName:=strClientFile, overwrite:=isOverwrite)
                        File.SetAttributes(strClientFile, fileAttributes)
                    End If
                Else
                    ' Destination missing: copied regardless of dates.
                    FormCopy.lblCopy.Visible = True
                    FormCopy.lblCopy.Refresh()
                    File.Copy(sourceFileName:=strSourceFile, destFileName:=strClientFile, overwrite:=isOverwrite)
                    File.SetAttributes(strClientFile, fileAttributes)
                End If
            Else
                ' Without date checking every file is copied; an existing destination then needs
                ' isOverwrite True.
                FormCopy.lblCopy.Visible = True
                FormCopy.lblCopy.Refresh()
                File.Copy(sourceFileName:=strSourceFile, destFileName:=strClientFile, overwrite:=isOverwrite)
                ' Attributes are set on every copied file, replacing those carried over from the
                ' source.
                File.SetAttributes(strClientFile, fileAttributes)
            End If
        Next i

        strFiles = Nothing
ExitFunction:

        Exit Sub
ErrHandler:
        MsgBox("There was an error copying files from: " & vbCrLf & strInDir & vbCrLf & "To: " & vbCrLf & strOutDir)

    End Sub

    ''' <summary>
    ''' Loads 18 tuning settings from Config\advanced.txt under g_AppPath into globals, one value
    ''' per line in a fixed order. A missing file, or one whose line count is not exactly 18, is
    ''' first rewritten with default values. The same defaults appear three times, in the file
    ''' writer, in the Catch block and in the blank-value checks, all in the same order, so adding
    ''' or moving a setting means changing all three together with the count of 18.
    ''' </summary>
    Public Sub ReadAdvancedConfigFile()
        Dim fs As FileStream, sw As StreamWriter, fs2 As FileStream
        Dim sr As StreamReader, lngLine As Integer

        If File.Exists(g_AppPath & "Config\advanced.txt") = False Then
            'MAKE NEW FILE
            File.Create(g_AppPath & "Config\advanced.txt").Close()
            fs = File.OpenWrite(g_AppPath & "Config\advanced.txt")
            sw = New StreamWriter(fs)
            ' Defaults in line order: 1.5, 1.5, .00001, 1000, 1, 16, 1, 1, 300, 300, 300, 300,
            ' 50000, 1, 1, 1, 0, 20, eighteen lines matching the eighteen reads below.
            sw.Write("1.5")
            sw.WriteLine()
            sw.Write("1.5")
            sw.WriteLine()
            sw.Write(".00001")
            sw.WriteLine()
            sw.Write("1000")
            sw.WriteLine()
            sw.Write("1")
            sw.WriteLine()
            sw.Write("16")
            sw.WriteLine()
            sw.Write("1")
            sw.WriteLine()
            sw.Write("1")
            sw.WriteLine()
            sw.Write("300")
            sw.WriteLine()
            sw.Write("300")
            sw.WriteLine()
            sw.Write("300")
            sw.WriteLine()
            sw.Write("300")
            sw.WriteLine()
            sw.Write("50000")
            sw.WriteLine()
            sw.Write("1")
            sw.WriteLine()
            sw.Write("1")
            sw.WriteLine()
            sw.Write("1")
            sw.WriteLine()
            sw.Write("0")
            sw.WriteLine()
            sw.Write("20")
            sw.WriteLine()
            sw.Close()
        Else
            fs2 = File.OpenRead(g_AppPath & "Config\advanced.txt")
            sr = New StreamReader(fs2)
            While sr.Peek > -1
                ' Lines are counted with Peek, so a final line without a line break still counts,
                ' and blank lines count too.
                lngLine += 1
                Dim strline As String = sr.ReadLine()
            End While
            sr.Close()
            fs2 = Nothing

            ' Any other count would shift the positional reads below, so the file is deleted and
            ' rewritten with the eighteen defaults.
            If lngLine <> 18 Then
                File.Delete(g_AppPath & "Config\advanced.txt")
                File.Create(g_AppPath & "Config\advanced.txt").Close()
                fs = File.OpenWrite(g_AppPath & "Config\advanced.txt")
                sw = New StreamWriter(fs)
                sw.Write("1.5")
                sw.WriteLine()
                sw.Write("1.5")
                sw.WriteLine()
                sw.Write(".00001")
                sw.WriteLine()
                sw.Write("1000")
                sw.WriteLine()
                sw.Write("1")
                sw.WriteLine()
                sw.Write("16")
                sw.WriteLine()
                sw.Write("1")
                sw.WriteLine()
                sw.Write("1")
                sw.WriteLine()
                sw.Write("300")
                sw.WriteLine()
                sw.Write("300")
                sw.WriteLine()
                sw.Write("300")
                sw.WriteLine()
                sw.Write("300")
                sw.WriteLine()
                sw.Write("50000")
                sw.WriteLine()
                sw.Write("1")
                sw.WriteLine()
                sw.Write("1")
                sw.WriteLine()
                sw.Write("1")
                sw.WriteLine()
                sw.Write("0")
                sw.WriteLine()
                sw.Write("20")
                sw.WriteLine()
                sw.Close()
            End If
        End If

        Dim fs3 As FileStream
        Dim sr2 As StreamReader

        Try

            fs3 = File.OpenRead(g_AppPath & "Config\advanced.txt")
            sr2 = New StreamReader(fs3)

            g_dblGenTol = sr2.ReadLine
            g_dblGenBufferTol = sr2.ReadLine
            g_LookStep = sr2.ReadLine
            g_SelectWithinBufferAddAmount = sr2.ReadLine
            g_BufferPercentIncrease = sr2.ReadLine
            g_SweepAngleDiv = sr2.ReadLine
            g_doLocImage = sr2.ReadLine
            g_doPhotoImage = sr2.ReadLine
            g_DontLocIfMoreThan = sr2.ReadLine
            g_AddSelTextLimit = sr2.ReadLine
            g_TooManyToHighlight = sr2.ReadLine
            g_TooManyToSelect = sr2.ReadLine
            g_TooManyRecordsToSearchListsOnEachCharClick = sr2.ReadLine
            g_isStreetList = sr2.ReadLine
            g_isParcelIDList = sr2.ReadLine
            g_isOwnerList = sr2.ReadLine
            g_isRubberBandBuffer = sr2.ReadLine
            g_PrintAllLimit = sr2.ReadLine

            sr2.Close()
            fs3 = Nothing
        Catch ex As Exception
            ' If opening or reading fails, every setting falls back to its default, the same
            ' values written to a new file.
            g_dblGenTol = 1.5
            g_dblGenBufferTol = 1.5
            g_LookStep = ".00001"
            g_SelectWithinBufferAddAmount = 1000
            g_BufferPercentIncrease = 1
            g_SweepAngleDiv = 16
            g_doLocImage = 1
            g_doPhotoImage = 1
            g_DontLocIfMoreThan = 300
            g_AddSelTextLimit = 300
            g_TooManyToHighlight = 300
            g_TooManyToSelect = 300
            g_TooManyRecordsToSearchListsOnEachCharClick = 50000
            g_isStreetList = 1
            g_isParcelIDList = 1
            g_isOwnerList = 1
            g_isRubberBandBuffer = 0
            g_PrintAllLimit = 20
        End Try

        ' A blank line leaves a setting empty; each such setting is replaced by its default here.
        If g_dblGenTol = "" Then g_dblGenTol = 1.5
        If g_dblGenBufferTol = "" Then g_dblGenBufferTol = 1.5
        If g_LookStep = "" Then g_LookStep = ".00001"
        If g_SelectWithinBufferAddAmount = "" Then g_SelectWithinBufferAddAmount = 1000
        If g_BufferPercentIncrease = "" Then g_BufferPercentIncrease = 1
        If g_SweepAngleDiv = "" Then g_SweepAngleDiv = 16
        If g_doLocImage = "" Then g_doLocImage = 1
        If g_doPhotoImage = "" Then g_doPhotoImage = 1
        If g_DontLocIfMoreThan = "" Then g_DontLocIfMoreThan = 300
        If g_AddSelTextLimit = "" Then g_AddSelTextLimit = 300
        If g_TooManyToHighlight = "" Then g_TooManyToHighlight = 300
        If g_TooManyToSelect = "" Then g_TooManyToSelect = 300
        If g_TooManyRecordsToSearchListsOnEachCharClick = "" Then g_TooManyRecordsToSearchListsOnEachCharClick = 50000
        If g_isStreetList = "" Then g_isStreetList = 1
        If g_isParcelIDList = "" Then g_isParcelIDList = 1
        If g_isOwnerList = "" Then g_isOwnerList = 1
        If g_isRubberBandBuffer = "" Then g_isRubberBandBuffer = 0
        If g_PrintAllLimit = "" Then g_PrintAllLimit = 20
    End Sub

    ''' <summary>
    ''' Reads the network configuration from strFile and, when licensing is managed, the seat count
    ''' from a license file in the network "MANAGER" folder. Returns 1 when the configuration file
    ''' was read and 2 when licensing is managed but the MANAGER folder is missing; when no branch
    ''' assigns a result the return is 0. There is no error handler, so a missing license file
    ''' raises to the caller.
    ''' </summary>
    Public Function ReadNetworkLicenseConfigFile(ByVal strFile As String, ByVal strLicenseFile As String) As Integer
        '1 = success
        '2 = failure

        Dim fs As FileStream, sr As StreamReader

        If File.Exists(strFile) = True Then

            fs = File.OpenRead(strFile)
            sr = New StreamReader(fs)

            ' Lines are read in groups of four: network path, user-folder flag, license-managed
            ' flag and network-directory flag. A longer file repeats the assignments, so the last
            ' group wins.
            While sr.Peek() > -1
                g_NetworkPath = sr.ReadLine()
                g_UseUserDir = sr.ReadLine()
                g_isLicenseManaged = sr.ReadLine()
                g_isNetworkDirectory = sr.ReadLine()
                ' A path starting with "#" names an environment variable whose value, plus a
                ' backslash, becomes the path. Example: "#GISROOT" with GISROOT set to
                ' "\\host\gis" gives "\\host\gis\". Other paths get a trailing backslash unless
                ' they already end in "\" or "/".
                If g_NetworkPath.StartsWith("#") = True Then
                    g_NetworkPath = Environment.GetEnvironmentVariable(g_NetworkPath.Remove(0, 1)) & "\"
                Else
                    If g_NetworkPath.EndsWith("\") = False And g_NetworkPath.EndsWith("/") = False Then
                        g_NetworkPath = g_NetworkPath & "\"
                    End If
                End If
            End While

            sr.Close()
            fs = Nothing
            ReadNetworkLicenseConfigFile = 1
        Else
            'No file so nothing to do...
        End If

        ' CDbl converts the flag text; a value above zero turns on managed licensing.
        If CDbl(g_isLicenseManaged) > 0 Then
            ' g_NetworkPath already ends with a separator, so "MANAGER\" is appended directly.
            g_LicenseDirectory = g_NetworkPath & "MANAGER\"
            If Directory.Exists(g_LicenseDirectory) Then

                fs = File.OpenRead(g_LicenseDirectory & strLicenseFile)
                sr = New StreamReader(fs)

                While sr.Peek() > -1
                    ' Only the first line is used: it is decrypted with DeCrypt, converted to a
                    ' number and divided by 314159. Example: a decrypted "3141590" gives a license
                    ' number of 10.
                    g_LicenseNumber = CDbl(DeCrypt(sr.ReadLine, "skywalker")) / 314159
                    Exit While
                End While

                sr.Close()
                fs = Nothing
            Else
                ' MANAGER folder missing: the result is 2 and g_LicenseNumber keeps whatever value
                ' it had.
                ReadNetworkLicenseConfigFile = 2
            End If
        End If

    End Function

    ''' <summary>
    ''' Claims one seat by opening one *.loc file in strDir for writing and keeping that stream open
    ''' in LicenseFileStream. File.OpenWrite opens with no sharing, so a file already held by
    ''' another instance throws and the next file is tried. Returns True on the first file opened,
    ''' and False when the folder is missing, when more files would be tried than g_LicenseNumber
    ''' allows, or when every attempt fails.
    ''' </summary>
    Public Function NetworkLicenseCheck(ByVal strDir As String) As Boolean
        Dim i As Integer
        Dim j As Integer

        If Directory.Exists(strDir) = True Then
            Dim strFiles() As String = Directory.GetFiles(strDir, "*.loc")

            ' j counts attempts and is checked before each open, so at most g_LicenseNumber files
            ' are tried. Example: with a license number of 2 and three held files, attempts 1 and
            ' 2 fail and the third pass stops with False.
            For i = 0 To strFiles.GetLength(0) - 1
                j = j + 1
                If j > CDbl(g_LicenseNumber) Then
                    NetworkLicenseCheck = False
                    Exit For
                End If
                Try
                    ' On success the stream stays open in LicenseFileStream until UnlockLicenseKey
                    ' closes it; that held handle keeps other instances from opening the same
                    ' file.
                    LicenseFileStream = File.OpenWrite(strFiles(i))
                    If LicenseFileStream.CanWrite = True Then
                        NetworkLicenseCheck = True
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            Next i
        Else
            MsgBox("Can't find Network License Manager directory: " & vbCrLf & strDir)
            NetworkLicenseCheck = False
        End If

    End Function

    ''' <summary>
    ''' Releases the seat taken by NetworkLicenseCheck by closing the held .loc stream; with no
    ''' stream held it does nothing. It returns Nothing.
    ''' </summary>
    Public Function UnlockLicenseKey()
        If Not LicenseFileStream Is Nothing Then
            LicenseFileStream.Close()
            LicenseFileStream = Nothing
        End If
    End Function
End Module
