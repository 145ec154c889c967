' Declares Form1's control fields, native Windows entry points, per-form state fields and
' constants, and no procedures. Option Compare Text makes every string comparison in the file
' case-insensitive, using the system locale's text order. That covers =, <, Like, InStr and Select
' Case on strings. The controls are Friend WithEvents fields, so any handler bound to them with a
' Handles clause follows the field: assigning a new control to a field moves its handlers to the
' new control. The API declarations come in groups with their constants: one group shows windows
' or files, one finds windows or messages them, and one adjusts the process token before shutdown.
Option Compare Text

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Font
Imports System.Runtime.InteropServices
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach these controls directly, not only this
    ''' form. WithEvents is what lets their events be handled by procedures declared with Handles.
    ''' </summary>
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblY1 As System.Windows.Forms.Label
    Friend WithEvents lblMultiFeat1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblMultiFeat2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblMultiFeat3 As System.Windows.Forms.Label
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid, not DataGridView, so it binds to a data source
    ''' through its DataSource and DataMember properties.
    ''' </summary>
    Friend WithEvents DG_ZOOM As System.Windows.Forms.DataGrid

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents panelTHINGS As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Friend WithEvents lstZoom4 As System.Windows.Forms.ListBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Map As System.Windows.Forms.TabPage
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Info As System.Windows.Forms.TabPage
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cboSetScale As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboBufferDist As System.Windows.Forms.ComboBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents txtLOT As System.Windows.Forms.TextBox
    Friend WithEvents txtBUILDING As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOWNER As System.Windows.Forms.TextBox
    Friend WithEvents txtSelCurAll As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnPrintRecord As System.Windows.Forms.Button
    Friend WithEvents lstSelGISIDs As System.Windows.Forms.ListBox
    Friend WithEvents lstSelParcelIDs As System.Windows.Forms.ListBox
    Friend WithEvents txtSearchParcel As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchOwner As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchStreet As System.Windows.Forms.TextBox

    Friend WithEvents btnAddToSelection As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFromSelection As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnClearBuffer As System.Windows.Forms.Button
    Friend WithEvents btnClearSelection As System.Windows.Forms.Button
    Friend WithEvents pbHousePhoto As System.Windows.Forms.PictureBox
    Friend WithEvents txtNoPhoto As System.Windows.Forms.Label
    Friend WithEvents btnSelectionFindOnMap As System.Windows.Forms.Button
    Friend WithEvents btnClearSelection2 As System.Windows.Forms.Button
    Friend WithEvents btnRemoveSelection2 As System.Windows.Forms.Button
    ''' <summary>
    ''' There are two PrintDocument fields, here and further down. Each raises its own BeginPrint,
    ''' PrintPage and EndPrint events, so handlers bound to one do not run for the other.
    ''' </summary>
    Friend WithEvents MyPrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnExportTable As System.Windows.Forms.Button
    Friend WithEvents btnPrintAllRecords As System.Windows.Forms.Button
    Friend WithEvents pbSelectionLocation As System.Windows.Forms.PictureBox
    Friend WithEvents pbCover As System.Windows.Forms.PictureBox
    Friend WithEvents cboHLDo As System.Windows.Forms.ComboBox
    Friend WithEvents cboSELDo As System.Windows.Forms.ComboBox
    Friend WithEvents txtSEL As System.Windows.Forms.Label
    Friend WithEvents txtHL As System.Windows.Forms.Label
    Friend WithEvents panelHL As System.Windows.Forms.Panel
    Friend WithEvents panelSEL As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents pbSite As System.Windows.Forms.PictureBox
    Friend WithEvents fontPrintLegendTextB As System.Windows.Forms.Label
    Friend WithEvents btnExportLists As System.Windows.Forms.Button
    Friend WithEvents GroupSS As System.Windows.Forms.GroupBox
    Friend WithEvents txtSSName As System.Windows.Forms.TextBox
    Friend WithEvents txtSSZip As System.Windows.Forms.TextBox
    Friend WithEvents lstSSNo As System.Windows.Forms.ListBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btnSSSearch As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupPS As System.Windows.Forms.GroupBox
    Friend WithEvents GroupOS As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnPSSearch As System.Windows.Forms.Button
    Friend WithEvents txtPSParcelID As System.Windows.Forms.TextBox
    Friend WithEvents btnOSSearch As System.Windows.Forms.Button
    Friend WithEvents txtOSName As System.Windows.Forms.TextBox
    Friend WithEvents btnBufferAndSelect As System.Windows.Forms.Button
    Friend WithEvents lblSS As System.Windows.Forms.Label
    Friend WithEvents radioBufferHL As System.Windows.Forms.RadioButton
    Friend WithEvents radioBufferSEL As System.Windows.Forms.RadioButton
    Friend WithEvents chkBuffSel As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents btnViewTextTable As System.Windows.Forms.Button
    Friend WithEvents btnLaunchLabels As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lstboxMultiOwner As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ProductLogo As System.Windows.Forms.PictureBox
    Friend WithEvents logoSignPrint As System.Windows.Forms.PictureBox
    Friend WithEvents txtHeaderPrint As System.Windows.Forms.Label
    Friend WithEvents Label8Print As System.Windows.Forms.Label
    Friend WithEvents txtTitlePrint As System.Windows.Forms.Label
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnBuffer As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnTable As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents comboLabelType As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnLabelsII As System.Windows.Forms.Button
    Friend WithEvents chkExclude As System.Windows.Forms.CheckBox
    Friend WithEvents openD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblZoomL As System.Windows.Forms.Label
    ''' <summary>
    ''' A PrintDialog changes printer settings only on the PrinterSettings of the document given
    ''' through its Document property, and only when the user accepts.
    ''' </summary>
    Friend WithEvents MyPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents MyPrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtMeasure As System.Windows.Forms.Label
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents comboPlugins As System.Windows.Forms.ComboBox
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents comboOpenMap As System.Windows.Forms.ComboBox
    Friend WithEvents btnToolIdentify As System.Windows.Forms.Button
    Friend WithEvents btnToolZoomOut As System.Windows.Forms.Button
    Friend WithEvents btnToolZoomIn As System.Windows.Forms.Button
    Friend WithEvents lstAddress As System.Windows.Forms.ListBox
    Friend WithEvents btnEast As System.Windows.Forms.Button
    Friend WithEvents btnWest As System.Windows.Forms.Button
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents btnSouth As System.Windows.Forms.Button
    Friend WithEvents btnNorth As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnToolMeasure As System.Windows.Forms.Button
    Friend WithEvents btnToolPan As System.Windows.Forms.Button
    Friend WithEvents lblZoomR As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblLayers As System.Windows.Forms.Label
    Friend WithEvents lstZoom2 As System.Windows.Forms.ListBox
    Friend WithEvents lstStreet As System.Windows.Forms.ListBox
    Friend WithEvents lstLayers As System.Windows.Forms.ListBox
    Friend WithEvents txtHeader As System.Windows.Forms.Label
    Friend WithEvents PB1 As System.Windows.Forms.PictureBox
    Friend WithEvents pbLocus As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so tick handlers can touch controls
    ''' directly but block the message loop while they run.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtTitle As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtOutOfBounds As System.Windows.Forms.Label
    Friend WithEvents comboFactor As System.Windows.Forms.ComboBox
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnSetup As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblZoomAddress As System.Windows.Forms.Label
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents lblLoadMap As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents lblPlugin As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel

    'Windows API Code for calls

    Declare Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Integer) As Short
    ''' <summary>
    ''' Passing IntPtr.Zero for lpRect invalidates the whole client area of hwnd. A nonzero bErase
    ''' asks for the background to be erased before the next paint.
    ''' </summary>
    Private Declare Function InvalidateRect Lib "user32" (ByVal hwnd As IntPtr, ByVal lpRect As IntPtr, _
    ByVal bErase As Integer) As Integer

    ''' <summary>
    ''' The ANSI alias converts the strings to the system code page. A return value above 32 means
    ''' success, and a value of 32 or less is an error code, such as the ERROR_ and SE_ERR_
    ''' constants declared below.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Matches a top-level window by class name, title or both; passing Nothing for one argument
    ''' leaves that criterion out of the match.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, _
         ByVal lpWindowName As String) As Long

    ''' <summary>
    ''' hWndInsertAfter sets the Z-order position and wFlags chooses which changes apply; the flags
    ''' include SWP_SHOWWINDOW, declared below.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "user32" Alias _
    "SetWindowPos" (ByVal hWnd As Long, ByVal hWndInsertAfter As Long, _
        ByVal x As Long, ByVal y As Long, ByVal cx As Long, _
        ByVal cy As Long, ByVal wFlags As Long) As Long


    ''' <summary>
    ''' Searches the children of hWnd1, starting after the child hWnd2, for a matching class or
    ''' title. A zero hWnd2 starts with the first child.
    ''' </summary>
    Private Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hWnd1 As IntPtr, ByVal hWnd2 As Integer, ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr
    ''' <summary>
    ''' The Boolean wParam suits EM_SETREADONLY, declared below: True makes the target edit control
    ''' read-only, False makes it editable again, and lParam is passed as 0.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Boolean, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' dwOptions combines EWX_ flags with Or. Shutdown and reboot succeed only after the
    ''' SE_SHUTDOWN_NAME privilege has been enabled on the process token, which is what the next
    ''' four declarations are for.
    ''' </summary>
    Private Declare Function ExitWindowsEx Lib "user32" _
        (ByVal dwOptions As Integer, ByVal dwReserved As Integer) _
        As Integer
    ''' <summary>
    ''' Returns a pseudo-handle for the calling process. It does not need to be closed and stands
    ''' for the current process wherever it is passed.
    ''' </summary>
    Private Declare Function GetCurrentProcess Lib "kernel32" () _
        As Integer
    ''' <summary>
    ''' The token opened here must allow privilege adjustment, usually TOKEN_ADJUST_PRIVILEGES
    ''' combined with TOKEN_QUERY. The handle comes back through the ByRef TokenHandle.
    ''' </summary>
    Private Declare Function OpenProcessToken Lib "advapi32" _
        (ByVal ProcessHandle As Integer, _
        ByVal DesiredAccess As Integer, _
        ByRef TokenHandle As Integer) As Integer
    ''' <summary>
    ''' Passing Nothing for lpSystemName looks the privilege name up on the local machine. The
    ''' locally unique identifier it finds is written into lpLuid and then goes into the
    ''' TOKEN_PRIVILEGES entry.
    ''' </summary>
    Private Declare Function LookupPrivilegeValue Lib "advapi32" _
        Alias "LookupPrivilegeValueA" (ByVal lpSystemName As String, _
            ByVal lpName As String, _
            ByRef lpLuid As LUID) As Integer
    ''' <summary>
    ''' DisableAllPrivileges is 0 when NewState should be applied. A nonzero return only means the
    ''' call ran, and GetLastError must still be checked for ERROR_NOT_ALL_ASSIGNED to know the
    ''' privilege was granted.
    ''' </summary>
    Private Declare Function AdjustTokenPrivileges Lib "advapi32" _
       (ByVal TokenHandle As Integer, _
       ByVal DisableAllPrivileges As Integer, _
       ByRef NewState As TOKEN_PRIVILEGES, _
       ByVal BufferLength As Integer, _
       ByRef PreviousState As TOKEN_PRIVILEGES, _
       ByRef ReturnLength As Integer) As Integer


    Private ughfoundone As Boolean
    Private isAddText As Boolean
    Private m_isAddingToSel As Boolean
    Private m_isPrintMulti As Boolean
    Private isDontSelect As Boolean
    Private wasErrorRep As Boolean

    ''' <summary>
    ''' These counts are Strings, so any ordering comparison between them is textual. For example,
    ''' "10" &lt; "9" is True, because "1" sorts before "9".
    ''' </summary>
    Private m_lastHLCount As String
    Private m_lastSelCount As String

    Private m_CurColorInc As Boolean
    Private m_ColorTimerInc As Integer

    Private m_lngTOTAL_DG_HYP_ROWS As Long 'for hyperlink button grid

    Private m_LastHypLayer As String

    ''' <summary>
    ''' Image and Bitmap hold GDI+ resources and implement IDisposable. Assigning a new object to
    ''' one of these fields does not release the object it replaces.
    ''' </summary>
    Private m_lastDraw As Image

    Private m_isHyperText As Boolean

    Private m_strHyperText1 As String
    Private m_strHyperText2 As String
    Private m_strHyperText3 As String
    Private m_strHyperText4 As String

    Private m_imageFirstLocus As Image
    Private m_bmpFirstLocus As Bitmap

    Private m_Sized As Boolean

    Private m_LabelSize As String

    Private m_Buffer As String
    Private m_LayerName As String
    Private m_PINfieldName As String

    ''' <summary>
    ''' Declared as String rather than Boolean, so any test of these values is a string comparison.
    ''' Under Option Compare Text, "TRUE" = "true" is True.
    ''' </summary>
    Private m_isFilterSelected As String
    Private m_isFilterDups As String

    Private m_FilterField As String

    Private m_BufferedParcelID As String

    Private m_strLookDistance As String

    ''' <summary>
    ''' Assigning one Bitmap field to another copies the reference, not the pixels, so both fields
    ''' then point to the same bitmap.
    ''' </summary>
    Private m_lastWheelZoomBMP As Bitmap
    Private m_firstWheelZoomBMP As Bitmap

    Private m_WZ_XDif As Integer
    Private m_WZ_YDif As Integer

    Private WZ_count As Integer

    Private m_isFormMoved As Boolean
    ''' <summary>
    ''' These are nShowCmd values for ShellExecute. SW_MAXIMIZE and SW_SHOWMAXIMIZED share the value
    ''' 3, so either name gives the same result.
    ''' </summary>
    Const SW_HIDE As Integer = 0
    Const SW_MAXIMIZE As Integer = 3
    Const SW_MINIMIZE As Integer = 6
    Const SW_RESTORE As Integer = 9
    Const SW_SHOW As Integer = 5
    Const SW_SHOWDEFAULT As Integer = 10
    Const SW_SHOWMAXIMIZED As Integer = 3
    Const SW_SHOWMINIMIZED As Integer = 2
    Const SW_SHOWMINNOACTIVE As Integer = 7
    Const SW_SHOWNA As Integer = 8
    Const SW_SHOWNOACTIVATE As Integer = 4
    Const SW_SHOWNORMAL As Integer = 1

    ''' <summary>
    ''' The &amp; suffix makes these Long literals, so comparing them with ShellExecute's Integer
    ''' result widens the Integer to Long first.
    ''' </summary>
    Const ERROR_FILE_NOT_FOUND As Long = 2&
    Const ERROR_PATH_NOT_FOUND As Long = 3&
    Const ERROR_BAD_FORMAT As Long = 11&

    ' Some new, undocumented error codes from ShellExecute.
    ' Registry entries are incorrect or missing.
    Const SE_ERR_ACCESSDENIED As Integer = 5
    ''' <summary>
    ''' Each of these values is 32 or less, so each falls in ShellExecute's error range, and
    ''' comparing the result with them tells the failures apart.
    ''' </summary>
    Const SE_ERR_ASSOCINCOMPLETE As Integer = 27
    Const SE_ERR_DDEBUSY As Integer = 30
    Const SE_ERR_DDEFAIL As Integer = 29
    Const SE_ERR_DDETIMEOUT As Integer = 28
    Const SE_ERR_DLLNOTFOUND As Integer = 32
    Const SE_ERR_NOASSOC As Integer = 31

    ' Out of memory.
    Const SE_ERR_OOM As Integer = 8

    ' Sharing violation.
    Const SE_ERR_SHARE As Integer = 26
    Const STYLE_NORMAL As Integer = 11
    ''' <summary>
    ''' Declared Long, matching FindWindow's declared return type, so a handle from that call can be
    ''' stored here without conversion.
    ''' </summary>
    Private hwnd1 As Long
    ''' <summary>
    ''' The caller passes a string already filled to length nSize, such as Space(260). The return
    ''' value is the number of characters written, not counting the terminator, or the size needed
    ''' if the buffer was too small.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' Flag for SetWindowPos wFlags that shows the window while it is moved or resized.
    ''' </summary>
    Const SWP_SHOWWINDOW As Integer = &H40

    ''' <summary>
    ''' Message for SendMessage that switches an edit control between read-only and editable
    ''' according to wParam.
    ''' </summary>
    Const EM_SETREADONLY As Integer = &HCF

    ''' <summary>
    ''' These flags combine with Or: EWX_SHUTDOWN Or EWX_FORCE is 5, and EWX_REBOOT Or EWX_FORCE is
    ''' 6. EWX_FORCE ends applications without letting them prompt, and the Short EWX_REBOOT widens
    ''' to Integer inside the Or.
    ''' </summary>
    Const EWX_SHUTDOWN As Integer = 1
    Const EWX_FORCE As Integer = 4
    Const EWX_REBOOT As Short = 2

    ''' <summary>
    ''' Non-visual components added to this container, such as timers and dialogs, are each disposed
    ''' when the container is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
End Class
