' Collects the settings for the abutters tool: one layer and eight field choices, with the calling
' tool form disabled while this form is open. On load, the form copies the tool's layer list and
' selection. Each layer change refills the eight field combos with "NONE" plus that layer's field
' and joined-field names, then preselects them from the saved "fields" file. Continue writes the
' eight choices back to "fields" in the order 1, 2, 3, 4, 8, 5, 6, 7, which the reader in
' comboLayers_SelectedIndexChanged repeats. It also rewrites "config" with the chosen layer as its
' third line. Option Compare Text makes string comparisons in readGis and readGis2 ignore case.
Option Compare Text
Option Explicit On 

Imports System.Windows.Forms
Imports System.IO
Imports System.Data.OleDb

Public Class frmAbuttersConfig

#Region "Local variables"
    ''' <summary>
    ''' The tool form that opened this one. Load takes its layer list from it and disables it, and
    ''' Continue and Cancel re-enable it and push the chosen layer back.
    ''' </summary>
    Private callingForm As frmAbuttersTool

    ''' <summary>
    ''' Edit-control message that sets or clears a read-only state; wParam True makes the text box
    ''' read-only.
    ''' </summary>
    Private Const EM_SETREADONLY As Integer = &HCF

    'API declarations
    Private Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hWnd1 As IntPtr, ByVal hWnd2 As Integer, ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Boolean, ByVal lParam As Integer) As Integer

#End Region

