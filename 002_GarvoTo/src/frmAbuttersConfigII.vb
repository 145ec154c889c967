' Lets the user pick a layer and eight field choices for the tool form it is opened from, then
' saves them to two plain files in the plugin's AbuttersTool folder. While it is open, Load
' disables the tool form, copies its layer list and makes each combo box's text part read-only.
' Choosing a layer fills the field list from modDataAccess, and clicking fields toggles them into
' a second list. Continue writes the "fields" file and rewrites the "config" file in a fixed
' order, then closes. Every close path re-enables the tool form through FormClosed.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb

Public Class frmAbuttersConfigII
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The owning tool form, set only by the second constructor; Load and both buttons use it
    ''' without a check, so the parameterless constructor leaves Load to fall into its error
    ''' handler.
    ''' </summary>
    Private callingForm As frmAbuttersTool

    'Use format- FindWindowEx(Long, Long, String, String) Returns Long
    Private Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hWnd1 As IntPtr, ByVal hWnd2 As Int32, ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr
    ''' <summary>
    ''' Win32 edit-control message; sent with wParam True, it makes the edit box read-only.
    ''' </summary>
    Private Const EM_SETREADONLY As Int32 = &HCF
    'Use format - SendMessage(Long, Long, Boolean, Long) Returns Long
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Int32, ByVal wParam As Boolean, ByVal lParam As Int32) As Int32

    ''' <summary>
    ''' Leaves callingForm as Nothing.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Links this form to the tool form whose layer list it copies and whose controls it
    ''' re-enables.
    ''' </summary>
    Public Sub New(ByVal newCallingForm As frmAbuttersTool)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        callingForm = newCallingForm
    End Sub

    ''' <summary>
    ''' Disables the caller so it cannot be used until this form closes. It copies the layer items
    ''' in index order and then selects the caller's current layer; when that layer is found, the
    ''' index change runs comboLayers_SelectedIndexChanged and fills the field list.
    ''' </summary>
    Private Sub frmAbuttersConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        callingForm.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        Dim i As Integer
        For i = 0 To callingForm.comboLayers.Items.Count - 1
            comboLayers.Items.Add(callingForm.comboLayers.Items(i))
        Next

        comboLayers.SelectedItem = callingForm.comboLayers.SelectedItem

        'Disable text box of combo box - fixes bug where text is editable
        Dim hwndEdit As IntPtr

        ' Looks for the first child window of class EDIT inside the combo. A combo without an edit
        ' part returns IntPtr.Zero and is skipped.
        hwndEdit = FindWindowEx(Me.comboLayers.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If
        'sets comboBox1
        hwndEdit = FindWindowEx(Me.ComboBox1.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If
        'sets comboBox2
        hwndEdit = FindWindowEx(Me.ComboBox2.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If
        'sets comboBox3
        hwndEdit = FindWindowEx(Me.ComboBox3.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If
        'sets comboBox4
        hwndEdit = FindWindowEx(Me.ComboBox4.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If
        'sets comboBox5
        hwndEdit = FindWindowEx(Me.ComboBox5.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If
        'sets comboBox6
        hwndEdit = FindWindowEx(Me.ComboBox6.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If
        'sets comboBox7
        hwndEdit = FindWindowEx(Me.ComboBox7.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If
        'sets comboBox8
        hwndEdit = FindWindowEx(Me.ComboBox8.Handle, 0, "EDIT", Nothing)
        If Not hwndEdit.Equals(IntPtr.Zero) Then
            SendMessage(hwndEdit, EM_SETREADONLY, True, 0)
        End If

        Me.Cursor = Nothing
        Exit Sub
' Any failure above lands here with the caller still disabled; FormClosed re-enables it later.
ErrorHandler:
        Me.Cursor = Nothing
        MsgBox("Error loading form.")
    End Sub

    ''' <summary>
    ''' Runs on every close, including the title-bar close button, so the caller is never left
    ''' disabled; the Nothing check covers the parameterless constructor.
    ''' </summary>
    Private Sub frmAbuttersConfigII_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If Not callingForm Is Nothing Then callingForm.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the file line by line and decrypts each line with modEncrypt.DeCrypt. When a decrypted
    ''' line equals strKey, it returns the decrypted line that follows. Otherwise it returns
    ''' Nothing, including when the file is missing or an error occurs.
    ''' </summary>
    Private Function readGis2(ByVal strGISfile As String, ByVal strKey As String) As String
        Dim strReadLine As String
        Dim i As Long

        On Error GoTo ErrorHandler
        If Not System.IO.File.Exists(strGISfile) Then
            MsgBox(strGISfile & " not found")
            Exit Function
        End If

        Dim datafs As System.IO.FileStream = System.IO.File.OpenRead(strGISfile)
        Dim datafsRead As System.IO.StreamReader = New System.IO.StreamReader(datafs)

        ' The test runs after each line is decrypted, so reaching the decrypted "#END_MAIN" line
        ' ends the search; with Option Compare Text this comparison, and Case strKey below, ignore
        ' letter case.
        Do Until strReadLine = "#END_MAIN"
            Dim strLine As String = datafsRead.ReadLine
            strReadLine = modEncrypt.DeCrypt(strLine, "skywalker")
            Select Case strReadLine
                Case strKey
                    strLine = datafsRead.ReadLine
                    strReadLine = modEncrypt.DeCrypt(strLine, "skywalker")
                    readGis2 = strReadLine
                    Exit Do
            End Select

            ' Counts only lines that did not match, which caps the scan when no end marker is ever
            ' found.
            i = i + 1
            If i > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        datafsRead.Close()

        Exit Function
