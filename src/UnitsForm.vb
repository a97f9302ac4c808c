' Lets the user pick length, flow, velocity and temperature units from four list boxes, starting
' from the indices held in RGate. Each selection change is copied into a private field, and the
' read-only properties hand those fields back after the form closes. RGate is only read here and
' never written. OK and Cancel both just close the form.
Option Strict Off
Option Explicit On
Public Class UnitsForm

    ''' <summary>
    ''' Each field stores a list-box position, not a unit value, so RGate's unit settings and the
    ''' list order must stay aligned.
    ''' </summary>
    Private fLengthUnits As Integer
    Private fFlowUnits As Integer
    Private fVelUnits As Integer
    Private fTemperatureUnits As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub UnitsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox_LengthUnits.SelectedIndex = RGate.LengthUnits
        ListBox_FlowUnits.SelectedIndex = RGate.FlowUnits
        ListBox_VelUnits.SelectedIndex = RGate.VelUnits
        ListBox_TemperatureUnits.SelectedIndex = RGate.TemperatureUnits


        ' Setting SelectedIndex above can already raise the change handlers; these assignments set
        ' the fields from RGate directly.
        fLengthUnits = RGate.LengthUnits
        fFlowUnits = RGate.FlowUnits
        fVelUnits = RGate.VelUnits
        fTemperatureUnits = RGate.TemperatureUnits

    End Sub

    Private Sub ListBox_LengthUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_LengthUnits.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, and that value passes through to
        ' LengthUnitIndex.
        fLengthUnits = ListBox_LengthUnits.SelectedIndex

    End Sub

    Private Sub ListBox_VelUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_VelUnits.SelectedIndexChanged
        fVelUnits = ListBox_VelUnits.SelectedIndex

    End Sub

    Private Sub ListBox_FlowUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_FlowUnits.SelectedIndexChanged
        fFlowUnits = ListBox_FlowUnits.SelectedIndex

    End Sub

    Private Sub ListBox_TemperatureUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_TemperatureUnits.SelectedIndexChanged
        fTemperatureUnits = ListBox_TemperatureUnits.SelectedIndex

    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.Close()

    End Sub

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        ' Closes exactly as Cancel does; the chosen indices stay readable through the properties
        ' below.
        Me.Close()

    End Sub
    '
    ' Read-only properties
    '
    Public ReadOnly Property LengthUnitIndex() As Integer
        Get
            Return fLengthUnits
        End Get
    End Property
    Public ReadOnly Property FlowUnitIndex() As Integer
        Get
            Return fFlowUnits
        End Get
    End Property
    Public ReadOnly Property VelUnitIndex() As Integer
        Get
            Return fVelUnits
        End Get
    End Property
    Public ReadOnly Property TemperatureUnitIndex() As Integer
        Get
            Return fTemperatureUnits
        End Get
    End Property


End Class
