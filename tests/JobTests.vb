Imports System.IO

''' <summary>One test for each job of the program, through its own handlers and classes.</summary>
Public Class JobTests
    ''' <summary>
    ''' Saves a three-gate structure, reads it back into a separate CheckStructureClass and compares
    ''' the stored values; then checks that a file whose units lines are removed will not load.
    ''' </summary>
    <Fact>
    Public Sub SaveAndOpenGiveBackEveryValue()
        Dim f As MainForm = ThreeGates()
        Dim path As String = IO.Path.GetTempFileName()
        Try
            ' These two rating settings are set away from their defaults before saving, so the
            ' later asserts can show they are unchanged after Load.
            RateAllGates = False
            ThisCheck.Gates(1).IncludeInRating = True
            Assert.True(ThisCheck.Save(path))
            ' The extra trailing line break checks that Load still accepts the file.
            File.AppendAllText(path, vbCrLf)
            Dim back As New CheckStructureClass
            Assert.True(back.Load(path))
            Assert.True(ThisCheck.Gates(1).IncludeInRating)
            Assert.False(RateAllGates)
            Assert.Equal(3, back.Gates.Count)
            For i As Integer = 0 To 2
                ' The last argument is a precision of four decimal places, so values survive the
                ' text round trip only to that rounding.
                Assert.Equal(ThisCheck.Gates(i).GateWidth, back.Gates(i).GateWidth, 4)
                Assert.Equal(ThisCheck.Gates(i).GateOpening, back.Gates(i).GateOpening, 4)
                Assert.Equal(ThisCheck.Gates(i).SetQ, back.Gates(i).SetQ, 4)
                Assert.Equal(ThisCheck.Gates(i).p1, back.Gates(i).p1, 4)
                Assert.Equal(ThisCheck.Gates(i).Arc, back.Gates(i).Arc, 4)
                Assert.Equal(ThisCheck.Gates(i).SealType, back.Gates(i).SealType)
            Next
            Assert.Equal(ThisCheck.UpstreamSection.Depth, back.UpstreamSection.Depth, 4)
            Assert.Equal(ThisCheck.Name, back.Name)

            ' Drops every line containing "units", matched case-insensitively, so the file lacks
            ' its unit settings.
            File.WriteAllLines(path, File.ReadAllLines(path).Where(Function(l) InStr(l, "units", CompareMethod.Text) = 0))
            ' Starts at True so that a False afterwards can only come from Load itself.
            Dim loaded As Boolean = True
            ' Load is wrapped in Answered, like the other calls here that can raise a dialog.
            Answered(Sub() loaded = New CheckStructureClass().Load(path))
            Assert.False(loaded)
        Finally
            ' RateAllGates is module state shared by every test, so it is put back to its default
            ' here.
            RateAllGates = True
            Done(f)
            File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks Add Gate and fills the dialog. The handler receives the dialog and casts it to
    ''' AddGateForm. The count is passed as text, so a test can hand in an empty entry.
    ''' </summary>
    Private Shared Sub AddGates(ByVal f As MainForm, ByVal where As String, ByVal first As Boolean, Optional ByVal count As String = "1")
        Answered(Sub() f.Button_AddGate.PerformClick(),
                 Sub(d)
                     With CType(d, AddGateForm)
                         .TextBox_NumGatesToAdd.Text = count
                         .ComboBox_BeforeAfter.SelectedItem = where
                         .RadioButton_First.Checked = first
                         .RadioButton_Last.Checked = Not first
                         .Button_OK.PerformClick()
                     End With
                 End Sub)
    End Sub

    <Fact>
    Public Sub AddAndDeleteGatesRenumberAllThreeLists()
        Dim f As MainForm = NewStructure()
        Try
            f.TabControl1.SelectedIndex = 1
            Dim original As RadialGateClass = ThisCheck.Gates(0)
            ' Starting from one gate, "Before" with First checked places the new gate ahead of the
            ' original, which is why the original later sits at index 1.
            AddGates(f, "Before", True)
            AddGates(f, "After", False)
            ' The empty count must add no gate, or the count of three below would fail.
            AddGates(f, "After", False, "")
            Assert.Equal(3, ThisCheck.Gates.Count)
            Assert.Same(original, ThisCheck.Gates(1))
            Assert.True(f.GatesMatchFlag())
            ' Giving one gate a different type must clear GatesMatchFlag. The type is then set
            ' back so the rest of the test sees matching gates.
            ThisCheck.Gates(2).GateType = 1
            Assert.False(f.GatesMatchFlag())
            ThisCheck.Gates(2).GateType = 0
            ' The gate list and both rating lists must be renumbered together after each
            ' insertion.
            For Each list As ListBox In {f.ListBox_Gates, f.ListBox_GatesToRate, f.ListBox_FreeGatesToRate}
                Assert.Equal({"Radial Gate 1", "Radial Gate 2", "Radial Gate 3"}, list.Items.Cast(Of String)())
            Next
            Assert.Equal({1, 2, 3}, ThisCheck.Gates.Cast(Of RadialGateClass)().Select(Function(g) g.GateNum))

            ' Clearing first makes sure only the first gate is selected before the delete.
            f.ListBox_Gates.ClearSelected()
            f.ListBox_Gates.SetSelected(0, True)
            f.Button_DeleteGates.PerformClick()
            Assert.Equal(2, ThisCheck.Gates.Count)
            Assert.Same(original, ThisCheck.Gates(0))
            ' After the first gate is deleted, the original moves up and takes number 1.
            Assert.Equal(1, original.GateNum)
            For Each list As ListBox In {f.ListBox_Gates, f.ListBox_GatesToRate, f.ListBox_FreeGatesToRate}
                Assert.Equal({"Radial Gate 1", "Radial Gate 2"}, list.Items.Cast(Of String)())
            Next

            ' No clear here. The count of zero shows that the first entry was still selected, so
            ' both remaining gates are deleted.
            f.ListBox_Gates.SetSelected(1, True)
            f.Button_DeleteGates.PerformClick()
            Assert.Equal(0, ThisCheck.Gates.Count)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub ComputeArcFromRadiusTrunnionAndGateHeight()
        Dim f As MainForm = NewStructure()
        Try
            f.TabControl1.SelectedIndex = 1
            f.TextBox_Radius.Text = "15"
            f.TextBox_TrunnionHeight.Text = "12"
            Dim replies As New Queue(Of String)({"a", "14"})
            ' Replies are taken in order. The non-numeric "a" goes to the first prompt and "14" to
            ' the next. 60.79 equals asin(12/15) + asin((14 − 12)/15) in degrees, that is 53.13 +
            ' 7.66.
            Answered(Sub() f.ButtonComputeArc.PerformClick(), Sub(box) If replies.Count > 0 Then Reply(replies.Dequeue())(box))
            Assert.Equal("60.79", f.TextBox_GateArc.Text)

            Dim refused As Boolean = False
            Answered(Sub() f.ButtonComputeArc.PerformClick(),
                     Sub(box)
                         ' A dialog with a text box is the gate-height prompt. Any other dialog is
                         ' taken as the refusal message and closed.
                         If AllControls(box).OfType(Of TextBox).Any() Then
                             ' A height of 28 puts the top 16 above a trunnion of 12, which is
                             ' more than the radius of 15, so no arc exists and the earlier value
                             ' must stay.
                             Reply("28")(box)
                         Else
                             refused = True
                             box.Close()
                         End If
                     End Sub)
            Assert.True(refused)
            Assert.Equal("60.79", f.TextBox_GateArc.Text)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub FlowAtSetOpeningsListsEachGateAndTheTotal()
        Dim f As MainForm = ThreeGates()
        Try
            f.TabControl1.SelectedIndex = 2
            f.Button_ComputeFlow2011.PerformClick()
            Dim shown As String = f.TextBox_QResults.Text
            For i As Integer = 1 To 3
                ' The tab after the gate number keeps "Gate 1" from also matching inside a longer
                ' label.
                Assert.Contains("Gate " & i & vbTab, shown)
            Next
            ' The total line comes last and uses the flow factor QF with three decimals.
            Assert.EndsWith(TrimmedFormat(ThisCheck.SubmergedFlow2011 * QF, "0.000") & " m^3/s", shown)

            ' A siphon loss raises the tailwater once: less flows, the same on each click, and the
            ' entered depth stays.
            Dim unraised As Single = ThisCheck.TotalComputedFlow, raised As Single
            ' A small siphon loss coefficient. The field is reset in Finally because ThisCheck is
            ' shared across tests.
            ThisCheck.SiphonK = 0.0000025
            f.Button_ComputeFlow2011.PerformClick()
            shown = f.TextBox_QResults.Text
            For Each gate As RadialGateClass In ThisCheck.Gates
                Assert.True(gate.Qresult > 0)
                raised += gate.Qresult
            Next
            Assert.True(raised < unraised)
            ' The entered tailwater depth of 7 must stay unchanged after the siphon computation.
            Assert.Equal(7, ThisCheck.DownstreamSection.Depth)
            f.Button_ComputeFlow2011.PerformClick()
            ' A second click must give identical text, showing the raise is not applied again on
            ' each computation.
            Assert.Equal(shown, f.TextBox_QResults.Text)

            ' The step below a gate pushes back on the water passing it.
            ThisCheck.PiersExtendThruTailwater = True
            ' Reads the private WallForce property through its getter name.
            Assert.True(CSng(CallPrivate(ThisCheck.Gates(1), "get_WallForce")) > 0)
        Finally
            ThisCheck.SiphonK = 0
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub OpeningsForSetDischargesPassThoseDischarges()
        Dim f As MainForm = NewStructure()
        Try
            f.TabControl1.SelectedIndex = 2
            f.Button_ComputeGate2011.PerformClick()
            Dim gate As RadialGateClass = ThisCheck.Gates(0)
            Assert.Contains(TrimmedFormat(gate.ComputedGateOpening, "0.00000") & " m", f.TextBox_GateResults.Text)
            gate.GateOpening = gate.ComputedGateOpening
            ' Setting the opening to the computed one must reproduce the set discharge to within
            ' three decimals of the ratio.
            Assert.Equal(1, ThisCheck.SubmergedFlow2011 / gate.SetQ, 3)

            ' A discharge beyond what the head can pass ends the search.
            gate.SetQ = 1000
            ' The only assertion is that the search returns within ten seconds.
            Assert.True(Task.Run(Function() ThisCheck.ComputeGatesSubmerged2011).Wait(10000))
        Finally
            Done(f)
        End Try
    End Sub

    ''' <summary>Computes a submerged rating table for y1 8 to 9 and y3 5 to 6 in steps of 0.5.</summary>
    Friend Shared Sub SubmergedTable(ByVal f As MainForm, ByVal openings As Boolean, ByVal pageValue As String)
        f.TabControl1.SelectedIndex = 3
        f.RadioButton_ComputeGate.Checked = openings
        f.RadioButton_ComputeFlow.Checked = Not openings
        f.TextBox_PageValue.Text = pageValue
        f.TextBox_y1Min.Text = "8"
        f.TextBox_y1Max.Text = "9"
        f.TextBox_y3Min.Text = "5"
        f.TextBox_y3Max.Text = "6"
        f.ComboBox_yIncrement.Text = "0.5"
        ' After computing, the section depths are set to the values the callers compare against
        ' table cell (1, 1).
        f.Button_ComputeRating.PerformClick()
        ThisCheck.UpstreamSection.Depth = 8
        ThisCheck.DownstreamSection.Depth = 6
    End Sub

    <Fact>
    Public Sub SubmergedRatingTableCellsMatchTheSingleFlowResult()
        Dim f As MainForm = NewStructure()
        Try
            SubmergedTable(f, False, "1.5")
            ThisCheck.Gates(0).GateOpening = 1.5
            ' Exact equality is expected, because the single-flow call uses the same opening and
            ' depths as the table cell.
            Assert.Equal(ThisCheck.SubmergedFlow2011, f.RatingTableData(1, 1))

            SubmergedTable(f, True, "100")
            ThisCheck.Gates(0).GateOpening = f.RatingTableData(1, 1)
            ' With the table's opening, the flow must come within two decimals of the page
            ' discharge of 100, as a ratio.
            Assert.Equal(1, ThisCheck.SubmergedFlow / 100, 2)

            ' At the submergence limit the exit momentum balances the free jet's.
            Dim gate As RadialGateClass = ThisCheck.Gates(0)
            ' Tailwater is set to the submergence limit measured from the downstream invert by
            ' adding p3.
            ThisCheck.DownstreamSection.Depth = gate.SubmergenceLimit + gate.p3
            Assert.Equal(1, gate.ExitMomentum2011 / CSng(CallPrivate(gate, "get_InputMomentum2011")), 3)
        Finally
            Done(f)
        End Try
    End Sub

    ''' <summary>Computes a free-flow rating table for y1 5 to 6 in steps of 0.5.</summary>
    Friend Shared Sub FreeTable(ByVal f As MainForm, ByVal openings As Boolean, ByVal rowMin As String, ByVal rowMax As String)
        f.TabControl1.SelectedIndex = 4
        f.RadioButton_FreeComputeGate.Checked = openings
        f.RadioButton_FreeComputeFlow.Checked = Not openings
        f.TextBox_Freey1Min.Text = "5"
        f.TextBox_Freey1Max.Text = "6"
        f.ComboBox_Freey1Increment.Text = "0.5"
        f.TextBox_FreeRowMin.Text = rowMin
        f.TextBox_FreeRowMax.Text = rowMax
        f.ComboBox_FreeRowInc.Text = "0.5"
        ' After computing, the upstream depth is set to 5, the depth the caller pairs with cell
        ' (1, 1).
        f.Button_FreeComputeRating.PerformClick()
        ThisCheck.UpstreamSection.Depth = 5
    End Sub

    <Fact>
    Public Sub FreeFlowRatingTableCellsMatchTheFreeFlow()
        Dim f As MainForm = NewStructure()
        Try
            FreeTable(f, False, "1", "2")
            ThisCheck.Gates(0).GateOpening = 2
            ' Opening 2 and depth 5 are the pairing the test expects to match cell (1, 1) exactly.
            Assert.Equal(ThisCheck.FreeFlow2011, f.FreeRatingTableData(1, 1))

            FreeTable(f, True, "50", "60")
            ThisCheck.Gates(0).GateOpening = f.FreeRatingTableData(1, 1)
            Assert.Equal(1, ThisCheck.FreeFlow2011 / 60, 3)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub ReportsHoldTheResultsWithTabsOrSpaces()
        Dim f As MainForm = NewStructure()
        Try
            f.TabControl1.SelectedIndex = 2
            f.Button_ComputeFlow2011.PerformClick()
            f.Button_ClipQ.PerformClick()
            ' The total is the last tab-separated field of the results.
            Dim total As String = f.TextBox_QResults.Text.Split(vbTab).Last()
            Assert.Contains(total, Clipboard.GetText())
            ' The flow results are copied without tabs.
            Assert.DoesNotContain(vbTab, Clipboard.GetText())

            SubmergedTable(f, False, "1")
            Dim cell As String = f.TextBox_RatingTable.Text.Split({" "c, vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).First()
            ' Forces tab export off first, since the menu item toggles and its state may persist.
            If f.MenuExportTabs.Checked Then f.MenuExportTabs.PerformClick()
            f.Button_ClipRating.PerformClick()
            Assert.Contains(cell, Clipboard.GetText())
            Assert.DoesNotContain(vbTab, Clipboard.GetText())
            f.MenuExportTabs.PerformClick()
            f.Button_ClipRating.PerformClick()
            ' With tab export on, each table cell must be preceded by a tab.
            Assert.Contains(vbTab & cell, Clipboard.GetText())
        Finally
            ' Leaves tab export off for later tests.
            If f.MenuExportTabs.Checked Then f.MenuExportTabs.PerformClick()
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub UnitsAreShownAndKeptAsSettings()
        Dim f As MainForm = NewStructure()
        Try
            f.TabControl1.SelectedIndex = 1
            Answered(Sub() f.Menu_Options_Units.PerformClick(), AddressOf FeetAndCfs)
            ' LF converts metres to feet and QF converts m^3/s to cfs. The 15 m gate width shows
            ' as about 49.21 ft, and 150 m^3/s as about 5297.2 cfs.
            Assert.Equal(3.28084!, LF)
            Assert.Equal(35.314667!, QF)
            Assert.Equal(15 * 3.28084, Val(f.TextBox_GateWidth.Text), 2)
            Assert.Equal(150 * 35.314667, Val(f.TextBox_Q.Text), 1)
            Assert.Equal("ft", f.UnitsLabelMaster.Text)
            For Each i As Integer In {cMI40, cMI50, cMIColo}
                ' Each miner's-inch unit label must contain its size relative to one cfs, rounded
                ' to one decimal.
                Assert.Contains("(" & Math.Round(FlowUnitFactor(i) / FlowUnitFactor(cCFS), 1) & "/cfs)", FlowUnitstr(i))
            Next
            Dim height As String = f.TextBox_GateHeight.Text
            CallPrivate(f, "AddGate", 1, 1)
            f.ListBox_Gates.SetSelected(0, True)
            f.ListBox_Gates.SetSelected(1, True)
            ' The height text must stay the same when both gates are selected.
            Assert.Equal(height, f.TextBox_GateHeight.Text)

            ' Saves feet and cfs, switches to metric, then reloads. Feet coming back shows the
            ' settings were stored.
            SaveAppSettings(True)
            Metric()
            LoadAppSettings()
            Assert.Equal(cFeet, LengthUnits)
            Assert.Equal(cCFS, FlowUnits)
            Assert.Equal(3.28084!, LF)
        Finally
            ' Restores metric and saves it, so later tests start from metric settings.
            Metric()
            SaveAppSettings(True)
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub BatchRunsAreReadAndComputed()
        Dim f As MainForm = NewStructure()
        Dim bgt As String = IO.Path.GetTempFileName()
        Dim results As String = bgt & ".txt"
        Dim flows As New List(Of Single)
        ' The temp file is deleted so that the exports below write a new batch file.
        File.Delete(bgt)
        Try
            For Each y1 As Single In {10, 9}
                ThisCheck.UpstreamSection.Depth = y1
                ' Each depth is computed before export, so its flow can be looked for in the
                ' results.
                Dim openings As Single = ThisCheck.ComputeGatesSubmerged2011
                flows.Add(ThisCheck.SubmergedFlow2011)
                Assert.True(ThisCheck.ExportInBatchFormat(bgt))
            Next
            ThisCheck.SiphonK = 0.0000025
            Assert.True(ThisCheck.ExportInBatchFormat(bgt))
            ' FilesChosen answers the dialogs with the batch file and the results path.
            Answered(Sub() f.MenuItem_ProcessBatch.PerformClick(), FilesChosen(bgt, results))

            Dim text As String = File.ReadAllText(results)
            ' A lower upstream depth of 9 must give less flow than 10.
            Assert.True(flows(1) < flows(0))
            For Each q As Single In flows
                ' Each flow must appear between tabs, written in the default Single text form.
                Assert.Contains(vbTab & CStr(q) & vbTab, text)
            Next
            Assert.Contains(vbTab & CStr(0.0000025!) & vbTab, text)
        Finally
            ThisCheck.SiphonK = 0
            Done(f)
            File.Delete(bgt)
            File.Delete(results)
        End Try
    End Sub

    <Fact>
    Public Sub InputChecksRefuseWhatCannotBe()
        Dim f As MainForm = NewStructure()
        Try
            f.TabControl1.SelectedIndex = 2
            f.TextBox_y3.Text = "11"
            ' The refusal result is not asserted here, because ValidateDepths only shows a warning
            ' and never cancels. 5 plus the bed drop is below 11, so the warning shows.
            Refused(f.TextBox_y1, "5")
            Assert.True(f.y1y3Warning.Visible)
            f.TextBox_QResults.Text = ""
            ' The compute button is disabled, so the click must leave the results empty.
            f.Button_ComputeFlow2011.PerformClick()
            Assert.Equal("", f.TextBox_QResults.Text)
            f.TextBox_y3.Text = "7"
            Refused(f.TextBox_y1, "10")
            Assert.False(f.y1y3Warning.Visible)

            f.TabControl1.SelectedIndex = 0
            ' Zero fails the greater-than-zero rule for widths.
            Assert.True(Refused(f.TextBox_b1, "0"))
            Assert.True(Refused(f.TextBox_b3, "-2"))
            Assert.False(Refused(f.TextBox_b3, "20"))
            Assert.True(Refused(f.TextBox_Z1, "-1"))
            ' 100 fails because the limits 0 and 100 themselves are excluded. −3 is below the
            ' range, and 20 passes.
            Assert.True(Refused(f.TextBox_Temperature, "100"))
            Assert.True(Refused(f.TextBox_Temperature, "-3"))
            Assert.False(Refused(f.TextBox_Temperature, "20"))
        Finally
            Done(f)
        End Try
    End Sub
End Class