' Closes the stream if it was opened, then shows the file and key; the function returns Nothing.
ErrorHandler:
        If Not datafs Is Nothing Then datafs.Close()
        MsgBox("Error reading .gis file: " & strGISfile & vbCrLf & "Key: " & strKey)
    End Function

    ''' <summary>
    ''' Closes without writing either file.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        callingForm.Enabled = True
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        On Error GoTo ErrorHandler
        Me.Cursor = Cursors.WaitCursor
        callingForm.Enabled = True
        callingForm.GroupBox1.Enabled = True
        callingForm.GroupBox2.Enabled = True
        callingForm.GroupBox3.Enabled = True

        'Added in 2.6. Configuration saved - make Configure button black
        callingForm.btnConfig.ForeColor = System.Drawing.Color.Black

        callingForm.comboLayers.SelectedItem = comboLayers.SelectedItem

        Dim configDir As String
        Dim fieldsPath As String
        ' g_PluginPath is joined without a separator, so it must already end with one.
        configDir = g_PluginPath & "AbuttersTool\"
        fieldsPath = configDir & "fields"
        Dim strConfig As String
        strConfig = configDir & "config"
        Dim configFs As System.IO.FileStream
        Dim fs As System.IO.FileStream
        Dim configSrW As System.IO.StreamWriter
        ' Deleting and re-creating gives an empty file; OpenWrite alone does not truncate, so a
        ' shorter write would leave old bytes at the end.
        If System.IO.File.Exists(fieldsPath) Then
            System.IO.File.Delete(fieldsPath)
            System.IO.File.Create(fieldsPath).Close()
        Else
            System.IO.File.Create(fieldsPath).Close()
        End If
        configFs = System.IO.File.OpenWrite(fieldsPath)
        configSrW = New System.IO.StreamWriter(configFs)

        ' Line order is ComboBox1 to 4, then ComboBox8, then ComboBox5 to 7. A combo with no
        ' selection still produces an empty line, so the file always has eight lines.
        configSrW.WriteLine(ComboBox1.SelectedItem)
        configSrW.WriteLine(ComboBox2.SelectedItem)
        configSrW.WriteLine(ComboBox3.SelectedItem)
        configSrW.WriteLine(ComboBox4.SelectedItem)
        configSrW.WriteLine(ComboBox8.SelectedItem)
        configSrW.WriteLine(ComboBox5.SelectedItem)
        configSrW.WriteLine(ComboBox6.SelectedItem)
        configSrW.WriteLine(ComboBox7.SelectedItem)

        configSrW.Close()
        configFs.Close()
        configFs = Nothing

        Dim strConfigLine As String
        Dim configFsRead As System.IO.FileStream
        ' If "config" does not exist, an empty one is created first so that no old values are
        ' read back.
        If Not System.IO.File.Exists(strConfig) Then System.IO.File.Create(strConfig).Close()
        configFsRead = System.IO.File.OpenRead(strConfig)
        Dim reader As System.IO.StreamReader = New System.IO.StreamReader(configFsRead)
        Dim lineCount As Integer
        Dim coord As Boolean
        Dim offset As String
        Dim scale As String
        Dim source As String
        Dim density As String
        ' This first pass only counts lines, to decide whether old values should be read back.
        Do While reader.Peek > -1
            strConfigLine = reader.ReadLine
            lineCount = lineCount + 1
        Loop

        reader.Close()
        configFsRead.Close()
        configFsRead = Nothing
        ' Old values are read back whenever the file has lines. A line the file lacks stays
        ' Nothing and is written as an empty line.
        If lineCount > 0 Then
            coord = True
        End If

        ' The reader is reopened so that this second pass starts at the top. Example: a config
        ' holding A, B, C, D with layer "Parcels" selected is rewritten as A, B, Parcels, D; the
        ' value read into scale is discarded.
        configFsRead = System.IO.File.OpenRead(strConfig)
        reader = New System.IO.StreamReader(configFsRead)
        If coord = True Then
            source = reader.ReadLine
            offset = reader.ReadLine
            scale = reader.ReadLine
            density = reader.ReadLine
        End If

        reader.Close()
        configFsRead.Close()
        configFsRead = Nothing

        If System.IO.File.Exists(strConfig) Then
            System.IO.File.Delete(strConfig)
            System.IO.File.Create(strConfig).Close()
        Else
            System.IO.File.Create(strConfig).Close()
        End If

        fs = System.IO.File.OpenWrite(strConfig)
        Dim sr As System.IO.StreamWriter = New System.IO.StreamWriter(fs)

        ' Write with Nothing writes no text, and each WriteLine adds the line break, so the file
        ' always ends up with four lines.
        sr.Write(source)
        sr.WriteLine()
        sr.Write(offset)
        sr.WriteLine()
        sr.Write(comboLayers.SelectedItem)
        sr.WriteLine()
        sr.Write(density)
        sr.WriteLine()

        sr.Close()
        fs.Close()
        fs = Nothing
        ' Closing raises FormClosed, which re-enables the caller; the next line sets it again.
        Me.Close()
        Me.Dispose()
        Me.Cursor = Nothing
        callingForm.Enabled = True
        Exit Sub