#Region "Constructors"
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Use this constructor for normal use. The parameterless one leaves callingForm as Nothing, so
    ''' Load jumps straight to its error message.
    ''' </summary>
    Public Sub New(ByVal newCallingForm As frmAbuttersTool)
        InitializeComponent()
        callingForm = newCallingForm
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Copies the tool's layers before selecting one, because the selection must already exist in
    ''' this combo's items. Setting SelectedItem from an empty combo changes the index, which raises
    ''' comboLayers_SelectedIndexChanged and fills the field combos.
    ''' </summary>
    Private Sub frmAbuttersConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error GoTo LocalErr
        
        
        callingForm.Enabled = False

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim I As Integer
        Dim hc As IntPtr


        For I = 0 To callingForm.comboLayers.Items.Count - 1


            comboLayers.Items.Add(callingForm.comboLayers.Items.Item(I))
        Next

        comboLayers.SelectedItem = callingForm.comboLayers.SelectedItem


        ' A combo that has a text box keeps it as an "EDIT" child window. Making that box
        ' read-only means the user can only pick listed values. FindWindowEx returns zero when
        ' there is no such child, so the message is sent only when a handle is found.
        hc = FindWindowEx(comboLayers.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If

        hc = FindWindowEx(ComboBox1.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If
        hc = FindWindowEx(ComboBox2.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If
        hc = FindWindowEx(ComboBox3.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If
        hc = FindWindowEx(ComboBox4.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If
        hc = FindWindowEx(ComboBox5.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If
        hc = FindWindowEx(ComboBox6.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If
        hc = FindWindowEx(ComboBox7.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If
        hc = FindWindowEx(ComboBox8.Handle, 0, "EDIT", Nothing)
        If Not hc.Equals(IntPtr.Zero) Then
            SendMessage(hc, EM_SETREADONLY, True, 0)
        End If
        Me.Cursor = Nothing
        Exit Sub
LocalErr:
        Me.Cursor = Nothing
        MsgBox("Error loading form.")
    End Sub

    Private Sub frmAbuttersConfig_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The Nothing check lets a form built without a calling form close without an error.
        If Not callingForm Is Nothing Then callingForm.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the file line by line, decrypting each line. When a decrypted line equals strKey
    ''' (ignoring case), the next decrypted line is returned. The search stops at a "#END_MAIN"
    ''' marker or after 500000 lines, and then returns Nothing. A missing file shows a message and
    ''' also returns Nothing.
    ''' </summary>
    Private Function readGis2(ByVal strGISfile As String, ByVal strKey As String) As String
        On Error GoTo LocalErr
        Dim m_Encrypted As String
        Dim m_DeCrypted As String
        Dim m_retStr As String
        Dim m_counter As Long

        'check for existence of file
        If Not File.Exists(strGISfile) Then
            MsgBox(strGISfile & " not found")
            Exit Function
        End If

        Dim aReader As StreamReader
        Dim stream1 As FileStream = File.OpenRead(strGISfile)
        aReader = New StreamReader(stream1)

        While m_DeCrypted <> "#END_MAIN"
            m_Encrypted = aReader.ReadLine()
            m_DeCrypted = DeCrypt(m_Encrypted, "skywalker")
            Select Case m_DeCrypted
                Case strKey
                    m_Encrypted = aReader.ReadLine()
                    m_DeCrypted = DeCrypt(m_Encrypted, "skywalker")
                    m_retStr = m_DeCrypted
                    Exit While
            End Select

            'loop counter
            m_counter += 1
            If m_counter > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If

        End While

        aReader.Close()
        readGis2 = m_retStr
        Exit Function
LocalErr:
        MsgBox("Error reading .gis file: " & strGISfile & vbNewLine & "Key: " & strKey)
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Re-enables the tool before closing, because FormClosed only does this when callingForm
        ' is set.
        callingForm.Enabled = True
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the field choices, then updates the shared config file, keeping its first, second and
    ''' fourth lines and replacing the third with the chosen layer. If config does not exist,
    ''' File.OpenRead raises an error. The handler then re-enables the tool and reports a save
    ''' failure, but "fields" has already been rewritten.
    ''' </summary>
    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        On Error GoTo LocalErr
        Dim bWrite As Integer
        Dim I As Integer
        Dim bIsNew As Boolean
        Dim lNew, lConfig As String


        Dim InFile2 As FileStream
        Dim aReader2 As StreamReader
        Dim InFile3 As FileStream


        Dim OutFile As FileStream
        Dim aWriter As StreamWriter

        Dim sText, sText2, sText3, sText4, sLine As String

        Me.Cursor = Cursors.WaitCursor
        callingForm.Enabled = True


        callingForm.GroupBox1.Enabled = True
        callingForm.GroupBox2.Enabled = True
        callingForm.GroupBox3.Enabled = True

        callingForm.btnConfig.ForeColor = Color.Black

        callingForm.comboLayers.SelectedItem = comboLayers.SelectedItem

        lNew = g_PluginPath & "AbuttersTool\" & "fields"
        lConfig = g_PluginPath & "AbuttersTool\" & "config"

        ' The delete and recreate step makes the file empty before writing. OpenWrite alone does
        ' not truncate, so a shorter new list would leave old lines at the end.
        If File.Exists(lNew) Then
            File.Delete(lNew)
            File.Create(lNew).Close()
        Else
            File.Create(lNew).Close()
        End If

        OutFile = File.OpenWrite(lNew)
        aWriter = New StreamWriter(OutFile)
        'write each item to file
        aWriter.WriteLine(ComboBox1.SelectedItem)
        aWriter.WriteLine(ComboBox2.SelectedItem)
        aWriter.WriteLine(ComboBox3.SelectedItem)
        aWriter.WriteLine(ComboBox4.SelectedItem)
        aWriter.WriteLine(ComboBox8.SelectedItem)
        aWriter.WriteLine(ComboBox5.SelectedItem)
        aWriter.WriteLine(ComboBox6.SelectedItem)
        aWriter.WriteLine(ComboBox7.SelectedItem)

        'flush writer
        aWriter.Close()
        OutFile.Close()
        OutFile = Nothing

        'code to parse config file
        'grab existing list

        InFile2 = File.OpenRead(lConfig)
        aReader2 = New StreamReader(InFile2)
        ' First pass only counts lines so the second pass knows whether there is anything to carry
        ' over.
        While aReader2.Peek > -1
          sLine = aReader2.ReadLine
          bWrite = bWrite + 1
        End While
        aReader2.Close()
        InFile2.Close()
        InFile2 = Nothing

        If bWrite > 0 Then bIsNew = True

        InFile3 = File.OpenRead(lConfig)
        aReader2 = New StreamReader(InFile3)
        If bIsNew Then
            sText3 = aReader2.ReadLine
            sText2 = aReader2.ReadLine
            sText4 = aReader2.ReadLine
            sText = aReader2.ReadLine
        End If

        aReader2.Close()
        InFile3.Close()
        InFile3 = Nothing

        If File.Exists(lConfig) Then
            File.Delete(lConfig)
            File.Create(lConfig).Close()
        Else
            File.Create(lConfig).Close()
        End If

        OutFile = File.OpenWrite(lConfig)
        aWriter = New StreamWriter(OutFile)
        ' The third line read earlier (sText4) is dropped here; its place goes to the selected
        ' layer.
        aWriter.Write(sText3)
        aWriter.WriteLine()
        aWriter.Write(sText2)
        aWriter.WriteLine()
        aWriter.Write(comboLayers.SelectedItem)
        aWriter.WriteLine()
        aWriter.Write(sText)
        aWriter.WriteLine()
       
        'flush writer
        aWriter.Close()
        OutFile.Close()
        OutFile = Nothing

        Me.Close()
        Me.Dispose()
        Me.Cursor = Nothing
        callingForm.Enabled = True
        Exit Sub
LocalErr:
        Me.Cursor = Nothing
        callingForm.Enabled = True
        MsgBox("Error saving field configuration.")
    End Sub

    ''' <summary>
    ''' Does the same search as readGis2: it returns the decrypted line after the first line
    ''' matching strKey. It returns Nothing on a missing file, on the "#END_MAIN" marker, or after
    ''' 500000 lines.
    ''' </summary>
    Private Function readGis(ByVal strGISfile As String, ByVal strKey As String) As String
        On Error GoTo LocalErr
        Dim m_Encrypted As String
        Dim m_DeCrypted As String
        Dim m_retStr As String
        Dim m_counter As Long

        'check for existence of file
        If Not File.Exists(strGISfile) Then
            MsgBox(strGISfile & " not found")
            Exit Function
        End If

        Dim aReader As StreamReader
        Dim stream1 As FileStream = File.OpenRead(strGISfile)
        aReader = New StreamReader(stream1)

        While m_DeCrypted <> "#END_MAIN"
            m_Encrypted = aReader.ReadLine()
            m_DeCrypted = DeCrypt(m_Encrypted, "skywalker")
            Select Case m_DeCrypted
                Case strKey
                    m_Encrypted = aReader.ReadLine()
                    m_DeCrypted = DeCrypt(m_Encrypted, "skywalker")
                    m_retStr = m_DeCrypted
                    Exit While
            End Select

            'loop counter
            m_counter += 1
            If m_counter > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If

        End While

        aReader.Close()
        readGis = m_retStr
        Exit Function
