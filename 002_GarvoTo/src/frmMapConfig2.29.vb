' Lets the user pick a join table and lists its column names, marked with "*", after the layer's
' own fields in four field-choice combos, then reselects the saved field names. Column names come
' from the first line of a comma- or tab-delimited file, or from the field list of a dBASE table
' read through ADODB. Changing tabs shows or hides a label by the password-protect box and settles
' unapplied edits. The main map file and two temporary copies, named by m_strGISMain,
' m_strGISTemp1 and m_strGISTemp2, are overwritten on Yes; on No, BuildTempFiles is called.
Option Compare Text
Imports System.Resources
Imports System.Math
Imports ADODB
Imports System.IO
Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    Private Sub btnOTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOTB.Click

        Dim Fileext As String
        ' Any runtime error, such as an unreadable file or a failed connection, jumps to objerr,
        ' which shows a message and restores the cursor.
        On Error GoTo objerr
        Dim i As Integer

        ' Skips the work while m_isInit is True.
        If m_isInit = True Then Exit Sub

        OpenFileDialog2.Title = "Select Parcel Data Table / CAMA Table"
        OpenFileDialog2.Filter = "DBASE IV (*.dbf)|*.dbf"

        If OpenFileDialog2.ShowDialog = DialogResult.OK Then

            Me.Cursor = Cursors.WaitCursor

            ' Each time the four combos are rebuilt from cboLJF in upper case, so the layer fields
            ' come first and unmarked, with the join table's columns added after them.
            C_comboAZstreet.Items.Clear()
            C_comboAddressField.Items.Clear()
            C_comboRZfield.Items.Clear()
            C_comboRZfield2.Items.Clear()
            C_comboAZstreet.Text = ""
            C_comboAddressField.Text = ""
            C_comboRZfield.Text = ""
            C_comboRZfield2.Text = ""
            For i = 0 To cboLJF.Items.Count - 1

                C_comboAZstreet.Items.Add(UCase(cboLJF.Items(i)))
                C_comboAddressField.Items.Add(UCase(cboLJF.Items(i)))
                C_comboRZfield.Items.Add(UCase(cboLJF.Items(i)))
                C_comboRZfield2.Items.Add(UCase(cboLJF.Items(i)))

            Next i

            txtJT.Text = ""
            cboTJF.Items.Clear()
            cboTJF.Text = ""

            Dim strFilename As String
            Dim strFilenameWOExt As String
            Dim strFilenameWOFolder As String
            Dim strFolder As String

            Dim fi As New System.IO.FileInfo(OpenFileDialog2.FileName)

            Dim strFile As String
            Dim strMapName As String

            strFilename = (OpenFileDialog2.FileName)

            ' The extension is taken from the name's ending, ignoring case; if none of the three
            ' matches, Fileext stays Nothing, no Select Case branch runs and only the layer fields
            ' are listed.
            If strFilename.EndsWith("csv", StringComparison.OrdinalIgnoreCase) Then
                Fileext = "csv"
            End If
            If strFilename.EndsWith("txt", StringComparison.OrdinalIgnoreCase) Then
                Fileext = "txt"
            End If
            If strFilename.EndsWith("dbf", StringComparison.OrdinalIgnoreCase) Then
                Fileext = "dbf"
            End If

            ' Removes the extension from the name, so "parcels.dbf" gives "parcels", the table
            ' name used in the dBASE query.
            strFilenameWOExt = fi.Name.Replace(fi.Extension, Nothing)

            strFilenameWOFolder = fi.Name

            strFolder = fi.Directory.ToString

            ' A file inside the program's Data\Tables folder is shown by a relative path, so
            ' "<startup>\Data\Tables\parcels.dbf" becomes "..\Data\Tables\parcels.dbf"; the added
            ' separator limits the match to files in that folder.
            If strFilename.StartsWith(Path.Combine(Application.StartupPath, "Data", "Tables") & Path.DirectorySeparatorChar) Then
                strFilename = strFilename.Replace(Path.Combine(Application.StartupPath, "Data", "Tables") & Path.DirectorySeparatorChar, "..\Data\Tables\")
            End If

            strFile = "#" & strFilename
            ' Saves the current map extent; the tab handler later passes it to GoBackToExtent
            ' after reloading the map.
            m_strCurExtent = GIS.IG88_Extent

            strMapName = CStr(C_comboAZlayer.SelectedItem)


            txtJT.Text = strFilename

            ' For a delimited file only the header line is read, and the loop adds every column
            ' but the last, which is added after the loop.
            Select Case Fileext
                Case "csv"

                    Dim fsFile As FileStream
                    Dim sr As StreamReader
                    Dim strText As String
                    Dim strLine As String
                    Dim strHold As String

                    fsFile = System.IO.File.OpenRead(OpenFileDialog2.FileName)
                    sr = New StreamReader(fsFile)
                    ' On an empty file ReadLine returns Nothing, so the IndexOf call below fails
                    ' and the error path runs.
                    strHold = sr.ReadLine
                    sr.Close()

                    cboTJF.Items.Clear()
                    strText = strHold

                    ' Splits at each comma: "PIN,OWNER,ADDR" adds PIN and OWNER in the loop and
                    ' ADDR after it; cboTJF gets the names as read, the four combos get "*PIN",
                    ' "*OWNER" and "*ADDR".
                    Do While strText.IndexOf(",") > -1
                        strLine = strText.Substring(0, strText.IndexOf(","))
                        strText = strText.Substring(strText.IndexOf(",") + 1, strText.Length - strText.IndexOf(",") - 1)
                        cboTJF.Items.Add(strLine)
                        C_comboAZstreet.Items.Add("*" & UCase(strLine))
                        C_comboAddressField.Items.Add("*" & UCase(strLine))
                        C_comboRZfield.Items.Add("*" & UCase(strLine))
                        C_comboRZfield2.Items.Add("*" & UCase(strLine))
                    Loop
                    cboTJF.Items.Add(strText)
                    C_comboAZstreet.Items.Add("*" & UCase(strText))
                    C_comboAddressField.Items.Add("*" & UCase(strText))
                    C_comboRZfield.Items.Add("*" & UCase(strText))
                    C_comboRZfield2.Items.Add("*" & UCase(strText))


                Case "txt"
                    Dim fsFile As FileStream
                    Dim sr As StreamReader
                    Dim strText As String
                    Dim strLine As String
                    Dim strHold As String

                    fsFile = System.IO.File.OpenRead(OpenFileDialog2.FileName)
                    sr = New StreamReader(fsFile)
                    strHold = sr.ReadLine
                    sr.Close()
                    cboTJF.Items.Clear()
                    strText = strHold

                    ' Same split as the comma case, with a tab as the separator.
                    Do While strText.IndexOf(vbTab) > -1
                        strLine = strText.Substring(0, strText.IndexOf(vbTab))
                        strText = strText.Substring(strText.IndexOf(vbTab) + 1, strText.Length - strText.IndexOf(vbTab) - 1)
                        cboTJF.Items.Add(strLine)
                        C_comboAZstreet.Items.Add("*" & UCase(strLine))
                        C_comboAddressField.Items.Add("*" & UCase(strLine))
                        C_comboRZfield.Items.Add("*" & UCase(strLine))
                        C_comboRZfield2.Items.Add("*" & UCase(strLine))
                    Loop
                    cboTJF.Items.Add(strText)
                    C_comboAZstreet.Items.Add("*" & UCase(strText))
                    C_comboAddressField.Items.Add("*" & UCase(strText))
                    C_comboRZfield.Items.Add("*" & UCase(strText))
                    C_comboRZfield2.Items.Add("*" & UCase(strText))

                Case "dbf"
                    Dim strsource As String
                    Dim strSQL As String
                    Dim adoConn As New Connection
                    Dim adoRS As New Recordset
                    strsource = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strFolder & ";InternetTimeout=300000;" & _
                                        "Transact Updates=False"
                    ' Brackets are removed from the name so that the bracketed table identifier
                    ' stays well formed.
                    strSQL = "SELECT * FROM [" & strFilenameWOExt.Replace("[", "").Replace("]", "") & "]"

                    ' With the dBASE IV extended property, Jet treats the folder as the database
                    ' and each .dbf file in it as a table.
                    adoConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFolder & ";Extended Properties=DBASE IV")


                    OpenReadOnlyOrClose(adoRS, strSQL, adoConn)

                    cboTJF.Items.Clear()
                    ' Only the field names of the opened recordset are used; no rows are read.
                    For i = 0 To adoRS.Fields.Count - 1
                        cboTJF.Items.Add(adoRS.Fields(i).Name.ToString)
                        C_comboAZstreet.Items.Add("*" & UCase(adoRS.Fields(i).Name.ToString))
                        C_comboAddressField.Items.Add("*" & UCase(adoRS.Fields(i).Name.ToString))
                        C_comboRZfield.Items.Add("*" & UCase(adoRS.Fields(i).Name.ToString))
                        C_comboRZfield2.Items.Add("*" & UCase(adoRS.Fields(i).Name.ToString))
                    Next

                    adoRS.Close()
                    adoConn.Close()


            End Select

        End If

        ' Runs even if the dialog was cancelled; the saved names are upper-cased to match the
        ' items, which were all added in upper case.
        C_comboAZstreet.SelectedItem = UCase(m_strStreetZoomStreetFieldName)
        C_comboAddressField.SelectedItem = UCase(m_strStreetZoomAddressFieldName)
        C_comboRZfield.SelectedItem = UCase(m_strZoomFieldName)
        C_comboRZfield2.SelectedItem = UCase(m_strZoomFieldName4)
        Me.Cursor = Nothing


        Exit Sub
