' Declares the controls of a Windows Forms window as WithEvents fields, along with the private
' state the window keeps. That state covers initialization and change flags, a map name, several
' GIS strings, a set of string-typed D_str values, the current extent, a Form1 reference and two
' Win32 imports. Option Compare Text makes every =, <, > and Like comparison of strings in this
' file ignore case. Option Strict Off permits late binding and implicit narrowing conversions
' here.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events through Handles
    ''' clauses. Assigning a different control to one of these fields moves those handlers to the
    ''' new control automatically. Friend makes the fields reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnLyrSetMinScale As System.Windows.Forms.Button
    Friend WithEvents txtheader As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnDeleteMap As System.Windows.Forms.Button
    Friend WithEvents comboProjections As System.Windows.Forms.ComboBox
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents lblMapName As System.Windows.Forms.Label
    Friend WithEvents lblImageType As System.Windows.Forms.Label
    Friend WithEvents comboImageType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCurMap As System.Windows.Forms.Label
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents btnAddLayerAdd As System.Windows.Forms.Button
    Friend WithEvents txtCurDataDir As System.Windows.Forms.TextBox
    Friend WithEvents txtAddLayerLayerName As System.Windows.Forms.TextBox
    Friend WithEvents lstShapefiles As System.Windows.Forms.ListBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents lstLayerOrder As System.Windows.Forms.ListBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents btnLyrSetMaxScale As System.Windows.Forms.Button
    Friend WithEvents txtLyrMaxScale As System.Windows.Forms.TextBox
    Friend WithEvents txtLyrMinScale As System.Windows.Forms.TextBox
    Friend WithEvents lblTransparency As System.Windows.Forms.Label
    Friend WithEvents comboLyrProjection As System.Windows.Forms.ComboBox
    Friend WithEvents btnLyrSetTransparency As System.Windows.Forms.Button
    Friend WithEvents txtLyrTransparency As System.Windows.Forms.TextBox
    Friend WithEvents chkLayerOn As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents panelOverlayColor As System.Windows.Forms.Panel
    Friend WithEvents panelLyrSymbolOutlineColor As System.Windows.Forms.Panel
    Friend WithEvents btnChooseOutlineColor As System.Windows.Forms.Button
    Friend WithEvents lblOutlineColor As System.Windows.Forms.Label
    Friend WithEvents comboLyrOverlaySize As System.Windows.Forms.ComboBox
    Friend WithEvents comboOverlaySymbol As System.Windows.Forms.ComboBox
    Friend WithEvents panelLyrColor As System.Windows.Forms.Panel
    Friend WithEvents btnLyrColor As System.Windows.Forms.Button
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents comboSymbolSize As System.Windows.Forms.ComboBox
    Friend WithEvents comboLyrSymbol As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' ColorDialog1 is a component rather than a visible control. It appears only while its
    ''' ShowDialog method runs.
    ''' </summary>
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Button2 As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

#Region "Variables"
    Private m_isInit As Boolean
    Private m_Map As String
    Private m_strGISMain As String
    Private m_strGISTemp1 As String
    Private m_strGISTemp2 As String

    ''' <summary>
    ''' Dim at class level defaults to Private access, so m_isChanges has the same visibility as the
    ''' m_ fields above.
    ''' </summary>
    Dim m_isChanges As Boolean
    Private m_didAddLayers As Boolean

    ''' <summary>
    ''' The D_str fields all hold their values as String. Any numeric, colour or flag setting kept
    ''' in them must be converted on use. Under Option Strict Off those conversions happen
    ''' implicitly and throw InvalidCastException when the text does not parse.
    ''' </summary>
    Dim D_strBackColor As String
    Dim D_strMapUnit As String
    Dim D_strProjection As String
    Dim D_strImageType As String
    Dim D_strMapExtent As String
    Dim D_strScalebarStatus As String
    Dim D_strScalebarType As String
    Dim D_strScalebarTransparent As String
    Dim D_strScalebarTextSize As String
    Dim D_strScalebarLocation As String
    Dim D_strScalebarUnits As String
    Dim D_strScalebarIntervals As String
    Dim D_strScalebarColor As String
    Dim D_strScalebarBackgroundColor As String
    Dim D_strScalebarOutlineColor As String
    Dim D_strScalebarTextColor As String
    Dim D_strMapSize As String
    Dim m_strCurExtent As String

    ''' <summary>
    ''' callingForm is typed as Form1, so only a Form1 instance or Nothing can be assigned to it.
    ''' </summary>
    Dim callingForm As Form1
    ''' <summary>
    ''' 207 is 0xCF, the Win32 EM_SETREADONLY message. Sent to an edit control, a nonzero wParam
    ''' makes the control read-only and zero makes it editable again; lParam is ignored.
    ''' </summary>
    Private Const EM_SETREADONLY As Int32 = 207
    ''' <summary>
    ''' Binds to the ANSI SendMessageA export. The Boolean wParam is marshalled as a 4-byte Win32
    ''' BOOL, so True arrives as a nonzero value, and lParam is passed as a 32-bit Integer.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Boolean, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' FindWindowExA searches the child windows of hWnd1, starting after hWnd2 (0 starts at the
    ''' first child), for a matching class name and window title. It returns IntPtr.Zero when no
    ''' window matches, and passing Nothing for either string matches any value.
    ''' </summary>
    Private Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hWnd1 As IntPtr, ByVal hWnd2 As Integer, ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr

#End Region

End Class
