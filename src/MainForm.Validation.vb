' Checks the numbers typed into the form's text boxes when the user leaves a box, then warns with
' a message box or a warning label and selects the bad text for correction. The Validating
' handlers set e.Cancel on bad values, which keeps focus in the box. ManuallyValidateInput only
' warns and selects the text. Several handlers skip boxes that read "varies". Val turns
' non-numeric text into 0, so such text fails the greater-than-zero checks. ValidateDepths never
' cancels; it disables the compute buttons instead.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


Imports VB = Microsoft.VisualBasic


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "Procedures specific to validation of input data."

    Private Sub ManuallyValidateInput(ByVal sender As Object)
        ' This routine validates the data entered in the text box: ON LEAVE through manual entry


        Dim warning As Single
        Dim temperatureUnitsDescription As String

        ' sender is late-bound, so any control with Name, Text and Select members can be passed,
        ' and the branch is chosen by its Name.
        Select Case sender.name
            Case "TextBox_GateWidth", "TextBox_LeftPierWidth", "TextBox_RightPierWidth", "TextBox_MiddlePiersWidth", "TextBox_L3", "TextBox_b1", "TextBox_b3", "TextBox_PageValue", "TextBox_y1Max", "TextBox_y3Max", "TextBox_SiphonK", "TextBox_Kentrance"
                ' Value must be > 0 ----------------------------------------------------------------------------------

                If Val(sender.Text) <= 0.0 Then
                    MsgBox("Value must be greater than zero.")
                    sender.Select(0, sender.Text.Length)
                End If

            Case "TextBox_p1", "TextBox_w", "TextBox_Z1", "TextBox_Z3", "TextBox_Q", "TextBox_y1Min", "TextBox_y3Min"
                ' Value must be >= 0 ----------------------------------------------------------------------------------

                If Val(sender.Text) < 0.0 Then
                    MsgBox("Negative value is not allowed.")
                    sender.Select(0, sender.Text.Length)
                ElseIf sender.name = "TextBox_p1" And Val(sender.Text) < -Val(TextBox_BedDrop.Text) Then
                    MsgBox("Sill must be above downstream channel invert.")
                    sender.Select(0, sender.Text.Length)
                End If

            Case "TextBox_GateArc"
                ' Gate arc must be between 0 and 180 degrees -------------------------------------------------------------

                If Val(sender.Text) <= 0.0 Or Val(sender.Text) > 180.0 Then
                    MsgBox("Gate arc must be from 0 to 180 degrees.")
                    sender.Select(0, sender.Text.Length)
                End If

            Case "TextBox_Temperature"

                ' The entry goes through TemperatureC before the 0 and 100 bounds are tested. The
                ' message text is then chosen by the current unit setting.
                warning = TemperatureC(CSng(Val(sender.Text)))

                ' Both ends are exclusive, so a result of exactly 0 or 100 also triggers the
                ' message.
                If warning <= 0 Or warning >= 100 Then
                    If TemperatureUnits = cCelsius Then
                        temperatureUnitsDescription = "0 to 100°C."
                    Else
                        temperatureUnitsDescription = "32 to 212°F."
                    End If

                    MsgBox("Water temperature must be in the range of " & temperatureUnitsDescription)
                    sender.Select(0, sender.Text.Length)
                End If

            ' An edit to either box re-checks the pair. For example, trunnion height 10 with
            ' radius 10 shows the warning. If either box reads "varies", the label keeps its
            ' previous state.
            Case "TextBox_Radius", "TextBox_TrunnionHeight"
                ' [TextBox_Radius.text]  must be > [TextBox_TrunnionHeight.text]  --------------------------------------------------------------

                If Not (TextBox_TrunnionHeight.Text = "varies" Or TextBox_Radius.Text = "varies") Then

                    If Val(TextBox_TrunnionHeight.Text) >= Val(TextBox_Radius.Text) Then
                        WarningLabel.Visible = True
                    Else
                        WarningLabel.Visible = False
                    End If
                End If

            ' BedDrop and any unlisted control are accepted without a check here.
            Case "TextBox_BedDrop"

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' The storing routines run first, then the display and drawing routines. PictureBox1 follows
    ''' the approach, gates and tailwater flags, while PictureBox_Check always draws all three.
    ''' </summary>
    Private Sub Store_and_Redraw_After_Validating_Input()
        StoreGateDims()
        SaveSectionDims()
        ShowGateDims()
        ShowStructureDims()
        RGate.ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
        RGate.ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
        DrawGateProfile()
    End Sub

    Private Sub ValidateWidths(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
    TextBox_b3.Validating, _
    TextBox_b1.Validating, _
    TextBox_GateWidth.Validating, _
    TextBox_LeftPierWidth.Validating, _
    TextBox_RightPierWidth.Validating, _
    TextBox_MiddlePiersWidth.Validating, _
    TextBox_y1Max.Validating, _
    TextBox_y1Min.Validating, _
    TextBox_y3Max.Validating, _
    TextBox_y3Min.Validating, _
    TextBox_UpDepth.Validating, _
    TextBox_DownDepth.Validating

        ' Multi-gate entries that read "varies" are passed through unchecked.
        If sender.text = "varies" Then
            Exit Sub
        End If

        If Val(sender.text) <= 0 Then
            MsgBox("Value entered must be greater than zero.")
            ' For the minimum depth boxes, the rejected entry is replaced with the current y
            ' increment before the text is selected.
            If sender.name = "TextBox_y1Min" Or sender.name = "TextBox_y3Min" Then
                sender.Text = CStr(ComboBox_yIncrement.Text)
            End If
            sender.Select(0, sender.Text.Length)
            ' Cancelling the Validating event keeps focus in the box until a valid value is
            ' entered.
            e.Cancel = True
        End If
    End Sub

    Private Sub ValidateZ(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
    TextBox_Z3.Validating, _
    TextBox_Z1.Validating

        If sender.text = "varies" Then
            Exit Sub
        End If

        If Val(sender.text) < 0 Then
            MsgBox("Negative slope values are not allowed.")
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If

    End Sub

    Private Sub ValidateGateOpening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_w.Validating
        ' The entry is divided by LF before the sign test, so the outcome depends on the sign of
        ' LF as well as the entry.
        If (Val(TextBox_w.Text) / LF) < 0 Then
            MsgBox("Gate opening cannot be negative")
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub

    Private Sub ValidateQSetting(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_Q.Validating
        ' The same pattern as the gate opening check, using QF as the divisor.
        If (Val(TextBox_Q.Text) / QF) < 0 Then
            MsgBox("Discharge setting cannot be negative")
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub

    Private Sub ValidateDepths(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_y1.Validating, TextBox_y3.Validating
        ' The upstream level plus the first gate's BedDrop must exceed the downstream level. For
        ' example, y1 2 with a drop of 0.5 against y3 2.5 gives 2.5 <= 2.5, which disables
        ' computing. This line needs at least one gate in ThisCheck.Gates.
        If (Val(TextBox_y1.Text) / LF) + ThisCheck.Gates.Item(0).BedDrop <= (Val(TextBox_y3.Text) / LF) Then
            y1y3Warning.Visible = True
            LabelDrop.ForeColor = System.Drawing.Color.Red
            Button_ComputeFlow.Enabled = False
            Button_ComputeGate.Enabled = False
        Else
            y1y3Warning.Visible = False
            LabelDrop.ForeColor = SystemColors.ControlText
            Button_ComputeFlow.Enabled = True
            Button_ComputeGate.Enabled = True
        End If
        ' The 2011 buttons always mirror the enabled state just set on the main compute buttons.
        Button_ComputeFlow2011.Enabled = Button_ComputeFlow.Enabled
        Button_ComputeGate2011.Enabled = Button_ComputeGate.Enabled
    End Sub

    Private Sub ValidateSillHeight(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_p1.Validating
        If sender.text = "varies" Then
            Exit Sub
        End If

        ' Zero is allowed here, matching the non-negative rule that ManuallyValidateInput applies
        ' to p1.
        If Val(sender.text) < 0 Then
            MsgBox("Negative sill height is not allowed.")
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub

#End Region

End Class