LocalErr:
        MsgBox("Error reading .gis file: " & strGISfile & vbNewLine & "Key: " & strKey)
    End Function
#End Region

#Region "Combo Change"
    ''' <summary>
    ''' Refills all eight field combos for the newly selected layer, using the map named in the
    ''' tool's lblMap label. It then restores earlier choices from "fields". Errors while listing
    ''' fields go to LocalErr. Errors while reading the saved file go to LocalErr2, which also
    ''' closes the reader.
    ''' </summary>
    Private Sub comboLayers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLayers.SelectedIndexChanged
        On Error GoTo LocalErr
        Dim lNew As String, lNew2 As String, sText As String
        Dim TestList As Collection
        Dim TestList2 As Collection
        Dim I As Integer
        Dim InFile2 As FileStream
        Dim aReader2 As StreamReader

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        ComboBox5.Items.Clear()
        ComboBox6.Items.Clear()
        ComboBox7.Items.Clear()
        ComboBox8.Items.Clear()

        ' "NONE" is added first in every combo so a saved field that no longer exists can fall
        ' back to it.
        ComboBox1.Items.Add("NONE")
        ComboBox2.Items.Add("NONE")
        ComboBox3.Items.Add("NONE")
        ComboBox4.Items.Add("NONE")
        ComboBox8.Items.Add("NONE")
        ComboBox5.Items.Add("NONE")
        ComboBox6.Items.Add("NONE")
        ComboBox7.Items.Add("NONE")

        TestList = GetFieldNames(callingForm.lblMap.Text, comboLayers.SelectedItem)
        TestList2 = GetJoinedFieldNames(callingForm.lblMap.Text, comboLayers.SelectedItem)

        ' Both lists are one-based Collections, so the loops run from 1 to Count. Joined field
        ' names follow the layer's own fields in every combo.
        For I = 1 To TestList.Count

            ComboBox1.Items.Add(TestList.Item(I))
            ComboBox2.Items.Add(TestList.Item(I))
            ComboBox3.Items.Add(TestList.Item(I))
            ComboBox4.Items.Add(TestList.Item(I))
            ComboBox8.Items.Add(TestList.Item(I))
            ComboBox5.Items.Add(TestList.Item(I))
            ComboBox6.Items.Add(TestList.Item(I))
            ComboBox7.Items.Add(TestList.Item(I))
        Next I

        For I = 1 To TestList2.Count

            ComboBox1.Items.Add(TestList2.Item(I))
            ComboBox2.Items.Add(TestList2.Item(I))
            ComboBox3.Items.Add(TestList2.Item(I))
            ComboBox4.Items.Add(TestList2.Item(I))
            ComboBox8.Items.Add(TestList2.Item(I))
            ComboBox5.Items.Add(TestList2.Item(I))
            ComboBox6.Items.Add(TestList2.Item(I))
            ComboBox7.Items.Add(TestList2.Item(I))
        Next I
        TestList = Nothing
        TestList2 = Nothing

        On Error GoTo LocalErr2
        lNew = g_PluginPath & "AbuttersTool\" & "fields"
        lNew2 = g_PluginPath & "AbuttersTool\" & "config"
        ' Without a saved "fields" file, the combos are left filled but with nothing selected.
        If Not File.Exists(lNew) Then Me.Cursor = Nothing : Exit Sub ' not configured yet: not an error

        InFile2 = File.OpenRead(lNew)
        aReader2 = New StreamReader(InFile2)

        ' Items.Contains compares with Equals, which is case-sensitive despite Option Compare
        ' Text. A saved name that differs only in case falls back to "NONE". Past the end of a
        ' short file, ReadLine gives Nothing, which is never contained, so the remaining combos
        ' also show "NONE".
        sText = aReader2.ReadLine()
        If ComboBox1.Items.Contains(sText) Then
            ComboBox1.SelectedItem = sText
        Else
            ComboBox1.SelectedItem = "NONE"
        End If
        sText = aReader2.ReadLine
        If ComboBox2.Items.Contains(sText) Then
            ComboBox2.SelectedItem = sText
        Else
            ComboBox2.SelectedItem = "NONE"
        End If

        sText = aReader2.ReadLine
        If ComboBox3.Items.Contains(sText) Then
            ComboBox3.SelectedItem = sText
        Else
            ComboBox3.SelectedItem = "NONE"
        End If
        sText = aReader2.ReadLine
        If ComboBox4.Items.Contains(sText) Then
            ComboBox4.SelectedItem = sText
        Else
            ComboBox4.SelectedItem = "NONE"
        End If
        sText = aReader2.ReadLine
        If ComboBox8.Items.Contains(sText) Then
            ComboBox8.SelectedItem = sText
        Else
            ComboBox8.SelectedItem = "NONE"
        End If

        sText = aReader2.ReadLine
        If ComboBox5.Items.Contains(sText) Then
            ComboBox5.SelectedItem = sText
        Else
            ComboBox5.SelectedItem = "NONE"
        End If
        sText = aReader2.ReadLine
        If ComboBox6.Items.Contains(sText) Then
            ComboBox6.SelectedItem = sText
        Else
            ComboBox6.SelectedItem = "NONE"
        End If
        sText = aReader2.ReadLine
        If ComboBox7.Items.Contains(sText) Then
            ComboBox7.SelectedItem = sText
        Else
            ComboBox7.SelectedItem = "NONE"
        End If

        aReader2.Close()
        InFile2.Close()
        InFile2 = Nothing

        Me.Cursor = Nothing
        Exit Sub

LocalErr:
        Me.Cursor = Nothing
        MsgBox("Error loading lists.")
        Exit Sub

LocalErr2:
        ' The reader and stream may not exist yet if OpenRead itself failed, so each is closed
        ' only when set.
        If Not aReader2 Is Nothing Then aReader2.Close()
        If Not InFile2 Is Nothing Then InFile2.Close()
        InFile2 = Nothing

        Me.Cursor = Nothing
        MsgBox("Error loading lists.")
    End Sub
#End Region


End Class
