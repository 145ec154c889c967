Option Compare Text
#Region "Imports"

Imports System.Text   'so we have access to StringBuilder
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Labels / Reports"
    Private Sub btnLaunchLabels_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLaunchLabels.Click
        If Me.lstSelParcelIDs.Items.Count < 1 Then
            MsgBox("No parcels in current selection list")
            Exit Sub
        End If
        If comboLabelType.Text.Trim = "" Then
            MsgBox("Please select a document to load")
            Exit Sub
        End If
        ' Checked apart from the Length test below, because reading Length on Nothing would throw.
        If g_REAL_SELECTION_IDs Is Nothing Then
            MsgBox("No features selected")
            Exit Sub
        End If
        If g_REAL_SELECTION_IDs.Length < 1 Then
            MsgBox("No features selected")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor     'mousePointer=11
        Dim mapName As String = g_CurrentMapName
        Dim layName As String = m_ParcelLayerName

        Dim myTmpFile As String = g_DocumentsPath + "Labels.txt"

        Dim myDocPath As String = g_DocumentsPath
        Dim TextHeader As String


        Dim strWhere As String
        Dim cColFieldNames As Collection 'names searched on
        Dim fieldNames() As String
        Dim cColJoinFieldNames As Collection 'names that need to be displayed in query

        Dim strFieldJnfld As String

        'See if we are doing any JOIN functions, otherwise just use the file name row to build the dataset
        strFieldJnfld = readGis(g_ProjectPath + mapName + ".gis", "#LAY_" + layName + "_JNFLD")
        ' Remove(0, 1) drops the first character of the stored value and throws if readGis returns
        ' an empty string.
        strFieldJnfld = strFieldJnfld.Remove(0, 1)

        Dim strTargTable As String = "", strTargField As String = ""

        If strFieldJnfld <> "NONE" Then
            ' find what table and the field we need to join on
            strTargTable = readGis(g_ProjectPath + mapName + ".gis", "#LAY_" + layName + "_JNFL")
            strTargTable = strTargTable.Remove(0, 1)

            strTargField = readGis(g_ProjectPath + mapName + ".gis", "#LAY_" + layName + "_JNFLFLD")
            strTargField = strTargField.Remove(0, 1)
        End If

        'If our tables are in a different spot we must fix the path
        If strTargTable.StartsWith("..\Data\Tables\") Then
            ' A value above zero takes the tables from the user's application data folder instead
            ' of the install folder.
            If g_UseUserDir > 0 Then
                strTargTable = strTargTable.Replace("..\Data\Tables\", Application.UserAppDataPath + "\Data\Tables\")
            Else
                strTargTable = strTargTable.Replace("..\Data\Tables\", Application.StartupPath + "\Data\Tables\")
            End If


        End If

        cColFieldNames = modDataAccess.GetFieldNames(mapName, layName)

        'get fields from table JOIN
        cColJoinFieldNames = modDataAccess.GetJoinedFieldNames(mapName, layName)


        ' delete existing output file to make sure we query again
        If Not System.IO.File.Exists(myTmpFile) Then
            ' Close releases the handle at once so the export can write to the file.
            System.IO.File.Create(myTmpFile).Close()

        Else
            ' Delete fails while another program holds the file open, which is reported as an open
            ' export document.
            Try
                System.IO.File.Delete(myTmpFile)
            Catch err As Exception

                'mousePointer=Arrow
                Me.Cursor = Nothing
                MsgBox("An export document is already open." + vbNewLine + "Please close it and try again.", MsgBoxStyle.OkOnly)
                Exit Sub
            End Try
            System.IO.File.Create(myTmpFile).Close()

        End If


        ' do the SQL query here
        Dim idx As Integer

        ReDim fieldNames(0)


        For idx = 0 To Me.lstSelParcelIDs.Items.Count - 1

            If fieldNames(0) = "" Then
                fieldNames(0) = lstSelParcelIDs.Items(idx)
            Else
                ReDim Preserve fieldNames(UBound(fieldNames) + 1)
                fieldNames(UBound(fieldNames)) = lstSelParcelIDs.Items(idx)
            End If
        Next


        strWhere = modSQL.CreateInClause(fieldNames, "'")

        ' The header and the rows both use vbTab so the label document reads them as one table.
        TextHeader = modExport.BuildTextHeader(cColJoinFieldNames, vbTab, True)
        Dim tmpRST As ADODB.Recordset

        tmpRST = modDataAccess.GetRecordsFromQuery(strTargTable, strTargField, strWhere)


        modExport.FillTextTableFromRecordSet(TextHeader, tmpRST, myTmpFile, vbTab, " ")


        'SHOW THE MAIL LABELS DOCUMENT~~~~~~~~~~~~~
        Dim myPath As String
        ' The selected item is a file name joined straight onto g_DocumentsPath, so that path must
        ' end with a separator.
        myPath = CStr(myDocPath & Me.comboLabelType.SelectedItem)
        ' Errors from opening the document are ignored, so the wait cursor is still reset below.
        Try
            ' Mono's Process.Start does not hand a document to the desktop, xdg-open does.
            Process.Start("xdg-open", """" & Replace(myPath, "\", "/") & """")
        Catch ex As Exception

        End Try

        'mousePointer=Arrow
        Me.Cursor = Nothing

    End Sub

#End Region

#Region "Manage XP theme"
    Private Structure LUID
        Dim UsedPart As Integer
        Dim IgnoredForNowHigh32BitPart As Integer
    End Structure
    Private Structure TOKEN_PRIVILEGES
        Dim PrivilegeCount As Integer
        Dim TheLuid As LUID
        Dim Attributes As Integer
    End Structure

#End Region


#Region "Moving Parcels while selected"
    Private Sub PB1_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB1.MouseWheel
    End Sub
    Private Sub comboPlugins_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles comboPlugins.MouseWheel
    End Sub
    ''' <summary>
    ''' This override never calls MyBase.OnMouseWheel, so the form itself raises no MouseWheel
    ''' event.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
#End Region

#Region "Event to go to the web site"

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Mono's Process.Start does not hand a web address to the desktop, xdg-open does.
        System.Diagnostics.Process.Start("xdg-open", "http://www.gis-vendor.example")
    End Sub


#End Region

    Private Sub PictureBox3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox3.Click
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        Try
            ' If g_frmHelp was never created this throws, and the handler below creates and shows
            ' it.
            If g_frmHelp.Visible = False Then
                g_frmHelp.Visible = True
            Else
                ' An already visible help window is only brought to the front.
                g_frmHelp.TopMost = True
            End If
        Catch ex As Exception
            ' if the form is not created do it here
            g_frmHelp = New frmHelpPic
            g_frmHelp.Show()
        End Try
    End Sub

    Public Delegate Sub delegateDog()

End Class