' Any failure lands here with the form still open; by then "fields" may already have been
' rewritten while "config" was not.
ErrorHandler:
        Me.Cursor = Nothing
        callingForm.Enabled = True
        MsgBox("Error saving field configuration.")
    End Sub

    ''' <summary>
    ''' Performs the same keyed lookup as readGis2, with the same end marker, line cap and error
    ''' handling.
    ''' </summary>
    Private Function readGis(ByVal strGISfile As String, ByVal strKey As String) As String
        Dim strReadLine As String
        Dim i As Long

        On Error GoTo ErrorHandler
        If Not System.IO.File.Exists(strGISfile) Then
            MsgBox(strGISfile & " not found")
            Exit Function
        End If

        Dim datafs As System.IO.FileStream = System.IO.File.OpenRead(strGISfile)
        Dim datafsRead As System.IO.StreamReader = New System.IO.StreamReader(datafs)

        Do Until strReadLine = "#END_MAIN"
            Dim strLine As String = datafsRead.ReadLine
            strReadLine = modEncrypt.DeCrypt(strLine, "skywalker")
            Select Case strReadLine
                Case strKey
                    strLine = datafsRead.ReadLine
                    strReadLine = modEncrypt.DeCrypt(strLine, "skywalker")
                    readGis = strReadLine
                    Exit Do
            End Select

            i = i + 1
            If i > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        datafsRead.Close()

        Exit Function
ErrorHandler:
        If Not datafs Is Nothing Then datafs.Close()
        MsgBox("Error reading .gis file: " & strGISfile & vbCrLf & "Key: " & strKey)
    End Function

    ''' <summary>
    ''' Both lists are cleared, so field picks made for the previous layer are dropped. The plain
    ''' field names come first, then the joined field names, taken from the map named in the
    ''' caller's lblMap; the Collection objects are 1-based.
    ''' </summary>
    Private Sub comboLayers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLayers.SelectedIndexChanged
        On Error GoTo ErrorHandler
        Me.Cursor = Cursors.WaitCursor

        lstAllFields.Items.Clear()
        lstSelFields.Items.Clear()

        Dim objFieldsArray As Collection
        objFieldsArray = modDataAccess.GetFieldNames(callingForm.lblMap.Text, CStr(comboLayers.SelectedItem))

        Dim objJoinedFieldArray As Collection
        objJoinedFieldArray = modDataAccess.GetJoinedFieldNames(callingForm.lblMap.Text, CStr(comboLayers.SelectedItem))

        Dim i As Integer
        For i = 1 To objFieldsArray.Count
            lstAllFields.Items.Add(objFieldsArray(i))
        Next

        Dim j As Integer
        For j = 1 To objJoinedFieldArray.Count
            lstAllFields.Items.Add(objJoinedFieldArray(j))
        Next

        objFieldsArray = Nothing
        objJoinedFieldArray = Nothing

        Me.Cursor = Nothing
        Exit Sub
ErrorHandler:
        Me.Cursor = Nothing
        MsgBox("Error loading lists.")
    End Sub

    ''' <summary>
    ''' SelectedIndexChanged fires only when the index changes. A field is added the first time it
    ''' is selected and removed when it is selected again after another field has been picked.
    ''' </summary>
    Private Sub lstAllFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAllFields.SelectedIndexChanged
        Dim curItem As String
        curItem = CStr(lstAllFields.SelectedItem)

        If lstSelFields.Items.Contains(curItem) Then
            lstSelFields.Items.Remove(curItem)
        Else
            lstSelFields.Items.Add(curItem)
        End If

    End Sub

    ''' <summary>
    ''' An index below 1 means there is no selection (-1) or the top item (0) is selected, and
    ''' neither has an item above it.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim selItem As String
        Dim upItem As String

        If lstSelFields.SelectedIndex < 1 Then
            Exit Sub
        End If

        selItem = CStr(lstSelFields.SelectedItem)
        upItem = CStr(lstSelFields.Items(lstSelFields.SelectedIndex - 1))

    End Sub

    ''' <summary>
    ''' Exits when the last item is selected; with 3 items, Count - 2 is 1, so index 2 exits.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If lstSelFields.SelectedIndex > lstSelFields.Items.Count - 2 Then
            Exit Sub
        End If

    End Sub

End Class
