' Holds the application's shared state as public module fields, so every form and module reads and
' writes the same values instead of passing them as arguments. There is no logic here. The only
' work done is creating three form instances through field initializers; every other field starts
' at its type's default (False, zero or Nothing) until other code assigns it. The fields fall into
' groups: folder paths, the current and original map extent, mouse state for zoom, pan and
' measure, selection and buffer results, tool-open flags, settings kept as strings, and the pens
' and brushes used for highlighting.
Imports System.IO
Imports System.Data.OleDb
Imports ADODB
Imports ms1138
Module modPublic

#Region " PUBLIC GLOBAL VARIABLES "

    Public g_isDemo As Boolean
    Public g_CurrentMapName As String
    Public g_LocalProjectPath As String

    Public g_AllDone As Boolean

    ''' <summary>
    ''' These three forms are created by field initializers, so each name refers to one shared
    ''' instance for the whole process rather than a new form each time it is used.
    ''' </summary>
    Public g_frmInfo As New frmInfo
    Public g_frmMultiAdd As New frmMultiAdd
    Public g_frmHelp As frmHelpPic = New frmHelpPic

    Public Amoose2() As Integer
    Public GIS As IG88
    ''' <summary>
    ''' A VB Collection is indexed from 1, not 0, and stores its items as Object, so code reading a
    ''' layer entry has to cast it back to its real type.
    ''' </summary>
    Public myLayers As New Collection ' stores all of the layer information
    ''' <summary>
    ''' Filled by EnumFiles in modShell with the names of the files that match its search pattern,
    ''' growing by one slot per match. It stays Nothing until a match is found, so check it before
    ''' calling UBound.
    ''' </summary>
    Public strDLLs() As String

    Public g_DemoPath As String
    Public g_AppPath As String

    Public g_SystemDrive As String

    Public g_isLoadingDefault As Boolean

    Public g_needToMakePrintPB As Boolean
    Public g_printHeight As Integer
    Public g_printWidth As Integer


    'THE BUFFER POLY
    Public g_HaveBuffer As Boolean
    ''' <summary>
    ''' The _FORM and _WORLD suffixes mark the same buffer shape in two coordinate spaces: pixels on
    ''' the form and map coordinates. The same pairing appears again in the g_TryRealPolyPoints and
    ''' g_CurrentSelectionPoints fields further down.
    ''' </summary>
    Public g_BufferPoly_FORM() As Point
    Public g_BufferPoly_WORLD() As Point

    'the buffer polygon stuff
    '********************************************************
    'for each feature in the buffer layers
    'BUFFER POLYGON - is the rubber band
    'BUFFERED POLY - is each polygon in the buffer layer

    Public g_BUFFER_POLYS() As CPolygon
    Public g_BUFFERED_POLYS() As CPolygon
    Public g_BUFFERED_IDs() As Integer
    Public g_BUFFER_IDs() As Integer
    'features in the map
    Public g_FeaturesInExtent() As Integer
    'the buffer polygon stuff
    '********************************************************

    Public m_lngTOTAL_DG_GETINFO_ROWS As Long
    Public m_LastGetInfoLayer As String

    Public m_strTitle As String
    Public g_ExportType As Integer

    Public m_ParcelLayerName As String

    'in case there is more than one item in the select
    'OWNER SEARCH
    Public O_OWNER() As String
    'BUILDING SEARCH
    Public O_BUILDING() As String
    'LOT SEARCH
    Public O_LOT() As String

    Public T_OWNER() As String
    Public T_BUILDING() As String
    Public T_LOT() As String

    'all of the selection items
    Public g_REAL_SELECTION_TEXT() As String
    ''' <summary>
    ''' This REAL set holds the same kinds of data as the g_SELECTION set below (text, IDs, parcel
    ''' IDs, points, lines and polygons). Only this set also carries bitmaps, and only the other set
    ''' has a layer name beside it in g_SELECTIONLAYER.
    ''' </summary>
    Public g_REAL_SELECTION_IDs() As Integer
    Public g_REAL_SELECTION_PARCELIDs() As String
    Public g_REAL_SELECTION_POINTS() As CPoint
    Public g_REAL_SELECTION_LINES() As CPolyLine
    Public g_REAL_SELECTION_POLYS() As CPolygon
    Public g_REAL_SELECTION_BMP() As Drawing.Bitmap

    'all of the selection items
    Public g_SELECTION_TEXT() As String
    Public g_SELECTION_IDs() As Integer
    Public g_SELECTION_PARCELIDs() As String
    Public g_SELECTION_POINTS() As CPoint
    Public g_SELECTION_LINES() As CPolyLine
    Public g_SELECTION_POLYS() As CPolygon
    Public g_SELECTIONLAYER As String

    'this is for selecting upwards towards the north
    Public g_SELECTIONSHAPE_xMin As Double
    Public g_SELECTIONSHAPE_yMax As Double
    Public g_SELECTIONSHAPE_xMax As Double
    Public g_SELECTIONSHAPE_yMin As Double

    'this is for absolutes
    Public g_SELECTIONSHAPE_notFile_xMin As Double
    Public g_SELECTIONSHAPE_notFile_yMax As Double
    Public g_SELECTIONSHAPE_notFile_xMax As Double
    Public g_SELECTIONSHAPE_notFile_yMin As Double

    Public g_arrayBufferPoints() As System.Drawing.Point
    Public g_arrayPolyPoints_1138() As CPoint

    Public g_TryRealPolyPoints() As CPoint
    Public g_TryRealPolyPoints_WORLD() As CPoint
    Public g_TryRealPolyPoints_FORM() As Point

    Public g_CurrentSelectionPoints_WORLD() As Point
    Public g_CurrentSelectionPoints_FORM() As Point
    ''' <summary>
    ''' Declared as Integer rather than SelectionTypes, so it accepts any number. Compare it with
    ''' the enum values below; for example, SelectionTypes.LINES has the value 2.
    ''' </summary>
    Public g_CurrentSelectionType As Integer
    ''' <summary>
    ''' Kinds of feature in the highlight, the values of g_CurrentSelectionType.
    ''' </summary>
    Public Enum SelectionTypes
        ''' <summary>
        ''' NONE is 0 and Integer fields start at 0, so g_CurrentSelectionType reads as NONE until
        ''' something assigns it.
        ''' </summary>
        NONE = 0
        POINTS = 1
        LINES = 2
        POLYGONS = 3
    End Enum

    Public g_RasterTypes() As String
    Public g_RasterPrefix As String

    Public g_contextSel As String

    Public g_strDG_OUT_ITEMS() As String
    Public g_intTextTimer As Integer

#Region "BC PREFS"

    'the BC settings
    Public g_ConfigPath As String
    Public g_ConfigDir As String

    '-----------------------NEW FOR MS4.1
    Public g_DataPath As String
    ''' <summary>
    ''' Each folder the program uses has its own String field, and each one is Nothing until it is
    ''' assigned. In VB, Nothing &amp; "file.txt" gives just "file.txt", so a path built before
    ''' setup silently points at a bare file name.
    ''' </summary>
    Public g_FontPath As String
    Public g_ProjectPath As String
    Public g_PluginPath As String
    Public g_TempPath As String
    Public g_IconPath As String
    Public g_DocumentsPath As String
    Public g_PhotoPath As String
    Public g_ListPath As String
    Public g_BackgroundPath As String
    Public g_ImagesPath As String
    Public g_LogoPath As String
    Public g_TemplatesPath As String
    Public g_UtilitiesPath As String
    Public g_BinPath As String
    Public g_LicensePath As String


    Public g_isPrinting As Boolean
    Public g_isPrintFromPB1 As Boolean

    ''' <summary>
    ''' g_LastSelType is a String while g_CurrentSelectionType is an Integer of SelectionTypes, so
    ''' the last and current selection kinds cannot be compared directly without a conversion.
    ''' </summary>
    Public g_LastSelPoints() As Point
    Public g_LastSelType As String

#End Region

#Region "PUBLIC MAINBOARD VARIABLES"

    ''' <summary>
    ''' Each mainboard option is held twice: as a Boolean flag here and as a String in the g_PMB_str
    ''' fields below. The module stores both without linking them, so code that changes one has to
    ''' set the other as well wherever both are read.
    ''' </summary>
    Public g_PMB_isKioskMode As Boolean
    Public g_PMB_isAllowPrinting As Boolean
    Public g_PMB_strPrintPrice As String
    Public g_PMB_strPrintMessage As String
    Public g_PMB_isHideOpenMap As Boolean
    Public g_PMB_isHideExport As Boolean
    Public g_PMB_isHidePlugins As Boolean
    Public g_PMB_isShutdownOnClose As Boolean
    Public g_PMB_isPrintInfo As Boolean

    Public g_PMB_strKioskMode As String
    Public g_PMB_strAllowPrinting As String
    Public g_PMB_strHideOpenMap As String
    Public g_PMB_strHideExport As String
    Public g_PMB_strHidePlugins As String
    Public g_PMB_strShutdownOnClose As String
    Public g_PMB_strPrintInfo As String


#End Region

    Public g_strNetworkMapDir As String
    Public g_intExportType As Integer


#End Region
#Region " GET_RANDOM_COLOR "

    Public m_CurColor As System.Drawing.Color
    Public m_OneRandColor As System.Drawing.Color

#End Region

    Public g_isFirstTimeLoadingMoose As Boolean
    Public g_isRefreshZoomLists As Boolean
    Public g_isClickStreet As Boolean
    Public g_intJFindex As Integer

#Region "INDEXES"

    Public g_intLZindex_3 As Integer
    Public g_intLZindex_1 As Integer
    Public g_intLZindex_2 As Integer
    Public g_intRZindex_1 As Integer
    Public g_intRZindex_4 As Integer

#End Region

    Public m_strLastBackup As String

#Region "TOOL FLAGS"
    ''' <summary>
    ''' One flag per tool window, all False when the module is first used. Because they are shared,
    ''' any form can test whether another tool is marked open.
    ''' </summary>
    Public g_isFrmInfo2Open As Boolean
    Public g_isFrmQuickTextOpen As Boolean
    Public g_isEnhancedPrintingOpen As Boolean
    Public g_isDrawingToolOpen As Boolean
    Public g_isQueryToolOpen As Boolean
    Public g_isBookmarkToolOpen As Boolean
    Public g_isAbuttersToolOpen As Boolean
    Public g_isConfigureMapOpen As Boolean
    Public g_isAddLayerOpen As Boolean
    Public g_isFrmInfoOpen As Boolean
    Public g_isAttributeViewerOpen As Boolean
    Public g_isMapbookToolOpen As Boolean
    Public g_isWebPublisherOpen As Boolean
    Public g_isEditorOpen As Boolean
    Public g_isBufferToolOpen As Boolean
    Public g_isMultiAddViewer As Boolean
#End Region

    Public g_arrayPolyPoints() As System.Drawing.Point
    Public g_arrayLinePoints() As System.Drawing.Point

    Public m_lngTotalRows As Long
    Public m_lngTotalRows2 As Long
    Public m_lngTotalRows4 As Long

    Public g_lngTotalRowsABTool As Long
    Public g_intFieldIndex_ABTool As Integer

    Public m_isConfiguring As Boolean
    Public m_strDriveLetter As String
    Public m_strProgramsPath As String
    Public m_strMasterPath As String

    Public m_strDataPath As String
    Public m_strProjectPath As String

    Public m_isInitializingMain As Boolean
    Public m_isInitializingMainfromList As Boolean

    Public m_strMapImageFormat As String

    Public m_CurrentCursor As System.Windows.Forms.Cursor

    Public m_strDefaultMap As String
    Public m_strBackgroundDir As String
    Public m_strBackground As String
    Public m_strBackgroundType As String
    Public m_strBrowserTitle As String
    Public m_strBackgroundColor As String
    Public m_strTextColor As String
    Public m_strListBoxColor As String
    Public m_strListBoxText As String
    Public m_strBlockConfigure As String
    Public m_strPasswordProtect As String
    Public m_strPassword As String

    Public m_strLogoDir As String
    Public m_strLogoFileName As String
    Public m_strLogoFullPath As String

    'STREETZOOM
    Public m_strStreetZoomLayerName As String
    Public m_strStreetZoomStreetFieldName As String
    Public m_strStreetZoomAddressFieldName As String
    Public m_strZoomLayerName As String
    'STREETZOOM

    Public m_strZoomFieldName As String

    Public m_lngStreetZoomIndex As Long
    Public m_lngAddressZoomIndex As Long
    Public m_lngZoom2Index As Long
    Public m_lngZoom4Index As Long
    Public m_lngZoomIndex3 As Long

    Public m_strDisplayText1 As String
    Public m_strDisplayText2 As String
    Public m_strDisplayText3 As String

    Public m_strLeftZoomType As String

    Public m_strZoomLayerName3 As String
    Public m_strZoomFieldName3 As String
    Public m_strDisplayText4 As String

    Public m_strZoomLayerName4 As String
    Public m_strZoomFieldName4 As String

    'map image
    Public m_isMapLoaded As Boolean

    ''' <summary>
    ''' The m_ORIG_EXT_* bounds and sizes use the same layout as the m_EXT_* fields below. This lets
    ''' an extent be copied field by field between the original set and the current set.
    ''' </summary>
    Public m_ORIG_EXT_xMin As Double
    Public m_ORIG_EXT_yMin As Double
    Public m_ORIG_EXT_xMax As Double
    Public m_ORIG_EXT_yMax As Double
    Public m_ORIG_EXT_width As Double
    Public m_ORIG_EXT_height As Double
    Public m_ORIG_PB1_WIDTH As Double
    Public m_ORIG_PB1_HEIGHT As Double
    ''' <summary>
    ''' A Double that starts at 0. Dividing by it before it is set gives Infinity or NaN rather than
    ''' raising an error, so a missing assignment shows up as odd drawing rather than as an
    ''' exception.
    ''' </summary>
    Public g_curScale As Double

    Public m_EXT_xMin As Double
    Public m_EXT_xMax As Double
    Public m_EXT_yMin As Double
    Public m_EXT_yMax As Double

    Public m_EXT_width As Double
    Public m_EXT_height As Double

#Region "ZOOM"

    ''' <summary>
    ''' A numeric zoom factor held as text. It must be converted before arithmetic, and CDbl raises
    ''' an error on an empty string.
    ''' </summary>
    Public m_ZoomFactor As String
    Public m_isZoom2 As Boolean
    ''' <summary>
    ''' Mouse-drag state is kept at module level, not inside a form, so that it survives between the
    ''' separate mouse-down, mouse-move and mouse-up event calls that a drag spans.
    ''' </summary>
    Public bHaveMouse As Boolean
    Public ptOriginal As System.Drawing.Point
    Public ptLast As System.Drawing.Point
    Public m_isZoomBox As Boolean
    Public m_strCenterBoxXY As String
    Public m_BoxWidth As Double
    Public m_BoxHeight As Double

    Public m_BoxXmin As Double
    Public m_BoxYmin As Double
    Public m_BoxXmax As Double
    Public m_BoxYmax As Double


#End Region

#Region "MEASURE_BOUNDARY"

    Public m_isMeasure As Boolean
    Public m_isMeasureHaveMouse As Boolean
    Public m_Point1 As System.Drawing.Point
    Public m_Point2 As System.Drawing.Point
    Public m_LastPoint1 As System.Drawing.Point
    Public m_LastPoint2 As System.Drawing.Point

    ''' <summary>
    ''' Map units in three forms: the full name, an abbreviation and a symbol. All three are
    ''' separate fields, so changing units means assigning each one.
    ''' </summary>
    Public m_strCurrentMapUnits As String
    Public g_strCurrentMapUnits_ABRV As String
    Public g_strCurrentMapUnits_SYM As String

#End Region

#Region "HAND PANNER"


    ''' <summary>
    ''' Pan state shared across mouse events in the same way as the zoom fields. m_Point3, m_Point4
    ''' and m_PointCenter keep their last values until they are reassigned.
    ''' </summary>
    Public m_HandPanHaveMouse As Boolean
    Public m_isHandPan As Boolean
    Public m_isPan As Boolean
    Public m_PanDontRedrawLine As Boolean
    Public m_Point3 As System.Drawing.Point
    Public m_Point4 As System.Drawing.Point
    Public m_PointCenter As System.Drawing.Point


#End Region

    'hyperlinks
    Public m_isHyper As Boolean
    Public m_strHyperlinkLayer As String
    Public m_strHyperlinkField As String

    'public property
    Public m_isZoomOut As Boolean

    Public m_isQuery As Boolean
    Public m_isFirstTimeThrough As Boolean

    'lightning marker
    Public LMlastPoint1 As System.Drawing.Point
    Public LMlastPoint2 As System.Drawing.Point


    Public m_wasOutOfBoundsTextDrawn As Boolean

    'Buttons
    Public m_strBackgrounpublicage As String
    Public g_isHereFromNEXTorPREV As Boolean
    Public g_ScrollLastValue As Long

    Public g_LocusRectangle As Rectangle

    Public g_needToMakeSitePB As Boolean

#Region "DRAWING STUFF"

    Public g_IsDrawingMode As Boolean
    ''' <summary>
    ''' Font and Bitmap wrap unmanaged GDI+ resources. Code that replaces g_DrawingFont or
    ''' g_DrawingLastPic should dispose the object it replaces, because this field is the only
    ''' reference shown to it.
    ''' </summary>
    Public g_DrawingFont As System.Drawing.Font
    Public g_DrawingColor As System.Drawing.Color
    Public g_DrawingPointSize As Integer
    Public g_DrawingLineSize As Integer
    Public g_DrawingBrushSize As Integer
    Public g_DrawMode As String
    Public g_DrawingLastPic As System.Drawing.Bitmap
    Public g_DrawingLastBitmap As Integer

#End Region

    ''' <summary>
    ''' Tolerances, limits and yes/no switches are all held as String, even g_dblGenTol despite its
    ''' name. Code must convert them before numeric or Boolean use, and converting an empty or
    ''' non-numeric value raises an error.
    ''' </summary>
    Public g_dblGenTol As String
    Public g_dblGenBufferTol As String
    Public g_LookStep As String
    Public g_SelectWithinBufferAddAmount As String
    Public g_BufferPercentIncrease As String
    Public g_SweepAngleDiv As String
    Public g_doLocImage As String
    Public g_doPhotoImage As String

    Public g_DontLocIfMoreThan As String

    Public g_AddSelTextLimit As String
    Public g_TooManyToHighlight As String
    Public g_TooManyToSelect As String
    Public g_TooManyRecordsToSearchListsOnEachCharClick As String
    Public g_isStreetList As String
    Public g_isParcelIDList As String
    Public g_isOwnerList As String


    Public g_isRubberBandBuffer As String
    Public g_PrintAllLimit As String

    Public g_UseUserDir As String

    Public g_isLicenseManaged As String
    Public g_isNetworkDirectory As String
    Public g_NetworkPath As String


    ''' <summary>
    ''' A FileStream kept open for the life of the process holds its file open until Close or
    ''' Dispose is called. Depending on the share mode it was opened with, this can stop other opens
    ''' of the same license file.
    ''' </summary>
    Public LicenseFileStream As FileStream
    Public g_isTooManyRecordsToSearchListsOnEachCharClick As Boolean


    Public g_LicenseDirectory As String
    Public g_LicenseFile As String
    Public g_LicenseNumber As String


#Region "NETWORK DIR STUFF"

    ''' <summary>
    ''' Network-directory counterparts of the paths in the BC PREFS region, with the same names
    ''' after the g_N_ prefix. They are separate fields, so local and network paths can differ at
    ''' the same time.
    ''' </summary>
    Public g_N_ConfigPath As String
    Public g_N_ConfigDir As String
    Public g_N_DataPath As String
    Public g_N_ProjectPath As String
    Public g_N_LocalProjectPath As String
    Public g_N_LogoPath As String
    Public g_N_IconPath As String
    Public g_N_TemplatesPath As String
    Public g_N_DocumentsPath As String
    Public g_N_PhotoPath As String

#End Region


    Public g_isLockOverview As Boolean

    ''' <summary>
    ''' Highlight colours and fill switches stored as text settings, one set each for get-info,
    ''' selection, buffer and buffer-feature drawing. The Pen and Brush fields below hold the
    ''' matching drawing objects.
    ''' </summary>
    Public g_COL_GetInfo As String
    Public g_COL_Selection As String
    Public g_COL_Buffer As String
    Public g_COL_BufferFeature As String
    Public g_isFILL_GetInfo As String
    Public g_isFILL_Selection As String
    Public g_isFILL_Buffer As String
    Public g_isFILL_BufferFeature As String
    Public g_FILL_GetInfo As String
    Public g_FILL_Selection As String
    Public g_FILL_Buffer As String
    Public g_FILL_BufferFeature As String

    'ColorDialog
    Public g_PEN_GetInfo_POLY As System.Drawing.Pen
    Public g_PEN_GetInfo_LINE As System.Drawing.Pen
    Public g_PEN_GetInfo_POINT As System.Drawing.Pen
    Public g_PEN_Selection_POLY As System.Drawing.Pen
    Public g_PEN_Selection_LINE As System.Drawing.Pen
    Public g_PEN_Selection_POINT As System.Drawing.Pen
    Public g_PEN_Buffer As System.Drawing.Pen
    Public g_PEN_BufferFeature As System.Drawing.Pen
    Public g_Brush_GetInfo As System.Drawing.Brush
    Public g_Brush_Selection As System.Drawing.Brush
    Public g_Brush_Buffer As System.Drawing.Brush
    Public g_Brush_BufferFeature As System.Drawing.Brush

End Module
