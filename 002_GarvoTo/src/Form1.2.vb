Option Compare Text
Option Strict Off
Option Explicit On
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    '*****************************************************************************************************************
    '                        GLOBAL VARIABLES DECLARED HERE
    '*****************************************************************************************************************
    ' Main window class needs global variables to do all tasks

    ' RANDOM NUMBER 
    Private m_Rnd As New Random
    Private m_penRect As New Pen(Color.Crimson, 3)

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread. The file dialogs, the
    ''' print dialog and clipboard or drag-and-drop calls depend on COM and can fail on any other
    ''' threading model.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Dim frmMain As New Form1()
        ' This blocks and runs the message loop until the main form closes, so anything after it
        ' runs only at shutdown.
        Application.Run(frmMain)
    End Sub 'Main

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This is False when called from the finalizer, and then other managed objects must not be
        ' touched. The component list is released only on an explicit Dispose.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs on both paths so the base form always frees its window handle.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' A field initializer runs after MyBase.New and before InitializeComponent, so every Form1
    ''' builds its splash form before any designer control exists.
    ''' </summary>
    Private WithEvents m_SplashForm As New frmSplash2


#End Region


End Class
