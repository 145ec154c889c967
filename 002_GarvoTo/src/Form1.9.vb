' Loads the main form's settings and lists at startup. It reads an encrypted configuration file
' with one value per line, and first writes a default file if none exists. Those values become the
' form's fields, kiosk flags, colours, pens and fill brushes. It then fills the label, plugin and
' map combos from folders and text files, selects the configured default map, and writes an HTML
' field listing for each dBase table that lacks one. Finally it applies the background. The config
' must be fully read before the flag, colour and brush steps, because those parse the strings it
' sets.
Option Compare Text
Option Explicit On

Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as a Function with no return type and no Return statement, so callers get Nothing.
    ''' It is called only for its side effects on the form and the shared fields.
    ''' </summary>
    Public Function loadAll()

        Dim w As Integer
        Dim hStyle As HatchStyle

        Dim z As Integer
        Dim x As Integer
        Dim y As Integer

        Dim arrLayerFiles() As String
        Dim FILE_NAME As String

        Dim strCurrentMapName As String
        Dim strFilePreLoad As String
        Dim strFileName As String
        Dim o1 As Long
        Dim z3 As Long
        Dim q1 As Long
        Dim m1 As System.IO.FileStream
        Dim I1 As System.IO.StreamReader
        Dim m2 As System.IO.FileStream
        Dim I2 As System.IO.FileStream
        Dim I3 As System.IO.StreamWriter
        Dim m3 As System.IO.StreamReader
        Dim c3 As String

        Dim intBackColor As Integer
        Dim intTextColor As Integer
        Dim intListBoxColor As Integer
        Dim intListBoxText As Integer

        ' The cursor in use on entry is kept here and put back as the last step, so the wait
        ' cursor shows only while this method runs.
        Dim c_orig As Cursor = Me.Cursor

        Cursor = Cursors.WaitCursor

        ' The splash progress bar moves at fixed points in this method: a named constant here,
        ' then 40 twice, 50 before the HTML step and 60 after it.
        m_SplashForm.ProgressBar1.Value = SE_ERR_DDEBUSY

        ' These three combos are emptied before they are refilled below, so their entries come
        ' only from this run.
        comboPlugins.Items.Clear()
        comboFactor.Items.Clear()
        comboOpenMap.Items.Clear()

        Timer1.Interval = 800

        m_isMapLoaded = False

        bHaveMouse = False

        ' The file format is purely positional. Each line is one value passed through DeCrypt with
        ' the same key, and the read order is the only thing that says which line is which.
        ' Inserting or removing a line shifts every later setting.
        If File.Exists(g_ConfigPath) Then
            m2 = System.IO.File.OpenRead(g_ConfigPath)
            m3 = New System.IO.StreamReader(m2)

            m_strDriveLetter = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strProgramsPath = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strMasterPath = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            ' Project and data paths are the decrypted master path with a decrypted relative piece
            ' appended, not standalone paths.
            m_strProjectPath = m_strMasterPath & DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDataPath = m_strMasterPath & DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBackgroundDir = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBackground = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBackgroundType = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBackgroundColor = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDefaultMap = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBrowserTitle = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strStreetZoomLayerName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strStreetZoomStreetFieldName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strStreetZoomAddressFieldName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strZoomLayerName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strZoomFieldName = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            m3.ReadLine()
            m3.ReadLine()

            GIS.IG88_Program = g_UtilitiesPath & "bin\engine.exe"
            GIS.IG88_Temp = g_TempPath

            m_strLogoDir = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strTextColor = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strListBoxColor = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strListBoxText = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBlockConfigure = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strPasswordProtect = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strPassword = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDisplayText1 = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDisplayText2 = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDisplayText3 = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strHyperlinkLayer = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strHyperlinkField = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            ' These flags are stored as numeric text and turned into booleans after both branches
            ' join, by testing whether CDbl of the text is above zero.
            g_PMB_strKioskMode = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strAllowPrinting = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strHideOpenMap = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strHideExport = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strHidePlugins = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strShutdownOnClose = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strPrintPrice = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strPrintMessage = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            g_strNetworkMapDir = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            g_PMB_strPrintInfo = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            ' The last twelve lines are four colours, four fill on/off texts and four fill styles,
            ' for get-info, selection, buffer and buffer-feature drawing, in that order.
            g_COL_GetInfo = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_COL_Selection = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_COL_Buffer = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_COL_BufferFeature = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_isFILL_GetInfo = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_isFILL_Selection = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_isFILL_Buffer = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_isFILL_BufferFeature = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_FILL_GetInfo = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_FILL_Selection = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_FILL_Buffer = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_FILL_BufferFeature = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            m3.Close()
        Else
            ' With no config file, a default one is written in exactly the order the reader
            ' expects: 52 encrypted lines, matching the 50 values read plus the 2 skipped. In that
            ' order the 31st line, "0", is the kiosk flag, and the 39th, "NONE", is the network
            ' map folder.
            Dim x3 As System.IO.FileStream
            Dim c4 As System.IO.StreamWriter

            x3 = System.IO.File.OpenWrite(g_ConfigPath)
            c4 = New System.IO.StreamWriter(x3)

            c4.Write(Crypt("xC:\", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("xProgram Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("x..", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("x\Maps\", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("x\Data\", "CONFIG_KEY"))
            c4.WriteLine()

            c4.Write(Crypt("Tile\", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("Default.bmp", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("tile", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("-3107979", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()

            c4.Write(Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("x\Temp\", "CONFIG_KEY"))
            c4.WriteLine()

            c4.Write(Crypt("x\Logo\", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("-16777216", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("-1647156", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("-16777216", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("0", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("0", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("Select Street", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("Zoom To Address", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("Zoom To", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()

            c4.Write(Crypt("0", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("1", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("1", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("1", "CONFIG_KEY"))
            c4.WriteLine()

            c4.Write(Crypt("1", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("0", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()

            c4.Write(Crypt("1", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("-16711681", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("-2354116", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("-65281", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("-65281", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("FALSE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("FALSE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("FALSE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("FALSE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Write(Crypt("NONE", "CONFIG_KEY"))
            c4.WriteLine()
            c4.Close()
            ' The defaults just written are read straight back, so both branches leave the same
            ' fields set. Any change to the format must be made in three places: the writer and
            ' both read blocks.
            m2 = System.IO.File.OpenRead(g_ConfigPath)
            m3 = New System.IO.StreamReader(m2)

            m_strDriveLetter = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strProgramsPath = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strMasterPath = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strProjectPath = m_strMasterPath & DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDataPath = m_strMasterPath & DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBackgroundDir = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBackground = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBackgroundType = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBackgroundColor = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDefaultMap = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBrowserTitle = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strStreetZoomLayerName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strStreetZoomStreetFieldName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strStreetZoomAddressFieldName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strZoomLayerName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strZoomFieldName = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m3.ReadLine()
            m3.ReadLine()

            GIS.IG88_Program = g_UtilitiesPath & "bin\engine.exe"
            GIS.IG88_Temp = g_TempPath


            m_strLogoDir = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            m_strTextColor = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strListBoxColor = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strListBoxText = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strBlockConfigure = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strPasswordProtect = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strPassword = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDisplayText1 = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDisplayText2 = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strDisplayText3 = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strHyperlinkLayer = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            m_strHyperlinkField = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            g_PMB_strKioskMode = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strAllowPrinting = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strHideOpenMap = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strHideExport = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strHidePlugins = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strShutdownOnClose = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strPrintPrice = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_PMB_strPrintMessage = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            g_strNetworkMapDir = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            g_PMB_strPrintInfo = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            g_COL_GetInfo = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_COL_Selection = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_COL_Buffer = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_COL_BufferFeature = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_isFILL_GetInfo = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_isFILL_Selection = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_isFILL_Buffer = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_isFILL_BufferFeature = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_FILL_GetInfo = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_FILL_Selection = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_FILL_Buffer = DeCrypt(m3.ReadLine, "CONFIG_KEY")
            g_FILL_BufferFeature = DeCrypt(m3.ReadLine, "CONFIG_KEY")

            m3.Close()
        End If


        ' The logo path is built from g_LogoPath, not from m_strLogoDir read above.
        m_SplashForm.ProgressBar1.Value = 40
        m_strLogoFullPath = g_LogoPath & "logo.jpg"

        ' CDbl accepts any numeric text: "0" gives False and "1" or "2.5" gives True. Non-numeric
        ' text such as "NONE" on one of these lines makes CDbl throw InvalidCastException, which
        ' ends the method.
        If CDbl(g_PMB_strKioskMode) > 0 Then
            g_PMB_isKioskMode = True
        Else
            g_PMB_isKioskMode = False
        End If
        If CDbl(g_PMB_strAllowPrinting) > 0 Then
            g_PMB_isAllowPrinting = True
        Else
            g_PMB_isAllowPrinting = False
        End If
        If CDbl(g_PMB_strHideOpenMap) > 0 Then
            g_PMB_isHideOpenMap = True
        Else
            g_PMB_isHideOpenMap = False
        End If

        If CDbl(g_PMB_strHideExport) > 0 Then
            g_PMB_isHideExport = True
        Else
            g_PMB_isHideExport = False
        End If

        If CDbl(g_PMB_strHidePlugins) > 0 Then
            g_PMB_isHidePlugins = True
        Else
            g_PMB_isHidePlugins = False
        End If

        If CDbl(g_PMB_strShutdownOnClose) > 0 Then
            g_PMB_isShutdownOnClose = True
        Else
            g_PMB_isShutdownOnClose = False
        End If


        If CDbl(g_PMB_strPrintInfo) > 0 Then
            g_PMB_isPrintInfo = True
        Else
            g_PMB_isPrintInfo = False
        End If

        ' Option Compare Text makes this and the other "NONE", "SOLID" and "full" tests
        ' case-insensitive. The empty string set here makes Directory.Exists return False further
        ' down, so no network maps are listed.
        If g_strNetworkMapDir = "NONE" Then
            g_strNetworkMapDir = ""
        End If

        ' The demo title replaces the configured one before the title box is filled, so a
        ' configured title never shows in demo mode.
        If g_isDemo = True Then
            m_strBrowserTitle = "Town of Pleasantville"
        End If

        ' Print, plugin and open-map visibility depend on their own flags only inside this branch.
        ' Outside kiosk mode those three flags change nothing here.
        If g_PMB_isKioskMode = True Then

            'stop context menu
            lstLayers.ContextMenu = Nothing
            DG_TEST.ContextMenu = Nothing

            TrackBar1.Visible = False
            ' Printing stays available in kiosk mode only when the allow-printing flag is set.
            ' With the defaults, "1" keeps the print button.
            If g_PMB_isAllowPrinting = False Then
                btnPrint.Visible = False
            End If
            btnExport.Visible = False
            Label4.Visible = False
            If g_PMB_isHidePlugins = True Then
                comboPlugins.Visible = False
                lblPlugin.Visible = False
            End If

            If g_PMB_isHideOpenMap = True Then
                comboOpenMap.Enabled = False
            End If
            btnLabelsII.Visible = False
            comboLabelType.Visible = False
            Label12.Visible = False
            btnExportTable.Visible = False
            ' The settings button is given a fixed top position and a width taken from a named
            ' constant.
            btnSettings.Top = 647
            btnSettings.Width = SWP_SHOWWINDOW
            Button9.Visible = True

            ' The taskbar window is found by its class name, and its handle is kept in hwnd1 and
            ' passed to SetWindowPos with fixed flags.
            hwnd1 = FindWindow("Shell_traywnd", "")

            SetWindowPos(hwnd1, 0, 0, 0, 0, 0, 128)

            ' No border, a maximized state and no control box together make the form cover the
            ' whole screen.
            FormBorderStyle = FormBorderStyle.None
            WindowState = FormWindowState.Maximized
            ControlBox = False

        End If


        ' The colour strings are parsed with CInt and later passed to Color.FromArgb(Integer),
        ' which reads the value as packed alpha, red, green and blue. Negative numbers are normal
        ' because alpha fills the top byte of a signed Integer, and 0 would give a fully
        ' transparent colour. Non-numeric text throws.
        intBackColor = CInt(m_strBackgroundColor)


        intTextColor = CInt(m_strTextColor)
        intListBoxColor = CInt(m_strListBoxColor)
        intListBoxText = CInt(m_strListBoxText)


        ' The four colours go into w, x, y and z in the order of the config lines. y is reused as
        ' a loop index when the default map is searched, so every use of these colours must stay
        ' above that loop.
        w = CInt(g_COL_GetInfo)
        x = CInt(g_COL_Selection)
        y = CInt(g_COL_Buffer)
        z = CInt(g_COL_BufferFeature)


        DG_TEST.BackColor = Color.FromArgb(intListBoxColor)

        ' Pen widths depend on geometry: 3 for polygons, 5 for points and 4 for lines, for both
        ' get-info and selection. The buffer pen is 4 wide and the buffer-feature pen is 3.
        g_PEN_GetInfo_POLY = New System.Drawing.Pen(Color.FromArgb(w), 3)
        g_PEN_GetInfo_POINT = New System.Drawing.Pen(Color.FromArgb(w), 5)
        g_PEN_GetInfo_LINE = New System.Drawing.Pen(Color.FromArgb(w), 4)
        panelHL.BackColor = Color.FromArgb(w)

        g_PEN_Selection_POLY = New System.Drawing.Pen(Color.FromArgb(x), 3)
        g_PEN_Selection_POINT = New System.Drawing.Pen(Color.FromArgb(x), 5)
        g_PEN_Selection_LINE = New System.Drawing.Pen(Color.FromArgb(x), 4)
        panelSEL.BackColor = Color.FromArgb(x)

        g_PEN_Buffer = New System.Drawing.Pen(Color.FromArgb(y), 4)
        g_PEN_BufferFeature = New System.Drawing.Pen(Color.FromArgb(z), 3)

        ' There are three fill modes. "NONE" builds a hatch brush with both colours transparent,
        ' so a brush always exists but paints nothing. "SOLID" uses the same colour for hatch and
        ' background, so the hatch pattern cannot be seen. Any other text must name a HatchStyle
        ' member: "Cross" gives a cross hatch in the configured colour over a transparent
        ' background.
        If g_FILL_GetInfo = "NONE" Then
            hStyle = HatchStyle.BackwardDiagonal
            g_Brush_GetInfo = New HatchBrush(hStyle, Color.Transparent, Color.Transparent)
        ElseIf g_FILL_GetInfo = "SOLID" Then
            hStyle = HatchStyle.BackwardDiagonal
            g_Brush_GetInfo = New HatchBrush(hStyle, Color.FromArgb(w), Color.FromArgb(w))
        Else
            ' Enum.Parse here is case-sensitive, unlike the "NONE" and "SOLID" tests, so "cross"
            ' throws ArgumentException. The Object it returns is converted to HatchStyle
            ' implicitly.
            hStyle = System.Enum.Parse(GetType(HatchStyle), g_FILL_GetInfo)
            g_Brush_GetInfo = New HatchBrush(hStyle, Color.FromArgb(w), Color.Transparent)
        End If

        If g_FILL_Selection = "NONE" Then
            hStyle = HatchStyle.BackwardDiagonal
            g_Brush_Selection = New HatchBrush(hStyle, Color.Transparent, Color.Transparent)
        ElseIf g_FILL_Selection = "SOLID" Then
            hStyle = HatchStyle.BackwardDiagonal
            g_Brush_Selection = New HatchBrush(hStyle, Color.FromArgb(x), Color.FromArgb(x))
        Else
            hStyle = System.Enum.Parse(GetType(HatchStyle), g_FILL_Selection)
            g_Brush_Selection = New HatchBrush(hStyle, Color.FromArgb(x), Color.Transparent)
        End If

        If g_FILL_Buffer = "NONE" Then
            hStyle = HatchStyle.BackwardDiagonal
            g_Brush_Buffer = New HatchBrush(hStyle, Color.Transparent, Color.Transparent)
        ElseIf g_FILL_Buffer = "SOLID" Then
            hStyle = HatchStyle.BackwardDiagonal
            g_Brush_Buffer = New HatchBrush(hStyle, Color.FromArgb(y), Color.FromArgb(y))
        Else
            hStyle = System.Enum.Parse(GetType(HatchStyle), g_FILL_Buffer)
            g_Brush_Buffer = New HatchBrush(hStyle, Color.FromArgb(y), Color.Transparent)
        End If

        If g_FILL_BufferFeature = "NONE" Then
            hStyle = HatchStyle.BackwardDiagonal
            g_Brush_BufferFeature = New HatchBrush(hStyle, Color.Transparent, Color.Transparent)
        ElseIf g_FILL_BufferFeature = "SOLID" Then
            hStyle = HatchStyle.BackwardDiagonal
            g_Brush_BufferFeature = New HatchBrush(hStyle, Color.FromArgb(z), Color.FromArgb(z))
        Else
            hStyle = System.Enum.Parse(GetType(HatchStyle), g_FILL_BufferFeature)
            g_Brush_BufferFeature = New HatchBrush(hStyle, Color.FromArgb(z), Color.Transparent)
        End If

        'GET ALL LAYERS
        arrLayerFiles = Directory.GetFiles(g_DocumentsPath, "*.*")

        ' Each item is a file name without its folder.
        For o1 = 0 To arrLayerFiles.GetLength(0) - 1

            comboLabelType.Items.Add(Path.GetFileName(arrLayerFiles(o1)))

        Next o1

        ' Only the first line of labels.txt is used, as the label file to preselect in the list
        ' filled just above.
        strFilePreLoad = g_ConfigDir & "labels.txt"

        If File.Exists(strFilePreLoad) Then
            m1 = System.IO.File.OpenRead(strFilePreLoad)
            I1 = New System.IO.StreamReader(m1)
            comboLabelType.SelectedItem = (I1.ReadLine)
            I1.Close()

        End If

        ' Each line of plugins.txt becomes one combo entry, read until Peek reports the end of the
        ' stream. Blank lines become empty entries.
        If File.Exists(g_PluginPath & "plugins.txt") Then
            I2 = System.IO.File.OpenRead(g_PluginPath & "plugins.txt")
            Dim readPlugins As System.IO.StreamReader
            readPlugins = New System.IO.StreamReader(I2)

            While readPlugins.Peek > -1
                comboPlugins.Items.Add(readPlugins.ReadLine())
            End While
            readPlugins.Close()

        End If

        'Highlight
        cboHLDo.Items.Clear()
        cboHLDo.Items.Add("Zoom To Highlighted")
        cboHLDo.Items.Add("Clear Highlighted")


        'Selection
        cboSELDo.Items.Clear()
        cboSELDo.Items.Add("Zoom To Selected Parcels")
        cboSELDo.Items.Add("Add Highlighted to Selection")
        cboSELDo.Items.Add("Remove Highlighted from Selection")
        cboSELDo.Items.Add("Clear Parcel Selection List")


        ' The factor combo offers 1 to 9 with "1" shown, while m_ZoomFactor is seeded separately
        ' with the text "2".
        comboFactor.Items.Add("1")
        comboFactor.Items.Add("2")
        comboFactor.Items.Add("3")
        comboFactor.Items.Add("4")
        comboFactor.Items.Add("5")
        comboFactor.Items.Add("6")
        comboFactor.Items.Add("7")
        comboFactor.Items.Add("8")
        comboFactor.Items.Add("9")
        comboFactor.SelectedItem = "1"

        m_ZoomFactor = "2"

        m_SplashForm.ProgressBar1.Value = 40

        ' "NONE" is the config's marker for no title, so it is shown as an empty title box rather
        ' than as the literal word.
        If m_strBrowserTitle = "NONE" Then
            txtTitle.Text = ""
        Else
            txtTitle.Text = m_strBrowserTitle
        End If

        'GET ALL MAPS
        arrLayerFiles = Directory.GetFiles(g_ProjectPath, "*.gis")

        ' Replace with compare mode 1 removes ".gis" in any case and at every position: "Ward.GIS"
        ' becomes "Ward". Names are taken from g_ProjectPath as it stands at this point.
        For z3 = 0 To arrLayerFiles.GetLength(0) - 1
            FILE_NAME = Path.GetFileName(arrLayerFiles(z3))
            FILE_NAME = Replace(FILE_NAME, ".gis", "", 1, -1, 1)

            comboOpenMap.Items.Add(FILE_NAME)

        Next z3
        ' Network maps are listed after local ones with a "*" prefix. That prefix is how the
        ' default-map search below tells them apart and picks the project folder.
        If Directory.Exists(g_strNetworkMapDir) Then


            'GET ALL MAPS FROM NETWORK FOLDER
            arrLayerFiles = Directory.GetFiles(g_strNetworkMapDir, "*.gis")

            For q1 = 0 To arrLayerFiles.GetLength(0) - 1
                strFileName = Path.GetFileName(arrLayerFiles(q1))
                strFileName = Replace(strFileName, ".gis", "", 1, -1, 1)

                comboOpenMap.Items.Add("*" & strFileName)

            Next

        End If
        'ADD LOGO
        If File.Exists(m_strLogoFullPath) Then
            ' Image.FromFile keeps the image file open while the Image object is in use.
            pbLogo.Visible = True
            pbLogo.Image = System.Drawing.Image.FromFile(m_strLogoFullPath)
        End If


        If System.IO.File.Exists(g_IconPath & "logo_main.jpg") = True Then
            PictureBox1.Visible = True
            PictureBox1.Image = System.Drawing.Image.FromFile(g_IconPath & "logo_main.jpg")
        End If

        ' The default map matches only if its text equals a combo entry, ignoring case. A network
        ' default must therefore include the leading "*". The default "NONE" matches only a map
        ' with that name.
        g_CurrentMapName = ""
        For y = 0 To comboOpenMap.Items.Count - 1
            If comboOpenMap.Items(y) = m_strDefaultMap Then
                g_CurrentMapName = CStr(comboOpenMap.Items(y))

                If g_CurrentMapName.StartsWith("*") Then
                    g_ProjectPath = g_strNetworkMapDir
                    g_CurrentMapName = g_CurrentMapName.Replace("*", "")
                Else
                    g_ProjectPath = g_LocalProjectPath
                End If

                ' g_isLoadingDefault is True only while SelectedIndex is assigned. Setting
                ' SelectedIndex raises the combo's SelectedIndexChanged event synchronously, so
                ' code run during that assignment sees the flag set. Once it returns, the flag is
                ' cleared and g_AllDone is set to False.
                g_isLoadingDefault = True

                comboOpenMap.SelectedIndex = y

                g_AllDone = False
                g_isLoadingDefault = False


                Exit For
            End If
        Next

        'STOREING CURRENTLY SELECTED LAYERS FOR PRELOAD GLOBAL COLLECTION
        Dim p2 As Integer
        ' The layer list items that are selected when this runs are copied into the shared
        ' myLayers collection.
        For p2 = 0 To lstLayers.SelectedItems.Count - 1

            myLayers.Add(lstLayers.SelectedItems.Item(p2))

        Next

        'CREATE BLANK ORIG FILE NAME (FOR FALSE EXCEPTION)
        strCurrentMapName = "kjei422i.dbf"

        'DELETE IF IT ALREADY EXISTS SO WE DONT OVERWRITE
        If System.IO.File.Exists(g_TempPath & strCurrentMapName) Then
            System.IO.File.Delete(g_TempPath & strCurrentMapName)
        End If

        'GET COMPLETE LISTING OF DATA FILES
        arrLayerFiles = Directory.GetFiles(g_DataPath, "*.dbf")


        'CREATE DATA HTML
        m_SplashForm.ProgressBar1.Value = 50
        If g_isDemo = False Then


            For o1 = 0 To arrLayerFiles.GetLength(0) - 1


                ' The table name is the full path with the data folder and ".dbf" removed,
                ' ignoring case. With g_DataPath "D:\Data\", the file "D:\Data\roads.dbf" gives
                ' "roads". InStr returns 0 when there is no space, so names containing a space are
                ' skipped.
                FILE_NAME = Replace(arrLayerFiles(o1), g_DataPath, "", 1, -1, 1)
                FILE_NAME = Replace(FILE_NAME, ".dbf", "", 1, -1, 1)

                If InStr(FILE_NAME, " ") < 1 Then
                    ''CREATE THE DATA Proxy

                    If System.IO.File.Exists(g_DataPath & FILE_NAME & ".html") = False Then

                        ' Each table is copied under the one fixed temp name so that the SQL below
                        ' always refers to the same table. The previous table's copy must be
                        ' deleted first because File.Copy will not overwrite it. An existing .html
                        ' file is never regenerated.
                        If System.IO.File.Exists(g_TempPath & strCurrentMapName) Then
                            System.IO.File.Delete(g_TempPath & strCurrentMapName)
                        End If

                        ''COPY DBF FROM DATA DIR
                        System.IO.File.Copy(g_DataPath & FILE_NAME & ".dbf", g_TempPath & strCurrentMapName)


                        Dim ScrapeData As New Odbc.OdbcDataAdapter
                        Dim ScrapeDataDS As New DataSet
                        Dim svar As String = g_TempPath

                        Dim strSQLConnectionString As String = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & svar & ";InternetTimeout=300000;Transact Updates=False"
                        Dim strSQL As String = "SELECT * FROM " & strCurrentMapName

                        Dim adoDbConn As ADODB.Connection
                        Dim rs As ADODB.Recordset
                        adoDbConn = New ADODB.Connection
                        rs = New ADODB.Recordset

                        'open the database connection
                        adoDbConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & g_TempPath & ";Extended Properties=DBASE IV")
                        ' With the Jet dBASE IV provider, the data source is the temp folder and
                        ' the file name acts as the table name. A forward-only, read-only
                        ' recordset is enough because only the field list is read and no rows are
                        ' fetched.
                        rs.Open(strSQL, adoDbConn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

                        ' The listing starts with a line holding one space, then "DATA FILE: " and
                        ' the table name, then one line per field. A field OWNER gives "OWNER:
                        ' [OWNER]".
                        m1 = System.IO.File.OpenWrite(g_DataPath & FILE_NAME & ".html")
                        I3 = New System.IO.StreamWriter(m1)

                        I3.Write(" ")
                        I3.WriteLine()
                        I3.Write("DATA FILE: " & FILE_NAME)
                        I3.WriteLine()

                        Dim x1 As Integer
                        For x1 = 0 To rs.Fields.Count - 1
                            c3 = rs.Fields(x1).Name

                            I3.Write(c3 & ": [" & c3 & "]")
                            I3.WriteLine()

                        Next

                        ScrapeDataDS.Dispose()
                        ScrapeData.Dispose()
                        ScrapeDataDS = Nothing
                        ScrapeData = Nothing
                        rs.Close()

                        'clean up
                        adoDbConn.Close()
                        adoDbConn = Nothing
                        rs = Nothing

                        I3.Close()

                    End If

                End If

            Next
        End If

        m_SplashForm.ProgressBar1.Value = 60

        ' The temp copy left by the last table is removed once the loop is done.
        If System.IO.File.Exists(g_TempPath & strCurrentMapName) Then
            System.IO.File.Delete(g_TempPath & strCurrentMapName)
        End If


        'BACKGROUND IMAGE ON MAIN FORM
        If m_strBackground <> "NONE" And File.Exists(g_BackgroundPath & m_strBackgroundDir & m_strBackground) = True Then

            Me.BackgroundImage = System.Drawing.Bitmap.FromFile(g_BackgroundPath & m_strBackgroundDir & m_strBackground)


            ' "full" scales the image once to the form's size at this moment. Any other type keeps
            ' the image at its own size under the form's background layout.
            If m_strBackgroundType = "full" Then
                Dim bmp_FULLBackground As New Bitmap(BackgroundImage, Me.Width, Me.Height)
                BackgroundImage = bmp_FULLBackground
            End If
        Else
            Me.BackColor = Color.FromArgb(intBackColor)
        End If


        'PERMANENTLY STORE ORIGINAL MAP AREA DIMENSIONS (Independent of resizing)
        m_ORIG_PB1_HEIGHT = PB1.Height
        m_ORIG_PB1_WIDTH = PB1.Width


        Me.Cursor = c_orig

    End Function


End Class
