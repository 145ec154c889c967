Option Strict Off
Option Explicit On

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    ' sets callingForm to the form that opens this form
    Public Sub New(ByVal newCallingForm As Form1)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This runs after InitializeComponent, so any handler fired while the controls are being
        ' built still sees callingForm as Nothing.
        callingForm = newCallingForm

    End Sub

    ''' <summary>
    ''' Without a calling form, callingForm is left unset, so anything that uses it must allow for
    ''' Nothing when the form was opened this way.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; on the finalizer path other
        ' objects may already be gone.
        If disposing Then
            ' This guard is needed because components can be Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This always runs, whatever the value of disposing, so the base form still releases its
        ' window and controls.
        MyBase.Dispose(disposing)
    End Sub

    ' drop down list for choosing projection
End Class
