' A dialog that asks how many gates to add and where to insert them among RGate.ThisCheck.Gates.
' Set DefaultGate before the form loads: the load handler uses it to fill in the gate number, and
' also sets one gate, "After" and the Last option when nothing is chosen yet. OK and Cancel only
' hide the form, so NumGates and atGate can still be read after it closes.
Option Explicit On

Public Class AddGateForm
#Region "Basics"
    Private gatenumspec As Integer
    Private clsDefaultGate As Integer

    Private Sub AddGateForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox_NumGatesToAdd.Text = "1"
        ' With no gates, the placement controls are disabled, so the Last option and "After"
        ' decide the position.
        Dim GatesAvailable As Boolean = (RGate.ThisCheck.Gates.Count > 0)
        GroupBox1.Enabled = GatesAvailable
        Label2.Enabled = GatesAvailable
        ComboBox_BeforeAfter.Enabled = GatesAvailable
        If ComboBox_BeforeAfter.SelectedItem = Nothing Then
            ComboBox_BeforeAfter.SelectedItem = "After"
        End If

        TextBox_GateNum.Text = CStr(DefaultGate)
        Select Case DefaultGate
            ' A default of 0 or one past the gate count falls back to gate 1.
            Case 1 To RGate.ThisCheck.Gates.Count : Exit Select
            Case Else : TextBox_GateNum.Text = "1"
        End Select

        If RadioButton_First.Checked = False And RadioButton_Last.Checked = False And RadioButton_Specific.Checked = False Then
            RadioButton_Last.Checked = True ' Handle case of undefined default.
        End If

        Label_NGates.Text = "of " & CStr(RGate.ThisCheck.Gates.Count)
    End Sub
#End Region

#Region "Properties"
    ReadOnly Property NumGates() As Integer
        Get
            Return CInt(Val(TextBox_NumGatesToAdd.Text))
        End Get
    End Property

    ''' <summary>
    ''' Gives a zero-based insertion index: the base gate index, plus 1 for "After". With 5 gates,
    ''' Last and After gives 4 + 1 = 5, which appends; Specific gate 3 with Before gives 2 + 0 = 2.
    ''' </summary>
    ReadOnly Property atGate() As Integer
        Get
            Dim Position As Integer
            Dim BaseGate As Integer

            If ComboBox_BeforeAfter.SelectedItem = "Before" Then
                Position = 0
            Else
                Position = 1
            End If

            If RadioButton_First.Checked Then
                BaseGate = 0
            ElseIf RadioButton_Last.Checked Then
                BaseGate = (RGate.ThisCheck.Gates.Count - 1)
            ElseIf RadioButton_Specific.Checked Then
                BaseGate = CInt(CDbl(TextBox_GateNum.Text) - 1)
            End If

            Return (BaseGate + Position)
        End Get
    End Property

    Property DefaultGate() As Integer
        Get
            Return clsDefaultGate
        End Get
        Set(ByVal Value As Integer)
            clsDefaultGate = Value
        End Set
    End Property
#End Region

#Region "Controls"
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Me.Hide()
    End Sub

    Private Sub TextBox_NumGatesToAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_NumGatesToAdd.KeyPress, TextBox_GateNum.KeyPress
        ' One KeyPress handler serves both text boxes.
        RGate.NumericKey(e)
    End Sub

    Private Sub TextBox_NumGatesToAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_NumGatesToAdd.Leave
        ' Val tidies the text when focus leaves, so "007" becomes "7".
        TextBox_NumGatesToAdd.Text = CStr(Val(TextBox_NumGatesToAdd.Text))
    End Sub

    Private Sub TextBox_GateNum_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_GateNum.Leave
        TextBox_GateNum.Text = CStr(Val(TextBox_GateNum.Text))
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.Hide()
    End Sub

    Private Sub TextBox_GateNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_GateNum.TextChanged
        ' Val turns empty or non-numeric text into 0. An out-of-range value puts back gatenumspec,
        ' the last accepted number, which starts at 0.
        Dim gbvalue As Integer = CInt(Val(TextBox_GateNum.Text))
        Select Case gbvalue
            Case 1 To RGate.ThisCheck.Gates.Count
                gatenumspec = gbvalue
                Exit Select
            Case Else : TextBox_GateNum.Text = CStr(gatenumspec)
        End Select

    End Sub
#End Region

End Class
