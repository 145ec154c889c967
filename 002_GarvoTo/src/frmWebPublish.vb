Option Compare Text
Option Strict Off
Option Explicit On

Imports GarvoTo.modPublic

Public Class frmWebPublish
    Inherits System.Windows.Forms.Form
    Private callingForm As Form1

    Public Sub New(ByVal newCallingForm As Form1)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        callingForm = newCallingForm
    End Sub

    ''' <summary>
    ''' With this constructor callingForm stays Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmWebPublish_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        g_isWebPublisherOpen = True
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click

    End Sub

    ''' <summary>
    ''' ControlBox is False, so this button is the only way to close the dialog from the UI and the
    ''' only place that clears g_isWebPublisherOpen.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        g_isWebPublisherOpen = False
        Close()
        Dispose()
    End Sub

End Class