objerr:

        MsgBox("There was a problem accessing the table")
        Me.Cursor = Nothing
    End Sub

    Private Sub TabControl4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl4.SelectedIndexChanged


        ' Label62 is hidden while password protection is checked and shown otherwise.
        If C_chkPasswordProtect.Checked = True Then

            Label62.Visible = False
        Else

            Label62.Visible = True

        End If


        If m_isChanges = True Then

            If MsgBox("Changes have been made to the map, but you did not hit Apply." & vbCrLf & "Would you like to save the changes?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor

                ' The temporary copy replaces the main file only when both files exist.
                If File.Exists(m_strGISMain) AndAlso File.Exists(m_strGISTemp1) Then
                    File.Delete(m_strGISMain)
                    File.Copy(m_strGISTemp1, m_strGISMain)
                End If
                ' Clearing the selection before setting it again makes the calling form see a
                ' change even when m_Map was already selected.
                callingForm.comboOpenMap.SelectedItem = Nothing
                callingForm.comboOpenMap.SelectedItem = m_Map

                GoBackToExtent(m_strCurExtent)

                ' Both temporary copies are refreshed from the main file that was just saved.
                If File.Exists(m_strGISTemp1) Then
                    File.Delete(m_strGISTemp1)
                End If
                File.Copy(m_strGISMain, m_strGISTemp1)

                If File.Exists(m_strGISTemp2) Then
                    File.Delete(m_strGISTemp2)
                End If
                File.Copy(m_strGISMain, m_strGISTemp2)
                m_isChanges = False
                Me.Cursor = Nothing
            Else
                BuildTempFiles()
            End If
        End If
        ' The flag is cleared whether or not the user chose to save.
        m_isChanges = False
    End Sub

    Private Sub cboLJF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLJF.SelectedIndexChanged

    End Sub

    Private Sub cboTJF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTJF.SelectedIndexChanged

    End Sub

End Class
