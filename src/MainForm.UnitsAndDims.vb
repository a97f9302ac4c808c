Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Private Sub MenuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuAbout.Click
        ' Shown modally, so the main window waits until the About form closes.
        Dim f As New SplashForm
        f.ShowDialog()
        f.Dispose()
    End Sub
    Private Sub ButtonEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' This has no Handles clause and only forwards to the Exit menu logic.
        MenuExit_Click(eventSender, eventArgs)
    End Sub
    Private Sub GetFile(ByRef filespec As String)
        With OpenFileDialog1
            .FileName = filespec
            ' Note that this list follows the presedence order.  The filealog box will
            ' filter the file list accodingly. 
            .Filter = "Txt (*.txt)|*.txt|Dat (*.dat)|*.dat|Prn (*.prn)|*.prn|All Files(*.*)|*.*"
            Call .ShowDialog()
            ' filespec is ByRef, so the caller receives whatever name the dialog holds after it
            ' closes.
            filespec = .FileName
        End With
    End Sub
    Private Sub MenuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuExit.Click
        If ReceivedInput Then
            StoreGateDims()
            ShowGateDims()
            ' The edits are already stored above, so clearing this flag makes any later
            ' StoreGateDims call during the close return without touching the gates.
            GatesSelected = False   ' this hack is to prevent a crash when no gates exist
            Call MenuClose_Click(eventSender, eventArgs)
            ' Leaving here keeps the program running when the close was cancelled or the file
            ' still needs saving.
            If gCancelFileClose Then Exit Sub
            If FileNeedsSaved Then Exit Sub
        End If

        ' Settings must be saved before End, which stops the program at once without the usual
        ' form closing.
        Call SaveAppSettings(SaveSettingsOnExit)

        End
    End Sub
    Private Sub Menu_Options_Units_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Menu_Options_Units.Click
        Dim AskUnits As New UnitsForm
        Dim response As DialogResult
        response = AskUnits.ShowDialog()
        If response = System.Windows.Forms.DialogResult.OK Then
            With AskUnits
                LengthUnits = .LengthUnitIndex
                FlowUnits = .FlowUnitIndex
                VelUnits = .VelUnitIndex
                TemperatureUnits = .TemperatureUnitIndex
            End With
            'Gates need to have the current values within the gate definitions in feet so they will compute properly
            'all point s need converted from LeftUnits to feet applying the conversion to LF (length feet conversion factor)
            LF = LengthUnitFactor(LengthUnits)
            QF = FlowUnitFactor(FlowUnits)
            VF = VelUnitFactor(VelUnits)
        End If
        AskUnits.Dispose()
        ' The display is refreshed whether the dialog was accepted or cancelled.
        ShowStructureDims()
        ShowGateDims()
    End Sub
    Private Sub Menu_UnitsConvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Menu_UnitsConvert.Click
        Dim g As RadialGateClass
        Dim G1, Gr As Single
        Dim OldLengthUnits As Integer = LengthUnits
        Dim OldFlowUnits As Integer = FlowUnits
        Dim OLDTemp As Single
        Dim OriginalTemperatureUnits As Integer = TemperatureUnits
        Dim OldLF As Single
        OldLF = LF
        Dim OldQF As Single
        OldQF = QF
        ' The units dialog updates LengthUnits, FlowUnits, TemperatureUnits, LF and QF only on OK.
        ' On cancel nothing differs from the saved copies and no value is rescaled. A change of
        ' temperature units alone still runs the length loop, with OldLF / LF = 1.
        Call Menu_Options_Units_Click(eventSender, eventArgs)
        If (LengthUnits <> OldLengthUnits) Or (FlowUnits <> OldFlowUnits) Or _
        (TemperatureUnits <> OriginalTemperatureUnits) Then
            For Each g In ThisCheck.Gates
                With g
                    ' Stored lengths are divided by LF when read from the boxes and multiplied by
                    ' LF when shown, so scaling by OldLF / LF keeps every displayed number the
                    ' same and reinterprets it in the new unit. With OldLF = 1 and LF = 3, a
                    ' stored 10 becomes 3.333, and 3.333 * 3 still shows 10.
                    .GateOpening = .GateOpening * OldLF / LF
                    .GateWidth = .GateWidth * OldLF / LF
                    .H1 = .H1 * OldLF / LF
                    .LeftPierWidth = .LeftPierWidth * OldLF / LF
                    G1 = .Radius * OldLF / LF
                    .RightPierWidth = .RightPierWidth * OldLF / LF
                    Gr = .TrunnionHeight * OldLF / LF
                    .p1 = .p1 * OldLF / LF
                    .SetQ = .SetQ * OldQF / QF
                    ' Both branches assign the same two converted values. Only the order differs,
                    ' chosen by comparing the new radius with the trunnion height before that
                    ' height is scaled.
                    If G1 < .TrunnionHeight Then
                        .TrunnionHeight = Gr
                        .Radius = G1
                    Else
                        .Radius = G1
                        .TrunnionHeight = Gr
                    End If
                End With
            Next g
            'convert the structure values
            With ThisCheck
                .BedDrop = .BedDrop * OldLF / LF
                .L3 = .L3 * OldLF / LF
                .SiphonK = .SiphonK * (OldLF / LF) * (QF / OldQF) ^ 2
                .UpstreamSection.BottomWidth = .UpstreamSection.BottomWidth * OldLF / LF
                .UpstreamSection.MaxDepth = .UpstreamSection.MaxDepth * OldLF / LF
                .UpstreamSection.Depth = .UpstreamSection.Depth * OldLF / LF
                .DownstreamSection.BottomWidth = .DownstreamSection.BottomWidth * OldLF / LF
                .DownstreamSection.MaxDepth = .DownstreamSection.MaxDepth * OldLF / LF
                .DownstreamSection.Depth = .DownstreamSection.Depth * OldLF / LF

                'take the extra measure of trying to convert the water temperature also.  What the heck too....
                If (OriginalTemperatureUnits = cCelsius) And (TemperatureUnits = cFahrenheit) Then
                    ' The converted value is accepted only when it falls strictly between 0 and
                    ' 100 in the new unit, otherwise the old number is kept and the user is
                    ' warned. For example 50 degF gives 10 degC and 20 degC gives 68 degF, but 30
                    ' degF gives -1.1 degC and is refused.
                    OLDTemp = (.WaterTemperature - 32) * 5 / 9 'convert degF to degC
                    If OLDTemp > 0 And OLDTemp < 100 Then .WaterTemperature = OLDTemp Else _
                    MsgBox("Water temperature was adjusted to prevent an unreasonable value.  Please check and revise as necessary.")
                ElseIf (OriginalTemperatureUnits = cFahrenheit) And (TemperatureUnits = cCelsius) Then
                    OLDTemp = (.WaterTemperature * 9 / 5) + 32  'convert degC to degF
                    If OLDTemp > 0 And OLDTemp < 100 Then .WaterTemperature = OLDTemp Else _
                    MsgBox("Water temperature was adjusted to prevent an unreasonable value.  Please check and revise as necessary.")
                End If
            End With
        End If
        ShowStructureDims()
        ShowGateDims()
    End Sub
    Private Sub ListBox_Gates_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListBox_Gates.SelectedIndexChanged
        ' This flag lets the caller refill or reselect the list without this handler storing and
        ' redrawing gates.
        If Not RunListBoxGatesEvents Then Exit Sub
        ' The seal and type flags are cleared while the boxes are refilled for the new selection
        ' and set back to True at the end.
        RunGateSealChangeEvent = False
        RunGateTypeChangeEvent = False
        ' This must run before RememberGateSelection, because PreviousGateSelection still holds
        ' the old selection here. Pending text box edits therefore go to the gates that were
        ' shown, not the newly selected ones.
        Call StoreGateDims()
        Call ShowGateDims()
        Call DrawGateProfile()
        Call ShowStructureDims()

        'Redraw the check because gates have been added and the option to only repaint gates already initialized....
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
        Call RememberGateSelection()
        RunGateSealChangeEvent = True
        RunGateTypeChangeEvent = True
    End Sub
    Private Sub RememberGateSelection()
        Dim x As Integer
        ' When nothing is selected this makes an empty array (upper bound -1), and GatesSelected
        ' stays False. StoreGateDims then exits at once instead of indexing the array.
        ReDim PreviousGateSelection(ListBox_Gates.SelectedItems.Count - 1)
        GatesSelected = False
        Dim n As Integer = 0
        For Each x In ListBox_Gates.SelectedIndices
            PreviousGateSelection(n) = x
            n = n + 1
            GatesSelected = True
        Next x
    End Sub
    Private Sub StoreGateDims()
        Dim FirstGate, lastGate As Boolean
        Dim i As Integer
        If Not GatesSelected Then
            Exit Sub
        End If
        ' A box showing "varies" means the selected gates differ, and leaving it untouched keeps
        ' each gate's own value. Any other text is parsed in display units, stored divided by LF
        ' or QF, then reformatted.
        For i = 0 To UBound(PreviousGateSelection)
            ' First and last refer to positions in PreviousGateSelection, which is filled from
            ' SelectedIndices. The outer pier boxes therefore apply to the ends of the selected
            ' group.
            FirstGate = (i = 0)
            lastGate = (i = UBound(PreviousGateSelection))
            With ThisCheck.Gates(PreviousGateSelection(i))
                'GateType
                If ComboBox_GateType.Text <> "varies" Then .GateType = ComboBox_GateType.SelectedIndex
                'Gate Arc
                If TextBox_GateArc.Text <> "varies" Then
                    .Arc = Val(TextBox_GateArc.Text)
                    TextBox_GateArc.Text = TrimmedFormat(.Arc, "##0.000")
                End If
                If TextBox_w.Text <> "varies" Then
                    .GateOpening = Val(TextBox_w.Text) / LF
                    ' The duplicate opening box is kept in step with the main one.
                    TextBox_w.Text = TrimmedFormat(.GateOpening * LF, "#####0.000")
                    TextBox_w_Duplicate.Text = TextBox_w.Text
                End If
                If TextBox_Q.Text <> "varies" Then
                    .SetQ = Val(TextBox_Q.Text) / QF
                    ' The duplicate flow box is kept in step with the main one.
                    TextBox_Q.Text = TrimmedFormat(.SetQ * QF, "#####0.000")
                    TextBox_Q_Duplicate.Text = TextBox_Q.Text
                End If
                If TextBox_GateWidth.Text <> "varies" Then
                    .GateWidth = Val(TextBox_GateWidth.Text) / LF
                    TextBox_GateWidth.Text = TrimmedFormat(.GateWidth * LF, "#####0.000")
                End If
                'Gate Seal Type
                If ComboBox_GateSeal.Text <> "varies" Then .SealType = ComboBox_GateSeal.SelectedIndex

                'Pressure
                If TextBox_p1.Text <> "varies" Then
                    .p1 = Val(TextBox_p1.Text) / LF
                    TextBox_p1.Text = TrimmedFormat(.p1 * LF, "#####0.000")
                End If
                If TextBox_Kentrance.Text <> "varies" Then
                    .Kentrance = Val(TextBox_Kentrance.Text)
                    TextBox_Kentrance.Text = TrimmedFormat(.Kentrance, "#####0.000")
                End If
                If TextBox_y3.Text <> "varies" Then
                    .y3 = Val(TextBox_y3.Text) / LF
                    TextBox_y3.Text = TrimmedFormat(.y3 * LF, "#####0.000")
                End If

                'Left Pier Width
                If FirstGate Then       ' really the leftmost gate in the group of selected gates
                    .LeftPierWidth = Val(TextBox_LeftPierWidth.Text) / LF
                    If (PreviousGateSelection(i) - 1 >= 0) Then
                        ThisCheck.Gates(PreviousGateSelection(i) - 1).RightPierWidth = Val(TextBox_LeftPierWidth.Text) / LF
                    End If
                    TextBox_LeftPierWidth.Text = TrimmedFormat(.LeftPierWidth * LF, "#####0.000")
                    'Now if the MiddlePiersWidth is active then there is only 1 selected gate but the middle piers width
                    'has been edited in which case the first and last gate pier widths have to be updated as well.
                    If TextBox_MiddlePiersWidth.Enabled And (TextBox_MiddlePiersWidth.Text <> "varies") Then
                        .RightPierWidth = Val(TextBox_MiddlePiersWidth.Text) / LF
                        TextBox_MiddlePiersWidth.Text = TrimmedFormat(.RightPierWidth * LF, "#####0.000")
                    End If
                End If
                If lastGate Then        ' really the rightmost gate in the group of selected gates
                    .RightPierWidth = Val(TextBox_RightPierWidth.Text) / LF
                    If (PreviousGateSelection(i) + 1 <= ThisCheck.Gates.Count - 1) Then
                        ThisCheck.Gates(PreviousGateSelection(i) + 1).LeftPierWidth = Val(TextBox_RightPierWidth.Text) / LF
                    End If
                    TextBox_RightPierWidth.Text = TrimmedFormat(.RightPierWidth * LF, "#####0.000")
                    'Now if the MiddlePiersWidth is active then there is only 1 selected gate but the middle piers width
                    'has been edited in which case the first and last gate pier widths have to be updated as well.
                    If TextBox_MiddlePiersWidth.Enabled And (TextBox_MiddlePiersWidth.Text <> "varies") Then
                        .LeftPierWidth = Val(TextBox_MiddlePiersWidth.Text) / LF
                        TextBox_MiddlePiersWidth.Text = TrimmedFormat(.LeftPierWidth * LF, "#####0.000")
                    End If
                End If
                If (Not FirstGate) And (Not lastGate) Then
                    'If the middle pier widths textbox is enabled then the selection contained only 1 gate so update
                    'value and assign left/right pier width to this for programming reasons
                    'Need to also have these piers updated in the structure not just the gate!!!
                    If TextBox_MiddlePiersWidth.Enabled And (TextBox_MiddlePiersWidth.Text <> "varies") Then
                        .LeftPierWidth = Val(TextBox_MiddlePiersWidth.Text) / LF
                        .RightPierWidth = Val(TextBox_MiddlePiersWidth.Text) / LF
                        TextBox_MiddlePiersWidth.Text = TrimmedFormat(.RightPierWidth * LF, "#####0.000")
                    End If
                End If

                'Overwrites above, catches max width of check
                If PreviousGateSelection(i) = 0 Then .LeftPierWidth = 0.0#
                If PreviousGateSelection(i) = ThisCheck.Gates.Count - 1 Then .RightPierWidth = 0.0#

                'Gate Radius
                If (TextBox_TrunnionHeight.Text <> "varies") And (TextBox_Radius.Text <> "varies") Then
                    .Radius = Val(TextBox_Radius.Text) / LF
                    TextBox_Radius.Text = TrimmedFormat(.Radius * LF, "#####0.000")
                    .TrunnionHeight = Val(TextBox_TrunnionHeight.Text) / LF
                    TextBox_TrunnionHeight.Text = TrimmedFormat(.TrunnionHeight * LF, "#####0.000")
                ElseIf TextBox_TrunnionHeight.Text <> "varies" Then
                    .TrunnionHeight = Val(TextBox_TrunnionHeight.Text) / LF
                    TextBox_TrunnionHeight.Text = TrimmedFormat(.TrunnionHeight * LF, "#####0.000")
                ElseIf TextBox_Radius.Text <> "varies" Then
                    .Radius = Val(TextBox_Radius.Text) / LF
                    TextBox_Radius.Text = TrimmedFormat(.Radius * LF, "#####0.000")
                End If

            End With
            ' These structure values sit inside the gate loop, so they are written once per
            ' selected gate, each time from the same boxes.
            ThisCheck.BedDrop = Val(TextBox_BedDrop.Text) / LF
            TextBox_BedDrop.Text = TrimmedFormat(ThisCheck.BedDrop * LF, "#####0.000")
            ' The box holds the temperature in display units. TemperatureC converts it for storage
            ' and DisplayTemperature converts it back for the box.
            ThisCheck.WaterTemperature = TemperatureC(Val(TextBox_Temperature.Text))
            TextBox_Temperature.Text = TrimmedFormat(DisplayTemperature(ThisCheck.WaterTemperature), "#####0.000")

            'Siphon K
            ThisCheck.SiphonK = Val(TextBox_SiphonK.Text) / (LF * QF ^ (-2))
            TextBox_SiphonK.Text = TrimmedFormat(ThisCheck.SiphonK * (LF * QF ^ (-2)), "####0.00000000")

            'L3 value
            ThisCheck.L3 = Val(TextBox_L3.Text) / LF
            TextBox_L3.Text = TrimmedFormat(ThisCheck.L3 * LF, "#####0.000")
        Next i

    End Sub
    Private Sub ShowStructureDims()
        Dim b_sum As Single

        'Show Units Labels
        UnitsLabelMaster.Text = LengthUnitstr(LengthUnits)
        UnitsLabelTemperature.Text = TemperatureUnitstr(TemperatureUnits)
        UnitsLabelQ.Text = FlowAbbrev(FlowUnits)

        TextBox_StructureName.Text = ThisCheck.Name

        'Show Total Width including Gates and Piers
        b_sum = ThisCheck.TotalWidth
        ' The total width is shown to two decimals, the other lengths to three.
        TextBox_Width_Gates_and_Piers.Text = TrimmedFormat(b_sum * LF, "######0.00")


        'Handle the width matching of the Upstream and Downstream Sections
        With ThisCheck
            CheckBox_MatchWidth_Approach.Checked = .UpstreamSection.MatchWidthFlag
            'If matching widths then the checkbox was checked (BottomWidth was synched to total width earlier)
            'then disable BottomWidth text box so the user can't edit it
            TextBox_b1.Enabled = Not CheckBox_MatchWidth_Approach.Checked

            'In the event of matching widths check the bottom width against the gate stations and pier widths and adjust
            If CheckBox_MatchWidth_Approach.Checked Then .UpstreamSection.BottomWidth = b_sum   'Makes sure that the upstream section matches even if adjustments were made to the downstream section

            CheckBox_MatchWidth_Tailwater.Checked = .DownstreamSection.MatchWidthFlag
            'If matching widths then the checkbox was checked (BottomWidth was synched to total width earlier)
            'then disable BottomWidth text box so the user can't edit it
            TextBox_b3.Enabled = Not CheckBox_MatchWidth_Tailwater.Checked

            'In the event of matching widths check the bottom width against the gate stations and pier widths and adjust
            If CheckBox_MatchWidth_Tailwater.Checked Then .DownstreamSection.BottomWidth = b_sum
        End With

        'Handle the Upstream Section
        With ThisCheck
            'Approach channel shape. 0 denotes rectangular, 1 denotes trapezoidal
            If .UpstreamSection.Shape = shape_Rectangle Then
                ' Under Option Strict Off, 1 converts to True. A shape other than 0 or 1 leaves
                ' both radio buttons as they were.
                RadioButton_RectangularApproach.Checked = 1
            ElseIf .UpstreamSection.Shape = shape_Trapezoid Then
                RadioButton_TrapezoidalApproach.Checked = 1
            End If
            ' The Single is converted to text without TrimmedFormat, so it shows full precision.
            TextBox_b1.Text = .UpstreamSection.BottomWidth * LF
            TextBox_Z1.Text = .UpstreamSection.Z
            'Based on input units and Conversions Units
            TextBox_UpDepth.Text = .UpstreamSection.MaxDepth * LF
        End With

        'Handle Downstream Section. "b3 = w + p1 +p2 + ...etc.
        With ThisCheck
            'Tailwater channel shape. 0 denotes rectangular, 1 denotes trapezoidal
            If .DownstreamSection.Shape = shape_Rectangle Then
                RadioButton_RectangularTailwater.Checked = 1
            ElseIf .DownstreamSection.Shape = shape_Trapezoid Then
                RadioButton_TrapezoidalTailwater.Checked = 1
            End If
            TextBox_b3.Text = .DownstreamSection.BottomWidth * LF
            TextBox_Z3.Text = .DownstreamSection.Z
            TextBox_DownDepth.Text = .DownstreamSection.MaxDepth * LF
        End With

        'Show current values of depth#1 and depth#3
        TextBox_y1.Text = ThisCheck.UpstreamSection.Depth * LF
        TextBox_y3.Text = ThisCheck.DownstreamSection.Depth * LF

        'Calculate min and max depth based on gate opening
        'This could be done anywhere but done here to facilitate
        'data entry and verification
        TextBox_y1Min.Text = TrimmedFormat(y1_min * LF, "##0.000")
        TextBox_y1Max.Text = TrimmedFormat(y1_max * LF, "##0.000")
        TextBox_y3Min.Text = TrimmedFormat(y3_min * LF, "##0.000")
        TextBox_y3Max.Text = TrimmedFormat(y3_max * LF, "##0.000")

        'Note ExtendPiersCheckBox is only visible when pier width = 0.0#
        'Using a special Extended Pier shape causes op to go 6 times slower, so the option is turned off by default
        ExtendPiersCheckBox.Checked = ThisCheck.PiersExtendThruTailwater

    End Sub
End Class
