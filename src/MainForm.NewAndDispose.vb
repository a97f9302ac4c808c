Imports System
Imports System.Drawing.Printing


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when called from Dispose(); on the finalizer path (False)
        ' other managed objects may already be finalized and must not be touched.
        If disposing Then
            ' The container may never have been created, so it is checked before disposing to
            ' avoid a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always releases its own window handle.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
