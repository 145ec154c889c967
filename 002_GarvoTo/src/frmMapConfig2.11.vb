' When a layer is chosen in comboLayers, reads that layer's settings from the map working file and
' loads them into the form's layer controls. Each line is passed through DeCrypt and compared with
' markers of the form "#LAY_<layer>_<KEY>", whose values sit on the following lines with their
' keyword prefixes still attached. Field names for the label, hyperlink and join combos come from
' the layer's dBase table, read through ODBC from a temporary copy. Field names for a dBase join
' table are read through ADO. The shared flag m_isInit blocks re-entry while the handler sets
' other controls, and Option Compare Text makes = and Select Case string tests case-insensitive.
Option Compare Text
Option Explicit On 

Imports System
Imports System.Data.Odbc
Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form
#Region "Layer Items"

    ''' <summary>
    ''' Mirrors the selection into the calling form's layer list, scans the working file for the
    ''' selected layer's markers, strips keyword prefixes, and then sets lists, selections, colours
    ''' and enable states. It depends on m_strGISTemp1, g_DataPath and g_TempPath already pointing
    ''' at real files and folders.
    ''' </summary>
    Private Sub comboLayers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLayers.SelectedIndexChanged
        ' The assignments below raise change events, including this combo's own selection changes.
        ' While m_isInit is True, this handler returns at once, so programmatic changes do not
        ' start a second reload part way through.
        If m_isInit Then
            Exit Sub
        End If
        ' The flag is set before any control is touched. It is cleared again on the missing-file
        ' exit and at the end of the handler.
        m_isInit = True

        Dim cmdLayer As OdbcCommand
        Dim i As Integer
        Dim idx As Integer
        Dim intC As Integer
        Dim intC1 As Integer
        Dim intC2 As Integer
        Dim intC3 As Integer
        Dim strSelected As String
        Dim fsLayer As FileStream
        Dim streamReaderLayer As StreamReader

        Dim lLayerLine As Integer
        Dim strLayerLine As String
        Dim lLine As Long
        Dim strLine As String

        Dim strProjection As String
        Dim strLayerName As String
        Dim strLayerData As String
        Dim strLayerType As String
        Dim strLayerGroup As String
        Dim strLayerColor As String
        Dim strLayerOutlineColor As String
        Dim strLayerStatus As String
        Dim strLayerTransparency As String
        Dim strLayerTolerance As String
        Dim strLayerToleranceUnits As String
        Dim strLayerClassItem As String
        Dim strLayerSymbolScale As String
        Dim strLayerLabelColor As String
        Dim strLayerLabelShadowColor As String
        Dim strLayerLabelShadowSize As String
        Dim strLayerLabelPosition As String
        Dim strLayerLabelForce As String
        Dim strLayerLabelType As String
        Dim strLayerLabelPartial As String
        Dim strLayerLabelMinDistance As String
        Dim strLayerLabelBuffer As String
        Dim strLayerOverlayColor As String
        Dim strLayerLabelFont As String
        Dim strLayerLabelSize As String
        Dim strLayerLabelAntiAlias As String
        Dim strLyrOverlaySymbol As String
        Dim strLayerSymbol As String
        Dim strLayerSize As String
        Dim strLayerOverlaySize As String
        Dim strHypField As String
        Dim strJoinField As String
        Dim strJoinTableField As String
        Dim strJoinFieldLines As String
        Dim strField2 As String
        Dim strJoinField2 As String
        Dim strJoinTableField2 As String
        Dim strLayerLabelItem As String
        Dim strLayerFilter As String
        Dim strLayerFilterItem As String
        Dim strTemplate As String
        Dim strTemplateSelectable As String
        Dim strLayerMaxScale As String
        Dim strLayerMinScale As String
        Dim strLayerLabelMaxScale As String
        Dim strLayerLabelMinScale As String
        Dim strLayerTransform As String
        Dim strLayerExpression As String
        Dim CmdLayerProjection As String
        Dim adoRs As ADODB.Recordset
        Dim adoCn As ADODB.Connection
        Dim j As Integer = 0
        Dim strSpacer As String
        Dim strTemp As String

        Dim strLayerrgb As String
        Dim strLayerrgbOutline As String
        Dim strLayerrgbShadow As String
        Dim strrgbOverlay As String
        ' cntPos holds 1-based InStr results. Substring is 0-based, so cntPos - 1 is the length of
        ' the text before a space and cntPos is the start of the text after it.
        Dim cntPos As Long
        Dim len2 As Long
        Dim len3 As Long
        ' R and B carry the red and blue parts of a colour as text, and strTemp ends up holding
        ' green. All three are passed as strings to Color.FromArgb and converted to Integer
        ' implicitly.
        Dim R As String
        Dim G As String
        Dim B As String
        Dim strExt As String
        Dim strName As String
        Dim strDir As String

        ' The selected item is converted to String. That name is used both to match the parent
        ' list and to build every marker searched for below.
        strSelected = comboLayers.SelectedItem
        ' The wait cursor is reset to Nothing on both exit paths.
        Me.Cursor = Cursors.WaitCursor

        Dim x As Integer = 0
        ' Every entry of the calling form's list equal to the name, compared case-insensitively
        ' under Option Compare Text, is selected. Entries that do not match are not deselected
        ' here.
        For idx = x To callingForm.lstLayers.Items.Count - 1
            If callingForm.lstLayers.Items(idx) = strSelected Then
                callingForm.lstLayers.SetSelected(idx, True)
            End If
        Next

        ' The field lists are emptied so names from the previously shown layer do not remain.
        ' Clearing also drops their current selections.
        comboLyrLabelField.Items.Clear()
        comboLyrHyp.Items.Clear()
        comboLyrJoin.Items.Clear()
        ComboLyrJoin2.Items.Clear()

        ' The join table details are reset. They are filled again only when the stored join path
        ' points to an existing file.
        comboTableJoinField.Items.Clear()
        txtJoinTable.Text = ""
        comboTableJoinField.Text = ""

        ' The parcel layer gets all join controls disabled and the txtNoticeJ notice shown. The
        ' block at 521 never re-enables them for this layer.
        If strSelected = m_ParcelLayerName Then
            comboLyrJoin.Enabled = False
            txtJoinTable.Enabled = False
            btnOpenTable.Enabled = False
            comboTableJoinField.Enabled = False
            txtNoticeJ.Visible = True
            Label53.Enabled = False
            Label24.Enabled = False
            Label55.Enabled = False
            Label23.Enabled = False
        Else
            comboLyrJoin.Enabled = True
            txtJoinTable.Enabled = True
            btnOpenTable.Enabled = True
            comboTableJoinField.Enabled = True
            txtNoticeJ.Visible = False
            Label53.Enabled = True
            Label24.Enabled = True
            Label55.Enabled = True
            Label23.Enabled = True
        End If

        ' The layer is read from the working copy (tmp1), where the layer edits wait for Apply.
        Dim strMapPath As String = m_strGISTemp1
        ' If the working copy is missing, the handler shows a message, restores the cursor and
        ' clears the guard before leaving, so a later selection can still load.
        If Not File.Exists(strMapPath) Then
            MsgBox(strMapPath & " not found")
            Me.Cursor = Nothing
            m_isInit = False
            Exit Sub
        End If
        ' The stream is wrapped in a StreamReader. Closing the reader at 380 also closes the
        ' underlying file stream.
        fsLayer = File.OpenRead(strMapPath)
        streamReaderLayer = New StreamReader(fsLayer)

        ' Read the layer data lines 
        Dim strLayerS(100) As String
        ' Scanning stops when a decoded line equals "#END_MAIN". strLine starts as Nothing, which
        ' VB compares as an empty string, so the first test passes. Markers placed after
        ' "#END_MAIN" are never read.
        While strLine <> "#END_MAIN"
            strLayerLine = streamReaderLayer.ReadLine()
            ' Marker lines and value lines are both decoded before use.
            strLine = DeCrypt(strLayerLine, "skywalker")
            ' Each Case compares the whole decoded line with a marker built from the selected
            ' layer name. Because the test is full equality, "_SYMBOL" cannot match "_SYMBOLSCALE"
            ' or "_OVERLAYSYMBOL". Lines belonging to other layers fall through without effect.
            Select Case strLine
                ' For the projection marker, the first following line is skipped and the second
                ' one is decoded as the projection value.
                Case "#LAY_" & strSelected & "_PROJECTION"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strProjection = strLine
                ' SYMCLS may appear once per class. Four lines are skipped, the fifth is taken as
                ' the class expression with "EXPRESSION " removed, and it is stored at slot intC
                ' of strLayerS, which has slots 0 to 100, before intC advances.
                Case "#LAY_" & strSelected & "_SYMCLS"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerS(intC) = Replace(strLine, "EXPRESSION ", "")
                    intC = intC + 1
                ' Single-value keys read the next line, which still carries its keyword, for
                ' example "TYPE POINT". The prefix is stripped after the loop. If a marker
                ' repeats, the last value read wins.
                Case "#LAY_" & strSelected & "_TYPE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerType = strLine
                Case "#LAY_" & strSelected & "_STATUS"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerStatus = strLine
                Case "#LAY_" & strSelected & "_DATA"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerData = strLine
                Case "#LAY_" & strSelected & "_GROUP"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerGroup = strLine
                Case "#LAY_" & strSelected & "_TRANSPARENCY"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerTransparency = strLine
                Case "#LAY_" & strSelected & "_TOLERANCE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerTolerance = strLine
                Case "#LAY_" & strSelected & "_TOLERANCEUNITS"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerToleranceUnits = strLine
                Case "#LAY_" & strSelected & "_CLASSITEM"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerClassItem = strLine
                Case "#LAY_" & strSelected & "_FILTER"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerFilter = strLine
                Case "#LAY_" & strSelected & "_FILTERITEM"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerFilterItem = strLine
                Case "#LAY_" & strSelected & "_MAXSCALE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerMaxScale = strLine
                Case "#LAY_" & strSelected & "_MINSCALE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerMinScale = strLine
                Case "#LAY_" & strSelected & "_SYMBOLSCALE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerSymbolScale = strLine
                Case "#LAY_" & strSelected & "_LABELITEM"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelItem = strLine
                Case "#LAY_" & strSelected & "_LABELMAXSCALE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelMaxScale = strLine
                Case "#LAY_" & strSelected & "_LABELMINSCALE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelMinScale = strLine
                Case "#LAY_" & strSelected & "_TRANSFORM"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerTransform = strLine
                Case "#LAY_" & strSelected & "_EXPRESSION"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerExpression = strLine
                Case "#LAY_" & strSelected & "_TEMPLATE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    ' The template value is kept twice. strTemplate is stripped later, while
                    ' strTemplateSelectable keeps the raw line so that a leading "#" can be tested
                    ' at 422.
                    strTemplate = strLine
                    strTemplateSelectable = strLine
                Case "#LAY_" & strSelected & "_NAME"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerName = strLine
                Case "#LAY_" & strSelected & "_COLOR"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerColor = strLine
                Case "#LAY_" & strSelected & "_OUTLINECOLOR"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerOutlineColor = strLine
                Case "#LAY_" & strSelected & "_LABEL_FORCE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelForce = strLine
                Case "#LAY_" & strSelected & "_LABEL_COLOR"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelColor = strLine
                Case "#LAY_" & strSelected & "_LABEL_SHADOWCOLOR"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelShadowColor = strLine
                Case "#LAY_" & strSelected & "_LABEL_SHADOWSIZE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelShadowSize = strLine
                Case "#LAY_" & strSelected & "_LABEL_TYPE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelType = strLine
                Case "#LAY_" & strSelected & "_LABEL_FONT"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelFont = strLine
                Case "#LAY_" & strSelected & "_LABEL_SIZE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelSize = strLine
                Case "#LAY_" & strSelected & "_LABEL_ANTIALIAS"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelAntiAlias = strLine
                Case "#LAY_" & strSelected & "_LABEL_POSITION"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelPosition = strLine
                Case "#LAY_" & strSelected & "_LABEL_PARTIAL"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelPartial = strLine
                Case "#LAY_" & strSelected & "_LABEL_MINDISTANCE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelMinDistance = strLine
                Case "#LAY_" & strSelected & "_LABEL_BUFFER"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerLabelBuffer = strLine
                Case "#LAY_" & strSelected & "_SYMBOL"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerSymbol = strLine
                Case "#LAY_" & strSelected & "_OVERLAYSYMBOL"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLyrOverlaySymbol = strLine
                Case "#LAY_" & strSelected & "_SIZE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerSize = strLine
                Case "#LAY_" & strSelected & "_OVERLAYSIZE"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strLayerOverlaySize = strLine
                Case "#LAY_" & strSelected & "_OVERLAYCOLOR"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strrgbOverlay = strLine
                ' Unlike the keyword values, the hyperlink and join lines lose only their first
                ' character, so a decoded "xOWNER" becomes "OWNER".
                Case "#LAY_" & strSelected & "_HYPFLD"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strHypField = strLine
                    strHypField = strHypField.Remove(0, 1)
                ' The JNFL value is used further down as a join table file path. JNFLD is selected
                ' in comboLyrJoin, and JNFLFLD is selected in comboTableJoinField.
                Case "#LAY_" & strSelected & "_JNFL"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strJoinFieldLines = strLine
                    strJoinFieldLines = strJoinFieldLines.Remove(0, 1)
                Case "#LAY_" & strSelected & "_JNFLD"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strJoinField = strLine
                    strJoinField = strJoinField.Remove(0, 1)
                Case "#LAY_" & strSelected & "_JNFLFLD"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strJoinTableField = strLine
                    strJoinTableField = strJoinTableField.Remove(0, 1)

                Case "#LAY_" & strSelected & "_JNFL2"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strField2 = strLine
                    strField2 = strField2.Remove(0, 1)
                ' The second join's layer field is selected in ComboLyrJoin2 at 518.
                Case "#LAY_" & strSelected & "_JNFLD2"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strJoinField2 = strLine
                    strJoinField2 = strJoinField2.Remove(0, 1)
                Case "#LAY_" & strSelected & "_JNFLFLD2"
                    strLayerLine = streamReaderLayer.ReadLine()
                    strLine = DeCrypt(strLayerLine, "skywalker")
                    strJoinTableField2 = strLine
                    strJoinTableField2 = strJoinTableField2.Remove(0, 1)

            End Select
            ' lLine counts loop passes, not the extra lines consumed when reading values. After
            ' 500000 passes a message is shown and the handler goes on with whatever was read so
            ' far.
            lLine = lLine + 1
            If lLine > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        ' The file is closed before any other data source is opened.
        streamReaderLayer.Close()
        ' Keyword prefixes are removed with Replace, which removes every occurrence of the text
        ' and not only a leading one. For example, "TYPE POINT" becomes "POINT".
        strLayerType = Replace(strLayerType, "TYPE ", "")
        strLayerStatus = Replace(strLayerStatus, "STATUS ", "")
        strLayerData = Replace(strLayerData, "DATA ", "")
        strLayerTransparency = Replace(strLayerTransparency, "TRANSPARENCY ", "")
        strLayerTolerance = Replace(strLayerTolerance, "TOLERANCE ", "")
        strLayerToleranceUnits = Replace(strLayerToleranceUnits, "TOLERANCEUNITS ", "")
        strLayerClassItem = Replace(strLayerClassItem, "CLASSITEM ", "")
        strLayerFilter = Replace(strLayerFilter, "FILTER ", "")
        strLayerFilterItem = Replace(strLayerFilterItem, "FILTERITEM ", "")
        strLayerMaxScale = Replace(strLayerMaxScale, "MAXSCALE ", "")
        strLayerMinScale = Replace(strLayerMinScale, "MINSCALE ", "")
        strLayerSymbolScale = Replace(strLayerSymbolScale, "SYMBOLSCALE ", "")
        strLayerLabelItem = Replace(strLayerLabelItem, "LABELITEM ", "")
        strLayerLabelMaxScale = Replace(strLayerLabelMaxScale, "LABELMAXSCALE ", "")
        strLayerLabelMinScale = Replace(strLayerLabelMinScale, "LABELMINSCALE ", "")
        strLayerTransform = Replace(strLayerTransform, "TRANSFORM ", "")
        strLayerExpression = Replace(strLayerExpression, "EXPRESSION ", "")
        strTemplate = Replace(strTemplate, "TEMPLATE ", "")
        strLayerName = Replace(strLayerName, "NAME ", "")
        ' A colour line such as "COLOR 255 128 0" becomes "255 128 0", which is split into parts
        ' at 622.
        strLayerColor = Replace(strLayerColor, "COLOR ", "")
        strLayerOutlineColor = Replace(strLayerOutlineColor, "OUTLINECOLOR ", "")
        strLayerLabelForce = Replace(strLayerLabelForce, "FORCE ", "")
        strLayerLabelColor = Replace(strLayerLabelColor, "COLOR ", "")
        strLayerLabelShadowColor = Replace(strLayerLabelShadowColor, "SHADOWCOLOR ", "")
        ' "SHADOWSIZE 2 2" becomes "2 2". Only the part before the first space is kept at 590.
        strLayerLabelShadowSize = Replace(strLayerLabelShadowSize, "SHADOWSIZE ", "")
        strLayerLabelType = Replace(strLayerLabelType, "TYPE ", "")
        strLayerLabelFont = Replace(strLayerLabelFont, "FONT ", "")
        strLayerLabelSize = Replace(strLayerLabelSize, "SIZE ", "")
        strLayerLabelAntiAlias = Replace(strLayerLabelAntiAlias, "ANTIALIAS ", "")
        strLayerLabelPosition = Replace(strLayerLabelPosition, "POSITION ", "")
        strLayerLabelPartial = Replace(strLayerLabelPartial, "PARTIAL ", "")
        strLayerLabelMinDistance = Replace(strLayerLabelMinDistance, "MINDISTANCE ", "")
        strLayerLabelBuffer = Replace(strLayerLabelBuffer, "BUFFER ", "")
        strLayerSymbol = Replace(strLayerSymbol, "SYMBOL ", "")
        strLyrOverlaySymbol = Replace(strLyrOverlaySymbol, "OVERLAYSYMBOL ", "")
        strLayerSize = Replace(strLayerSize, "SIZE ", "")
        strLayerOverlaySize = Replace(strLayerOverlaySize, "OVERLAYSIZE ", "")
        strrgbOverlay = Replace(strrgbOverlay, "OVERLAYCOLOR ", "")



        ' A raw template line beginning with "#" means the layer is not selectable. Any other line
        ' means it is, and the result drives chkLaySelect at 816.
        If strTemplateSelectable.StartsWith("#") Then
            strTemplateSelectable = "FALSE"
        Else
            strTemplateSelectable = "TRUE"
        End If

        ' A relative join table path is made absolute. When g_UseUserDir > 0 the base is the
        ' per-user application data folder, otherwise the startup folder. For example,
        ' "..\Data\Tables\owners.dbf" becomes StartupPath & "\Data\Tables\owners.dbf".
        If strJoinFieldLines.StartsWith("..\Data\Tables\") Then
            If g_UseUserDir > 0 Then
                strJoinFieldLines = strJoinFieldLines.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
            Else
                strJoinFieldLines = strJoinFieldLines.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
            End If
        End If

        ' The class list is rebuilt from the stored expressions. "/./" is shown as "ALL FEATURES",
        ' and any other expression has runs of parentheses trimmed from both ends, so "((abc))"
        ' becomes "abc".
        comboMultiSymbols.Items.Clear()
        Dim cnt As Integer

        For cnt = 0 To intC - 1
            If strLayerS(cnt) = "/./" Then
                comboMultiSymbols.Items.Add("ALL FEATURES")
            Else
                comboMultiSymbols.Items.Add(strLayerS(cnt).Trim("("c, ")"c))
            End If
        Next

        ' "NONE" is added first so the user can always pick no field. Real field names follow it.
        comboLyrLabelField.Items.Add("NONE")
        comboLyrHyp.Items.Add("NONE")
        comboLyrJoin.Items.Add("NONE")
        ComboLyrJoin2.Items.Add("NONE")

        'Read the field names of the layer table
        Dim cmdFields As OdbcCommand
        Dim readerFields As OdbcDataReader
        Dim connFields As OdbcConnection
        Dim strFields As String
        Dim strConnFields As String
        Dim strTableFields As String
        Dim intFieldCount As Integer
        Dim lngX As Integer
        ' A fixed base name is used for the temporary table copy. Any old copy is deleted first
        ' because File.Copy without overwrite throws when the target already exists.
        strTableFields = "d77234gi"


        If IO.File.Exists(g_TempPath & strTableFields & ".dbf") Then
            IO.File.Delete(g_TempPath & strTableFields & ".dbf")
        End If

        ' The DATA value is a path relative to g_DataPath without its extension, so ".dbf" is
        ' appended for both source and target.
        IO.File.Copy(g_DataPath & strLayerData & ".dbf", g_TempPath & strTableFields & ".dbf")

        ' The dBase ODBC driver treats the DBQ folder as the database and each .dbf file in it as
        ' a table, so the query names the file's base name.
        strConnFields = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & g_TempPath


        ' The query is used only for its schema. No rows are read, and the reader supplies the
        ' field count and names.
        strFields = "Select * FROM " & strTableFields
        cmdFields = New OdbcCommand(strFields)
        connFields = New OdbcConnection(strConnFields)
        connFields.Open()
        cmdFields.Connection = connFields
        readerFields = cmdFields.ExecuteReader()


        intFieldCount = readerFields.FieldCount
        ' Each field name is added in table order to all four combos, after their "NONE" entry.
        For lngX = 0 To intFieldCount - 1
            comboLyrLabelField.Items.Add(readerFields.GetName(lngX))
            comboLyrHyp.Items.Add(readerFields.GetName(lngX))
            comboLyrJoin.Items.Add(readerFields.GetName(lngX))
            ComboLyrJoin2.Items.Add(readerFields.GetName(lngX))
        Next

        ' The reader and connection are closed before the temporary file is deleted, so the driver
        ' no longer holds it open.
        readerFields.Close()
        connFields.Close()
        If IO.File.Exists(g_TempPath & strTableFields & ".dbf") Then
            IO.File.Delete(g_TempPath & strTableFields & ".dbf")
        End If


        ' "DEFAULT" and "ON" check the box, and "OFF" clears it. Any other status leaves the
        ' checkbox as it was for the previous layer.
        strLayerStatus = UCase(strLayerStatus)

        Select Case strLayerStatus
            Case "DEFAULT"
                chkLayerOn.Checked = True
            Case "ON"
                chkLayerOn.Checked = True
            Case "OFF"
                chkLayerOn.Checked = False
        End Select

        ' Scale and transparency values are shown exactly as read, after prefix removal.
        txtLyrMaxScale.Text = strLayerMaxScale
        txtLyrMinScale.Text = strLayerMinScale
        txtLyrLabelMaxScale.Text = strLayerLabelMaxScale
        txtLyrLabelMinScale.Text = strLayerLabelMinScale
        txtLyrTransparency.Text = strLayerTransparency


        ' SelectedItem finds the value in the freshly rebuilt list. A value that is not present
        ' leaves the combo with no selection, because clearing the list reset it.
        comboLyrLabelField.SelectedItem = strLayerLabelItem
        comboLyrHyp.SelectedItem = strHypField
        comboLyrJoin.SelectedItem = strJoinField
        ' The join table field list is emptied here. It is refilled at 557, and only for a dBase
        ' join table.
        comboTableJoinField.Items.Clear()
        ComboLyrJoin2.SelectedItem = strJoinField2
        comboTableJoinField2.Items.Clear()

        ' A join field of "NONE" disables the join table controls. Otherwise they are enabled,
        ' except for the parcel layer, which stays disabled from 126.
        If strJoinField = "NONE" Then
            txtJoinTable.Enabled = False
            btnOpenTable.Enabled = False
            comboTableJoinField.Enabled = False
        Else
            If Not strSelected = m_ParcelLayerName Then
                txtJoinTable.Enabled = True
                btnOpenTable.Enabled = True
                comboTableJoinField.Enabled = True
            End If
        End If

        ' The path is shown and its fields listed only when the join table file exists. A missing
        ' file leaves the textbox empty from 123.
        If IO.File.Exists(strJoinFieldLines) Then
            txtJoinTable.Text = strJoinFieldLines
            ' The type comes from the path's final characters. A path ending in none of these
            ' leaves strExt empty, so the Select below does nothing.
            If strJoinFieldLines.EndsWith("txt") Then strExt = "txt"
            If strJoinFieldLines.EndsWith("csv") Then strExt = "csv"
            If strJoinFieldLines.EndsWith("dbf") Then strExt = "dbf"

            Dim finfo As IO.FileInfo = New FileInfo(strJoinFieldLines)
            strDir = finfo.Directory.ToString
            strName = finfo.Name
            ' The table name is the file name with its extension text removed, so "owners.dbf"
            ' becomes "owners".
            Dim strTableName As String = finfo.Name.Replace(finfo.Extension, Nothing)

            Select Case strExt
                ' CSV and text join tables get no field list, so comboTableJoinField stays empty
                ' for them.
                Case "csv"
                Case "txt"
                Case "dbf"
                    strConnFields = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strDir & ";InternetTimeout=300000;Transact Updates=False"
                    ' Any "]" is stripped so the name cannot close the bracket quoting early.
                    strTableFields = "SELECT * FROM [" & strTableName.Replace("]", "") & "]"

                    adoCn = New Connection
                    adoRs = New Recordset

                    ' The Jet provider with dBASE IV properties takes the folder as its data
                    ' source and the file base name as the table.
                    adoCn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDir & ";Extended Properties=DBASE IV")

                    ' A forward-only, read-only recordset is enough, since only the field names
                    ' are read.
                    adoRs.Open(strTableFields, adoCn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    comboTableJoinField.Items.Clear()
                    For i = 0 To adoRs.Fields.Count - 1
                        comboTableJoinField.Items.Add(CStr(adoRs.Fields(i).Name))
                    Next

                    adoRs.Close()
                    adoCn.Close()
            End Select
        End If

        ' The stored join table field is selected only after the list above is filled. With no
        ' list, nothing is selected.
        comboTableJoinField.SelectedItem = strJoinTableField

        ' The font name is upper-cased before the lookup, because SelectedItem needs an exact item
        ' match.
        comboLyrLabelFont.SelectedItem = UCase(strLayerLabelFont)

        ' A value line beginning with "#" leaves the size unselected. Otherwise the first item
        ' equal to the trimmed value, compared case-insensitively, is selected, and no match keeps
        ' the previous index.
        If Not strLayerSize.StartsWith("#") Then
            For i = 0 To comboSymbolSize.Items.Count - 1
                If comboSymbolSize.Items(i) = strLayerSize.Trim(" "c) Then
                    comboSymbolSize.SelectedIndex = i
                    Exit For
                End If
            Next
        End If

        If Not strLayerOverlaySize.StartsWith("#") Then
            For i = 0 To comboLyrOverlaySize.Items.Count - 1
                If comboLyrOverlaySize.Items(i) = strLayerOverlaySize.Trim(" "c) Then
                    comboLyrOverlaySize.SelectedIndex = i
                    Exit For
                End If
            Next
        End If


        ' InStr is 1-based, so for "2 2" cntPos is 2 and Substring(0, 1) keeps "2".
        cntPos = InStr(strLayerLabelShadowSize, " ", CompareMethod.Text)
        strLayerLabelShadowSize = strLayerLabelShadowSize.Substring(0, cntPos - 1)

        comboShadowSize.SelectedItem = strLayerLabelShadowSize

        ' The size is set through Text, so a value that is not among the combo's items still
        ' appears.
        comboLyrLabelSize.Text = strLayerLabelSize

        ' Mapfile position codes are translated to the combo's item names. An unknown code leaves
        ' the previous selection in place.
        strLayerLabelPosition = UCase(strLayerLabelPosition)

        Select Case strLayerLabelPosition
            Case "AUTO"
                comboLyrLabelPosition.SelectedItem = "Automatic"
            Case "UL"
                comboLyrLabelPosition.SelectedItem = "TopLeft"
            Case "UC"
                comboLyrLabelPosition.SelectedItem = "TopCenter"
            Case "UR"
                comboLyrLabelPosition.SelectedItem = "TopRight"
            Case "CL"
                comboLyrLabelPosition.SelectedItem = "MiddleLeft"
            Case "CC"
                comboLyrLabelPosition.SelectedItem = "MiddleCenter"
            Case "CR"
                comboLyrLabelPosition.SelectedItem = "MiddleRight"
            Case "LL"
                comboLyrLabelPosition.SelectedItem = "BottomLeft"
            Case "LC"
                comboLyrLabelPosition.SelectedItem = "BottomCenter"
            Case "LR"
                comboLyrLabelPosition.SelectedItem = "BottomRight"
        End Select

        ' Colours are split at spaces. For "255 128 0", the first InStr returns 4, so R = "255"
        ' and strTemp = "128 0". The second InStr returns 4, so B = "0" and strTemp = "128"
        ' becomes green. The value needs exactly three space-separated parts.
        strTemp = strLayerColor
        cntPos = InStr(strTemp, " ", CompareMethod.Text)
        R = strTemp.Substring(0, cntPos - 1)
        strTemp = strTemp.Substring(cntPos, strTemp.Length - cntPos)
        cntPos = InStr(strTemp, " ", CompareMethod.Text)
        B = strTemp.Substring(cntPos, strTemp.Length - cntPos)
        strTemp = strTemp.Substring(0, cntPos - 1)
        panelLyrColor.BackColor = Color.FromArgb(R, strTemp, B)

        ' The outline colour is parsed the same way into the outline swatch.
        strTemp = strLayerOutlineColor
        cntPos = InStr(strTemp, " ", CompareMethod.Text)
        R = strTemp.Substring(0, cntPos - 1)
        strTemp = strTemp.Substring(cntPos, strTemp.Length - cntPos)
        cntPos = InStr(strTemp, " ", CompareMethod.Text)
        B = strTemp.Substring(cntPos, strTemp.Length - cntPos)
        strTemp = strTemp.Substring(0, cntPos - 1)
        Me.panelLyrSymbolOutlineColor.BackColor = Color.FromArgb(R, strTemp, B)

        ' The label colour value, with "COLOR " removed, fills the label swatch.
        strTemp = strLayerLabelColor
        cntPos = InStr(strTemp, " ", CompareMethod.Text)
        R = strTemp.Substring(0, cntPos - 1)
        strTemp = strTemp.Substring(cntPos, strTemp.Length - cntPos)
        cntPos = InStr(strTemp, " ", CompareMethod.Text)
        B = strTemp.Substring(cntPos, strTemp.Length - cntPos)
        strTemp = strTemp.Substring(0, cntPos - 1)
        panelLyrLabelColor.BackColor = Color.FromArgb(R, strTemp, B)

        ' The shadow colour fills its own swatch using the same split.
        strTemp = strLayerLabelShadowColor
        cntPos = InStr(strTemp, " ", CompareMethod.Text)
        R = strTemp.Substring(0, cntPos - 1)
        strTemp = strTemp.Substring(cntPos, strTemp.Length - cntPos)
        cntPos = InStr(strTemp, " ", CompareMethod.Text)
        B = strTemp.Substring(cntPos, strTemp.Length - cntPos)
        strTemp = strTemp.Substring(0, cntPos - 1)
        panelLyrLabelShadowColor.BackColor = Color.FromArgb(R, strTemp, B)

        'overlay symbol color
        strTemp = strrgbOverlay
        ' The overlay colour is applied only when its value line is not commented out. Otherwise
        ' the panel keeps the colour it had from the previous layer.
        If Not strTemp.StartsWith("#") Then
            cntPos = InStr(strTemp, " ", CompareMethod.Text)
            R = strTemp.Substring(0, cntPos - 1)
            strTemp = strTemp.Substring(cntPos, strTemp.Length - cntPos)
            cntPos = InStr(strTemp, " ", CompareMethod.Text)
            B = strTemp.Substring(cntPos, strTemp.Length - cntPos)
            strTemp = strTemp.Substring(0, cntPos - 1)
            Me.panelOverlayColor.BackColor = Color.FromArgb(R, strTemp, B)

        End If

        ' A projection starting with "#" becomes "NONE". Otherwise single quotes are trimmed and
        ' the first five characters dropped, so "'init=EPSG:xxxx'" becomes "EPSG:xxxx". Anything
        ' not then starting with "EPSG" is shown as "Lat/Long".
        If strProjection.StartsWith("#") Then
            strProjection = "NONE"
        Else
            strProjection = strProjection.Trim("'"c)
            strProjection = strProjection.Substring(5, strProjection.Length - 5)
            If Not strProjection.StartsWith("EPSG") Then
                strProjection = "Lat/Long"
            End If

        End If

        ' The first combo item beginning with the computed text is selected, so "EPSG:xxxx" can
        ' match a longer item that also carries a description. No match leaves the selection
        ' unchanged.
        For idx = 0 To Me.comboLyrProjection.Items.Count - 1
            Dim projection As String = CStr(comboLyrProjection.Items(idx))
            If projection.StartsWith(strProjection) Then
                comboLyrProjection.SelectedIndex = idx
                Exit For
            End If
        Next

        ' The symbol lists are rebuilt for the layer type. They must be filled before 822 and 832
        ' select from them, because SelectedItem only finds existing items.
        comboOverlaySymbol.Items.Clear()
        comboLyrSymbol.Items.Clear()

        ' POINT lists marker shapes, LINE lists line styles, and POLYGON lists the fill plus both
        ' sets. ANNOTATION disables the symbol controls and leaves the lists empty. Other types
        ' leave enable states as they were.
        strLayerType = UCase(strLayerType)
        Select Case strLayerType
            Case "POINT"
                chkAnnotation.Checked = False
                comboLyrSymbol.Enabled = True
                comboSymbolSize.Enabled = True
                btnLyrColor.Enabled = True
                btnChooseOutlineColor.Enabled = True
                comboOverlaySymbol.Enabled = True
                btnLyrOverlayColor.Enabled = True
                comboLyrOverlaySize.Enabled = True
                btnAddSymbol.Enabled = True
                btnDeleteSymbol.Enabled = True
                comboMultiSymbols.Enabled = True
                comboLyrSymbol.Items.Add("NONE")
                comboOverlaySymbol.Items.Add("NONE")
                comboLyrSymbol.Items.Add("tent")
                comboLyrSymbol.Items.Add("star")
                comboLyrSymbol.Items.Add("triangle")
                comboLyrSymbol.Items.Add("square")
                comboLyrSymbol.Items.Add("plus")
                comboLyrSymbol.Items.Add("cross")
                comboLyrSymbol.Items.Add("circle")
                comboOverlaySymbol.Items.Add("tent")
                comboOverlaySymbol.Items.Add("star")
                comboOverlaySymbol.Items.Add("triangle")
                comboOverlaySymbol.Items.Add("square")
                comboOverlaySymbol.Items.Add("plus")
                comboOverlaySymbol.Items.Add("cross")
                comboOverlaySymbol.Items.Add("circle")

            Case "LINE"
                chkAnnotation.Checked = False
                comboLyrSymbol.Enabled = True
                comboSymbolSize.Enabled = True
                btnLyrColor.Enabled = True
                btnChooseOutlineColor.Enabled = True
                comboOverlaySymbol.Enabled = True
                btnLyrOverlayColor.Enabled = True
                comboLyrOverlaySize.Enabled = True
                btnAddSymbol.Enabled = True
                btnDeleteSymbol.Enabled = True
                comboMultiSymbols.Enabled = True
                comboLyrSymbol.Items.Add("NONE")
                comboOverlaySymbol.Items.Add("NONE")
                comboLyrSymbol.Items.Add("dashed")
                comboLyrSymbol.Items.Add("line1")
                comboLyrSymbol.Items.Add("line2")
                comboLyrSymbol.Items.Add("line3")
                comboLyrSymbol.Items.Add("line4")
                comboLyrSymbol.Items.Add("line5")
                comboLyrSymbol.Items.Add("line6")
                comboLyrSymbol.Items.Add("line7")
                comboOverlaySymbol.Items.Add("dashed")
                comboOverlaySymbol.Items.Add("line1")
                comboOverlaySymbol.Items.Add("line2")
                comboOverlaySymbol.Items.Add("line3")
                comboOverlaySymbol.Items.Add("line4")
                comboOverlaySymbol.Items.Add("line5")
                comboOverlaySymbol.Items.Add("line6")
                comboOverlaySymbol.Items.Add("line7")

            Case "POLYGON"
                chkAnnotation.Checked = False
                comboLyrSymbol.Enabled = True
                comboSymbolSize.Enabled = True
                btnLyrColor.Enabled = True
                btnChooseOutlineColor.Enabled = True
                comboOverlaySymbol.Enabled = True
                btnLyrOverlayColor.Enabled = True
                comboLyrOverlaySize.Enabled = True
                btnAddSymbol.Enabled = True
                btnDeleteSymbol.Enabled = True
                comboMultiSymbols.Enabled = True
                comboLyrSymbol.Items.Add("NONE")
                comboOverlaySymbol.Items.Add("NONE")
                comboLyrSymbol.Items.Add("fill-1")
                comboOverlaySymbol.Items.Add("fill-1")
                comboLyrSymbol.Items.Add("tent")
                comboLyrSymbol.Items.Add("star")
                comboLyrSymbol.Items.Add("triangle")
                comboLyrSymbol.Items.Add("square")
                comboLyrSymbol.Items.Add("plus")
                comboLyrSymbol.Items.Add("cross")
                comboLyrSymbol.Items.Add("circle")
                comboOverlaySymbol.Items.Add("tent")
                comboOverlaySymbol.Items.Add("star")
                comboOverlaySymbol.Items.Add("triangle")
                comboOverlaySymbol.Items.Add("square")
                comboOverlaySymbol.Items.Add("plus")
                comboOverlaySymbol.Items.Add("cross")
                comboOverlaySymbol.Items.Add("circle")
                comboLyrSymbol.Items.Add("dashed")
                comboLyrSymbol.Items.Add("line1")
                comboLyrSymbol.Items.Add("line2")
                comboLyrSymbol.Items.Add("line3")
                comboLyrSymbol.Items.Add("line4")
                comboLyrSymbol.Items.Add("line5")
                comboLyrSymbol.Items.Add("line6")
                comboLyrSymbol.Items.Add("line7")
                comboOverlaySymbol.Items.Add("dashed")
                comboOverlaySymbol.Items.Add("line1")
                comboOverlaySymbol.Items.Add("line2")
                comboOverlaySymbol.Items.Add("line3")
                comboOverlaySymbol.Items.Add("line4")
                comboOverlaySymbol.Items.Add("line5")
                comboOverlaySymbol.Items.Add("line6")
                comboOverlaySymbol.Items.Add("line7")

            Case "ANNOTATION"
                chkAnnotation.Checked = True
                comboLyrSymbol.Enabled = False
                comboSymbolSize.Enabled = False
                btnLyrColor.Enabled = False
                btnChooseOutlineColor.Enabled = False
                comboOverlaySymbol.Enabled = False
                btnLyrOverlayColor.Enabled = False
                comboLyrOverlaySize.Enabled = False
                btnAddSymbol.Enabled = False
                btnDeleteSymbol.Enabled = False
                comboMultiSymbols.Enabled = False
        End Select

        ' The selectable flag worked out at 422 sets the checkbox.
        If strTemplateSelectable = "TRUE" Then
            chkLaySelect.Checked = True
        Else
            chkLaySelect.Checked = False
        End If

        ' A commented symbol line selects "NONE" and disables both size combos. Otherwise quotes
        ' are trimmed, so "'circle'" becomes "circle", and the sizes are enabled.
        If Not strLayerSymbol.StartsWith("#") Then
            comboLyrSymbol.SelectedItem = strLayerSymbol.Trim("'"c)
            comboSymbolSize.Enabled = True
            comboLyrOverlaySize.Enabled = True
        Else
            comboLyrSymbol.SelectedItem = "NONE"
            comboSymbolSize.Enabled = False
            comboLyrOverlaySize.Enabled = False
        End If

        ' The overlay symbol is handled the same way, and it controls only the overlay size combo.
        If Not strLyrOverlaySymbol.StartsWith("#") Then
            comboOverlaySymbol.SelectedItem = strLyrOverlaySymbol.Trim("'"c)
            comboLyrOverlaySize.Enabled = True
        Else
            comboOverlaySymbol.SelectedItem = "NONE"
            comboLyrOverlaySize.Enabled = False
        End If

        ' This check runs after the symbol checks, so for polygons the overlay controls always end
        ' up disabled, whatever 832 set.
        If strLayerType = "POLYGON" Then
            comboOverlaySymbol.Enabled = False
            comboLyrOverlaySize.Enabled = False
            btnLyrOverlayColor.Enabled = False
        Else
            comboOverlaySymbol.Enabled = True
            comboLyrOverlaySize.Enabled = True
            btnLyrOverlayColor.Enabled = True
        End If

        ' InStr returning 1 means the label item begins with "#", meaning no labels. In that case
        ' "NONE" is selected and every label styling control is disabled.
        If InStr(strLayerLabelItem, "#") = 1 Then
            comboLyrLabelField.SelectedItem = "NONE"
            comboLyrLabelFont.Enabled = False
            comboLyrLabelSize.Enabled = False
            comboLyrLabelPosition.Enabled = False
            txtBufferAll.Enabled = False
            Button11.Enabled = False
            btnLyrLabelColor.Enabled = False
            Button1.Enabled = False
            btnLyrLabelSetMaxScale.Enabled = False
            btnLyrLabelSetMinScale.Enabled = False
            txtLyrLabelMaxScale.Enabled = False
            txtLyrLabelMinScale.Enabled = False
            txtBufferSame.Enabled = False
            Button12.Enabled = False
            comboShadowSize.Enabled = False
        Else
            ' An active label field is selected with its single quotes trimmed, and the label
            ' controls are enabled.
            comboLyrLabelField.SelectedItem = strLayerLabelItem.Trim("'"c)
            comboLyrLabelFont.Enabled = True
            comboLyrLabelSize.Enabled = True
            comboLyrLabelPosition.Enabled = True
            txtBufferAll.Enabled = True
            Button11.Enabled = True
            btnLyrLabelColor.Enabled = True
            Button1.Enabled = True
            btnLyrLabelSetMaxScale.Enabled = True
            btnLyrLabelSetMinScale.Enabled = True
            txtLyrLabelMaxScale.Enabled = True
            txtLyrLabelMinScale.Enabled = True
            txtBufferSame.Enabled = True
            Button12.Enabled = True
            comboShadowSize.Enabled = True

        End If

        ' The buffer and minimum distance values are shown as read, after prefix removal.
        txtBufferAll.Text = strLayerLabelBuffer
        txtBufferSame.Text = strLayerLabelMinDistance

        ' The settings tabs are enabled only after a layer's values have been loaded.
        TabControl2.Enabled = True

        ' "ALL FEATURES" is preferred, otherwise the first class is used. In the first branch
        ' m_isInit is still True during the assignment. In the second it is cleared beforehand, so
        ' this selection change is not held back by the guard.
        If comboMultiSymbols.Items.Contains("ALL FEATURES") Then
            comboMultiSymbols.SelectedItem = "ALL FEATURES"
        ElseIf comboMultiSymbols.Items.Count > 0 Then
            m_isInit = False ' need to force the call twice.
            comboMultiSymbols.SelectedItem = comboMultiSymbols.Items(0)
        End If

        ' The guard is cleared so the user's own later changes are handled normally.
        m_isInit = False

        Me.Cursor = Nothing

    End Sub

#End Region

End Class
