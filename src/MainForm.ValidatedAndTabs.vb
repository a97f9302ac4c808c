' Checks typed values and keeps the check model, its drawings and the tabs in step with the form.
' Validating handlers reject bad gate arc, water temperature and entrance loss values by
' cancelling, which keeps focus in the box. A box's Validated handler runs only after its
' Validating handler passes, and it copies values into ThisCheck and redraws PictureBox1 with the
' user's layer flags, and most of them also redraw PictureBox_Check with every layer.
' TabControl1_SelectedIndexChanged stores gate data when leaving the tab at index 1 and refills
' the controls of the tab being entered. The section radio handlers set the channel shape and show
' or hide the side slope inputs.
Option Explicit On

Imports System.Math

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub ValidateGateArc(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_GateArc.Validating
        ' The text "varies" skips the range test and returns without cancelling, so focus is free
        ' to leave the box.
        If sender.text = "varies" Then Exit Sub 'run no more code but don't exit Validate
        ' Val reads the leading number and gives 0 for text with none, so blank or non-numeric
        ' entries fail the "<= 0" test; "90 deg" reads as 90 and passes, and exactly 180 is
        ' allowed.
        If Val(sender.text) <= 0 Or Val(sender.text) > 180 Then
            MsgBox("Gate arc must be from 0 to 180 degrees.")
            ' The whole text is selected so the next keystroke replaces the rejected entry.
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub
    Private Sub ValidateSeals(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
    Private Sub ValidateWaterTemperature(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_Temperature.Validating
        ' The test runs on the converted Celsius value, so the same bounds serve either unit
        ' setting; both ends are exclusive, so a value that converts to exactly 0 or 100 is
        ' rejected.
        Dim TempC As Single = TemperatureC(Val(sender.text))
        If TempC <= 0 Or TempC >= 100 Then
            Dim RangeText As String
            If TemperatureUnits = cCelsius Then
                RangeText = "0 to 100°C."
            Else
                RangeText = "32 to 212°F."
            End If
            MsgBox("Water temperature must be in the range of " & RangeText)
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' One handler serves both boxes and always reads both, since the warning depends on their
    ''' pair; it only shows or hides WarningLabel and never cancels, so a trunnion height at or
    ''' above the radius is still accepted.
    ''' </summary>
    Private Sub ValidateRadiusAndTrunnionHeight(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_Radius.Validating, TextBox_TrunnionHeight.Validating
        If TextBox_TrunnionHeight.Text = "varies" Then
            Exit Sub
        ElseIf TextBox_Radius.Text = "varies" Then
            Exit Sub
        ElseIf Val(TextBox_TrunnionHeight.Text) >= Val(TextBox_Radius.Text) Then
            WarningLabel.Visible = True
        Else
            WarningLabel.Visible = False
        End If
    End Sub
    Private Sub ValidateBedDrop(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_BedDrop.Validating

    End Sub
    Private Sub ValidateEntranceLossK(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox_Kentrance.Validating

        ' As with the gate arc, "varies" bypasses the check; zero is allowed, and only values
        ' below zero are refused.
        If sender.text = "varies" Then Exit Sub 'run no more code, but don't exit Validate
        If Val(sender.text) < 0 Then
            MsgBox("Negative values are not allowed.")
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub
    Private Sub ComboBox_GateSeal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_GateSeal.SelectedIndexChanged
        ' The change flags are always set; storing and redrawing the gate profile happen only
        ' while RunGateSealChangeEvent is True.
        FileNeedsSaved = True
        RedrawStructureNeeded = True
        RedrawProfileNeeded = True
        If RunGateSealChangeEvent Then
            StoreGateDims()
            DrawGateProfile()
        End If
    End Sub
    Private Sub GateDims_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_GateWidth.Validated, TextBox_TrunnionHeight.Validated, TextBox_Radius.Validated, TextBox_p1.Validated, TextBox_LeftPierWidth.Validated, TextBox_MiddlePiersWidth.Validated, TextBox_RightPierWidth.Validated, TextBox_GateArc.Validated, TextBox_Q.Validated, TextBox_w.Validated
        ' StoreGateDims runs before the Show calls so the boxes are refilled from the stored
        ' values, and both drawings then reflect the new dimensions.
        StoreGateDims()
        ShowStructureDims()
        ShowGateDims()
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater) '(only PictureBox1 has changed - update the other one)
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
        DrawGateProfile()

    End Sub
    Private Sub SharedDimsValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_L3.Validated, TextBox_SiphonK.Validated, TextBox_BedDrop.Validated, TextBox_Temperature.Validated, TextBox_Kentrance.Validated
        ' Lengths are divided by LF when stored; SiphonK is divided by LF * QF ^ -2, which equals
        ' multiplying by QF ^ 2 and dividing by LF, so with LF = 2 and QF = 3 an entry of 4 is
        ' stored as 4 * 9 / 2 = 18.
        ThisCheck.L3 = Val(TextBox_L3.Text) / LF
        ThisCheck.BedDrop = Val(TextBox_BedDrop.Text) / LF
        ThisCheck.WaterTemperature = TemperatureC(Val(TextBox_Temperature.Text))
        ThisCheck.SiphonK = Val(TextBox_SiphonK.Text) / (LF * QF ^ -2)
        ' Only PictureBox1 is redrawn here.
        ShowStructureDims()
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater) '(only PictureBox1 has changed - update the other one)
    End Sub
    Private Sub SaveAndDrawSectionDims(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_b1.Validated, TextBox_y1.Validated, TextBox_y3.Validated, TextBox_b3.Validated, TextBox_Z1.Validated, TextBox_Z3.Validated, TextBox_UpDepth.Validated, TextBox_DownDepth.Validated
        SaveSectionDims()
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater) '(only PictureBox1 has changed - update the other one)
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
    End Sub
    ''' <summary>
    ''' Each value is written into the section and then formatted back into its box, so the box
    ''' shows what was stored; lengths go through divide-by-LF and multiply-by-LF, while the side
    ''' slope Z is stored as typed.
    ''' </summary>
    Private Sub SaveSectionDims()
        With ThisCheck.UpstreamSection
            .BottomWidth = Val(TextBox_b1.Text) / LF
            TextBox_b1.Text = TrimmedFormat(.BottomWidth * LF, "###0.000")
            .Z = Val(TextBox_Z1.Text)
            TextBox_Z1.Text = TrimmedFormat(.Z, "###0.000")
            .Depth = Val(TextBox_y1.Text) / LF
            TextBox_y1.Text = TrimmedFormat(.Depth * LF, "###0.000")
            .MaxDepth = Val(TextBox_UpDepth.Text) / LF
            TextBox_UpDepth.Text = TrimmedFormat(.MaxDepth * LF, "###0.000")
        End With
        With ThisCheck.DownstreamSection
            .BottomWidth = Val(TextBox_b3.Text) / LF
            TextBox_b3.Text = TrimmedFormat(.BottomWidth * LF, "###0.000")
            .Z = Val(TextBox_Z3.Text)
            TextBox_Z3.Text = TrimmedFormat(.Z, "###0.000")
            .Depth = Val(TextBox_y3.Text) / LF
            TextBox_y3.Text = TrimmedFormat(.Depth * LF, "###0.000")
            .MaxDepth = Val(TextBox_DownDepth.Text) / LF
            TextBox_DownDepth.Text = TrimmedFormat(.MaxDepth * LF, "###0.000")
        End With
    End Sub

    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' Setting both redraw flags before drawing makes every picture on the newly clicked tab be
        ' drawn again.
        RedrawStructureNeeded = True
        RedrawProfileNeeded = True
        DoEvents()
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
        DrawGateProfile()
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' LastTab still holds the index of the tab being left, since it is updated only at the end
        ' of this method; leaving index 1 for a tab not named "TabPage2" stores gate dimensions
        ' and refreshes their display.
        If TabControl1.SelectedTab.Name <> "TabPage2" And LastTab = 1 Then
            StoreGateDims()
            ShowGateDims()
        End If

        If TabControl1.SelectedTab.Name = "TabPage2" Then
            SizeTab2PicBoxes()
            ' One gate is added if none exist, so the gate tab always has a gate to show and
            ' select.
            If ThisCheck.Gates.Count = 0 Then AddGate(1, 0)
            RememberGateSelection()
        End If

        If TabControl1.SelectedTab.Name = "TabPage3" Then 'results
            ' The single-gate panels are shown only when exactly one gate exists, and the results
            ' boxes and their print and clipboard buttons are cleared and disabled until results
            ' are produced again.
            QPanel.Visible = ThisCheck.Gates.Count = 1
            GatePanel.Visible = ThisCheck.Gates.Count = 1
            TextBox_QResults.Text = ""
            TextBox_GateResults.Text = ""
            SizeResultsBoxes()
            Button_PrintGate.Enabled = False
            Button_ClipGate.Enabled = False
            Button_PrintQ.Enabled = False
            Button_ClipQ.Enabled = False

            If ThisCheck.Gates.Count = 1 Then
                TextBox_Q_Duplicate.Text = TextBox_Q.Text
                TextBox_w_Duplicate.Text = TextBox_w.Text
            End If
        End If

        If TabControl1.SelectedTab.Name = "TabPage4" Then 'rating
            RadioButtonAllGates.Checked = RateAllGates
            RadioButtonSelectedGates.Checked = Not RateAllGates
            ' The flag stays True while the list selection is set from each gate's
            ' IncludeInRating, letting code that reads it tell these changes apart from user
            ' clicks; GateNum is 1-based while list indexes are 0-based, so gate 1 maps to row 0.
            SettingRatingSelectionList = True
            For Each Gate As RadialGateClass In ThisCheck.Gates
                ListBox_GatesToRate.SetSelected(Gate.GateNum - 1, Gate.IncludeInRating)
            Next
            SettingRatingSelectionList = False
            TextBox_ColumnLabels.Text = ""
            TextBox_RowLabels.Text = ""
            TextBox_RatingTable.Text = ""
            FullRatingTable = ""

            ' The box shows the stored rating value times QF or LF; a stored value of 0 falls back
            ' to the total set flow, or to the opening of the first gate, which needs at least one
            ' gate to exist.
            If RatingType = cGateOpenings Then
                TextBox_PageValue.Text = CStr(Rating_Q * QF)
                If Rating_Q = 0 Then TextBox_PageValue.Text = CStr(ThisCheck.TotalSetQ * QF)
                ComboBox_Precision.Text = GateOpeningPrecision
            Else
                TextBox_PageValue.Text = CStr(Rating_Gate * LF)
                If Rating_Gate = 0 Then TextBox_PageValue.Text = CStr(ThisCheck.Gates(0).GateOpening * LF)
                ComboBox_Precision.Text = FlowPrecision
            End If
            TextBox_y1Min.Text = TrimmedFormat(y1_min * LF, "##0.000")
            TextBox_y1Max.Text = TrimmedFormat(y1_max * LF, "##0.000")
            TextBox_y3Min.Text = TrimmedFormat(y3_min * LF, "##0.000")
            TextBox_y3Max.Text = TrimmedFormat(y3_max * LF, "##0.000")
            ComboBox_yIncrement.Text = CStr(y_increment)
            ' RatingVisible is fixed at True here, so the message panel is sized to the tab
            ' control, hidden and sent behind the rating controls.
            Dim RatingVisible As Boolean = True
            Panel_Message.Size = TabControl1.Size
            Panel_Message.Top = 0
            Panel_Message.Left = 0
            Panel_Message.Visible = Not RatingVisible
            If RatingVisible Then
                Panel_Message.SendToBack()
            Else
                Panel_Message.BringToFront()
            End If
            ' Print and clipboard buttons stay off until a rating table is computed; the table
            ' boxes and FullRatingTable were cleared above.
            Button_PrintRating.Enabled = False
            Button_ClipRating.Enabled = False
            Button_ComputeRating.Enabled = True
        End If

        If TabControl1.SelectedTab.Name = "TabPage5" Then 'freestanding rating
            RadioButton_FreeAllGates.Checked = RateAllGates
            RadioButton_FreeSelectedGates.Checked = Not RateAllGates

            SettingRatingSelectionList = True
            For Each Gate As RadialGateClass In ThisCheck.Gates
                ListBox_FreeGatesToRate.SetSelected(Gate.GateNum - 1, Gate.IncludeInRating)
            Next
            SettingRatingSelectionList = False
            TextBox_FreeColumnLabels.Text = ""
            TextBox_FreeRowLabels.Text = ""
            TextBox_FreeRatingTable.Text = ""
            FullFreeRatingTable = ""

            ' The compute choice decides both the precision setting and whether the row range is
            ' shown as flows times QF or as openings times LF.
            If FreeRatingType = cGateOpenings Then
                RadioButton_FreeComputeGate.Checked = True
                ComboBox_FreePrecision.Text = FreeGateOpeningPrecision
            Else
                RadioButton_FreeComputeFlow.Checked = True
                ComboBox_FreePrecision.Text = FreeFlowPrecision
            End If
            TextBox_Freey1Min.Text = TrimmedFormat(Freey1_min * LF, "##0.000")
            TextBox_Freey1Max.Text = TrimmedFormat(Freey1_max * LF, "##0.000")
            If FreeRatingType = cGateOpenings Then
                TextBox_FreeRowMin.Text = TrimmedFormat(FreeFlow_min * QF, "##0.000")
                TextBox_FreeRowMax.Text = TrimmedFormat(FreeFlow_max * QF, "##0.000")
            Else
                TextBox_FreeRowMin.Text = TrimmedFormat(FreeGate_min * LF, "##0.000")
                TextBox_FreeRowMax.Text = TrimmedFormat(FreeGate_max * LF, "##0.000")
            End If
            ComboBox_Freey1Increment.Text = CStr(Freey1_increment)
            ' As on the rating tab, the fixed True value keeps the message panel hidden and
            ' behind.
            Dim FreeRatingVisible As Boolean = True
            Panel_FreeMessage.Size = TabControl1.Size
            Panel_FreeMessage.Top = 0
            Panel_FreeMessage.Left = 0
            Panel_FreeMessage.Visible = Not FreeRatingVisible
            If FreeRatingVisible Then
                Panel_FreeMessage.SendToBack()
            Else
                Panel_FreeMessage.BringToFront()
            End If
            Button_FreePrintRating.Enabled = False
            Button_FreeClipRating.Enabled = False
            Button_FreeComputeRating.Enabled = True
        End If

        ' This runs on every tab change: with fewer than two gates both rating tabs are forced to
        ' rate all gates and their selection controls are hidden; otherwise the controls are shown
        ' again.
        If ThisCheck.Gates.Count < 2 Then
            RadioButtonAllGates.Checked = True
            RadioButtonAllGates.Visible = False
            RadioButtonSelectedGates.Visible = False
            ListBox_GatesToRate.Visible = False

            RadioButton_FreeAllGates.Checked = True
            RadioButton_FreeAllGates.Visible = False
            RadioButton_FreeSelectedGates.Visible = False
            ListBox_FreeGatesToRate.Visible = False
        Else
            RadioButtonAllGates.Visible = True
            RadioButtonSelectedGates.Visible = True
            ListBox_GatesToRate.Visible = True

            RadioButton_FreeAllGates.Visible = True
            RadioButton_FreeSelectedGates.Visible = True
            ListBox_FreeGatesToRate.Visible = True
        End If

        LastTab = TabControl1.SelectedIndex
    End Sub
    ''' <summary>
    ''' Reads the tab's layout from the group box, the redraw button and the delete button, then
    ''' splits that area between the two picture boxes.
    ''' </summary>
    Private Sub SizeTab2PicBoxes()

        'set the size of the picture boxes to fill the tab page
        Dim TabL As Single = GroupBox_Radial.Left
        Dim TabR As Single = ButtonRedraw.Right
        Dim BoxT As Single = PictureBox_GateProfile.Top
        Dim BoxB As Single = Button_DeleteGates.Bottom
        Dim BoxH As Single = BoxB - BoxT
        Dim BoxW As Single = TabR - TabL
        Dim p As Single = 0.55
        ' A tab taller than three quarters of its width stacks the boxes; with BoxH = 400 the
        ' profile gets 0.55 * 400 - 8 = 212 and the check 0.45 * 400 - 8 = 172, and the 16 gap
        ' makes 212 + 16 + 172 = 400.
        If TabControl1.Height > 0.75 * TabControl1.Width Then
            'picturebox_profile on top, picturebox_check below
            PictureBox_GateProfile.Left = TabL
            PictureBox_GateProfile.Width = BoxW
            PictureBox_GateProfile.Height = p * BoxH - 8
            PictureBox_Check.Left = TabL
            PictureBox_Check.Top = PictureBox_GateProfile.Bottom + 16
            PictureBox_Check.Width = BoxW
            PictureBox_Check.Height = (1 - p) * BoxH - 8
        Else
            'picturebox_profile and picturebox_check side-by-side
            PictureBox_GateProfile.Left = TabL
            ' Side by side, each box gets half the width less 8; with BoxW = 600 that is 292 + 16
            ' + 292 = 600.
            PictureBox_GateProfile.Width = BoxW / 2 - 8
            PictureBox_GateProfile.Height = BoxH
            PictureBox_Check.Top = BoxT
            PictureBox_Check.Left = PictureBox_GateProfile.Right + 16
            PictureBox_Check.Width = BoxW / 2 - 8
            PictureBox_Check.Height = BoxH
        End If

    End Sub

    Private Sub UnitsLabelMaster_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitsLabelMaster.TextChanged
        UnitsLabel1.Text = UnitsLabelMaster.Text
        UnitsLabel2.Text = UnitsLabelMaster.Text
        UnitsLabel3.Text = UnitsLabelMaster.Text
        UnitsLabel4.Text = UnitsLabelMaster.Text
        UnitsLabel6.Text = "Pier widths, " & UnitsLabelMaster.Text
        UnitsLabel8.Text = UnitsLabelMaster.Text
        UnitsLabel9.Text = UnitsLabelMaster.Text
        UnitsLabel10.Text = UnitsLabelMaster.Text
        UnitsLabel11.Text = UnitsLabelMaster.Text
        UnitsLabel12.Text = UnitsLabelMaster.Text
        UnitsLabel13.Text = UnitsLabelMaster.Text
        UnitsLabel14.Text = UnitsLabelMaster.Text
        UnitsLabel15.Text = UnitsLabelMaster.Text
        UnitsLabel16.Text = UnitsLabelMaster.Text
        UnitsLabel17.Text = UnitsLabelMaster.Text
        UnitsLabel18.Text = UnitsLabelMaster.Text
        ' UnitsLabel19 is set before UnitsLabel20 and UnitsLabel21 copy it, and before
        ' Label_FreeRows3 may copy it.
        UnitsLabel19.Text = "(" & UnitsLabelMaster.Text & ")"
        UnitsLabel20.Text = UnitsLabel19.Text
        UnitsLabel21.Text = UnitsLabel19.Text
        UnitsLabelQ.Text = FlowAbbrev(FlowUnits)
        LabelFreeDepthIncUnits.Text = UnitsLabelMaster.Text
        ' The precision label shows length units when openings are computed and flow units when
        ' flows are computed; the free row label shows the other quantity, since rows are flows in
        ' the first case and openings in the second.
        If FreeRatingType = cGateOpenings Then
            LabelFreePrecisionUnits.Text = UnitsLabelMaster.Text
            Label_FreeRows3.Text = "(" & UnitsLabelQ.Text & ")"
        Else
            LabelFreePrecisionUnits.Text = FlowAbbrev(FlowUnits)
            Label_FreeRows3.Text = UnitsLabel19.Text
        End If
        If RatingType = cGateOpenings Then
            LabelPrecisionUnits.Text = UnitsLabelMaster.Text
        Else
            LabelPrecisionUnits.Text = FlowAbbrev(FlowUnits)
        End If
        ' The rating type handler runs after every label update, with this event's sender and
        ' arguments passed on.
        ChooseRatingType(sender, e)
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling keeps the form open whenever gCancelFileClose is set.
        If gCancelFileClose Then e.Cancel = True
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FileNeedsSaved = False
        RedrawStructureNeeded = True
        RedrawProfileNeeded = True
        CheckBox_DrawApproach.Checked = True
        flagDrawApproach = True
        CheckBox_DrawGates.Checked = True
        flagDrawGates = True
        CheckBox_DrawTailwater.Checked = True
        flagDrawTailwater = True
        MenuSaveSettingsOnExit.Checked = SaveSettingsOnExit
        MenuExportTabs.Checked = ExportWithTabsSetting
        ListRecentFiles()
        ' ShowDialog blocks until the splash form closes.
        Dim SplashScreen As New SplashForm
        SplashScreen.ShowDialog()
        ' FileNeedsSaved is cleared again after the checkboxes are set and the splash closes, so
        ' the form starts unmodified whatever ran meanwhile.
        FileNeedsSaved = False
        ReceivedInput = False
    End Sub
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires whenever the form regains focus; the Static flag keeps its value across
        ' calls, so b1 and g1 are created only once, sized to the form at its first activation.
        Static TimesRun As Boolean = False
        If Not TimesRun Then
            b1 = New Bitmap(Me.Width, Me.Height, Me.CreateGraphics)
            g1 = Graphics.FromImage(b1)
            TimesRun = True
        End If
    End Sub

    ''' <summary>
    ''' Only the trapezoidal button is handled, but it raises CheckedChanged both when checked and
    ''' when unchecked by its group, which covers a switch to rectangular; if neither button is
    ''' checked the shape is left unchanged.
    ''' </summary>
    Private Sub RadioButton_TrapezoidalApproach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_TrapezoidalApproach.CheckedChanged
        FileNeedsSaved = True
        RedrawStructureNeeded = True
        If RadioButton_TrapezoidalApproach.Checked Then
            Label_BaseWidthApproach.Text = "Base width"
            ThisCheck.UpstreamSection.Shape = shape_Trapezoid
        ElseIf RadioButton_RectangularApproach.Checked Then
            Label_BaseWidthApproach.Text = "Width"
            ThisCheck.UpstreamSection.Shape = shape_Rectangle
        End If
        ' The side slope box and its labels are hidden for a rectangular channel, where Z is not
        ' shown for input.
        Label_SideSlopeApproach.Visible = RadioButton_TrapezoidalApproach.Checked
        TextBox_Z1.Visible = RadioButton_TrapezoidalApproach.Checked
        Label_hvApproach.Visible = RadioButton_TrapezoidalApproach.Checked
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater) '(only PictureBox1 has changed - update the other one)
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
    End Sub

    ''' <summary>
    ''' Same pattern as the approach handler, applied to the downstream section and the Z3 inputs.
    ''' </summary>
    Private Sub RadioButton_TrapezoidalTailwater_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_TrapezoidalTailwater.CheckedChanged
        FileNeedsSaved = True
        RedrawStructureNeeded = True
        If RadioButton_TrapezoidalTailwater.Checked Then
            Label_BaseWidthTailwater.Text = "Base width"
            ThisCheck.DownstreamSection.Shape = shape_Trapezoid
        ElseIf RadioButton_RectangularTailwater.Checked Then
            Label_BaseWidthTailwater.Text = "Width"
            ThisCheck.DownstreamSection.Shape = shape_Rectangle
        End If
        Label_SideSlopeTailwater.Visible = RadioButton_TrapezoidalTailwater.Checked
        TextBox_Z3.Visible = RadioButton_TrapezoidalTailwater.Checked
        Label_hvTailwater.Visible = RadioButton_TrapezoidalTailwater.Checked
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater) '(only PictureBox1 has changed - update the other one)
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
    End Sub
End Class
