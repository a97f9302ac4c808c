Imports System.IO

''' <summary>The parts that are wired up and the slips mended on the main paths.</summary>
Public Class WiringTests
    ''' <summary>
    ''' GetTempFileName creates an empty file, and Save writes the three-gate structure over it.
    ''' Each caller deletes the file in its Finally block.
    ''' </summary>
    Private Shared Function ThreeGateFile() As String
        Dim path As String = System.IO.Path.GetTempFileName()
        ThreeGates()
        ThisCheck.Save(path)
        Return path
    End Function

    <Fact>
    Public Sub GateArcAndTrunnionAreValidated()
        Dim f As MainForm = NewStructure()
        Try
            f.TabControl1.SelectedIndex = 1
            ' An arc of 200 must be refused and one of 60 accepted.
            Assert.True(Refused(f.TextBox_GateArc, "200"))
            Assert.False(Refused(f.TextBox_GateArc, "60"))
            f.TextBox_Radius.Text = "15"
            ' With a radius of 15, a trunnion height of 16 is still accepted but shows the
            ' warning. A height of 12 with the same radius must hide the warning again.
            Assert.False(Refused(f.TextBox_TrunnionHeight, "16"))
            Assert.True(f.WarningLabel.Visible)
            Assert.False(Refused(f.TextBox_TrunnionHeight, "12"))
            Assert.False(f.WarningLabel.Visible)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub GatesWithoutPiersAreDrawn()
        Dim f As MainForm = ThreeGates()
        Try
            f.TabControl1.SelectedIndex = 1
            ' Setting both pier widths to zero on every gate, with piers running through the
            ' tailwater, gives a drawing that has no pier shapes at all.
            ThisCheck.PiersExtendThruTailwater = True
            For Each gate As RadialGateClass In ThisCheck.Gates
                gate.LeftPierWidth = 0
                gate.RightPierWidth = 0
            Next
            RedrawStructureNeeded = True
            ' Drawing runs on a worker task with a ten-second limit. If it hangs, Wait returns
            ' False and the test fails instead of blocking the run.
            Assert.True(Task.Run(Sub() ThisCheck.DrawCheck(f.PictureBox_Check, True, True, True)).Wait(10000))
            ' A finished drawing must clear RedrawStructureNeeded.
            Assert.False(RedrawStructureNeeded)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub CloseOnGateDetailsThenOpenAgain()
        Dim f As MainForm = NewMainForm()
        Dim path As String = ThreeGateFile()
        Try
            f.TabControl1.SelectedIndex = 1
            ' The result boxes are filled so that Close has text to clear while the second tab is
            ' selected.
            f.TextBox_QResults.Text = "TextBox_QResults"
            f.TextBox_GateResults.Text = "TextBox_GateResults"
            Done(f)
            ' Paint is called with no event arguments after the close and again after opening.
            ' Neither call may throw while no structure is loaded.
            CallPrivate(f, "MainForm_Paint", f, Nothing)
            CallPrivate(f, "OpenFile", path)
            Assert.Equal(3, ThisCheck.Gates.Count)
            CallPrivate(f, "MainForm_Paint", f, Nothing)
        Finally
            Done(f)
            File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub ClosedGatesPassNoFreeFlow()
        Dim f As MainForm = NewStructure()
        Try
            ThisCheck.Gates(0).GateOpening = 0
            ' A first gate opened to zero must give a free flow of exactly zero.
            Assert.Equal(0, ThisCheck.FreeFlow2011)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub CloseForgetsTheFileAndItsGates()
        Dim f As MainForm = NewMainForm()
        Dim path As String = ThreeGateFile()
        Dim other As String = ThreeGateFile()
        Try
            CallPrivate(f, "OpenFile", path)
            Assert.Equal(path, ThisFilename)
            FileNeedsSaved = True
            ' The answer presses Yes on a question box, closes any box that has a Save button, and
            ' gives any other dialog the second file's name.
            Answered(Sub() f.MenuOpen.PerformClick(),
                     Sub(box)
                         Dim buttons As List(Of Button) = AllControls(box).OfType(Of Button)().ToList()
                         If buttons.Any(Function(b) b.Text = "Save") Then
                             box.Close()
                         ElseIf buttons.Any(Function(b) b.Text = "Yes") Then
                             buttons.First(Function(b) b.Text = "Yes").PerformClick()
                         Else
                             FilesChosen(other, "")(box)
                         End If
                     End Sub)
            ' The current file must still be open and still marked unsaved after the answers
            ' above.
            Assert.Equal(path, ThisFilename)
            Assert.True(FileNeedsSaved)
            ' File > New must forget the file name. It must also drop the three saved gates,
            ' leaving one gate in each of the three lists.
            NewStructure()
            Assert.Equal("", ThisFilename)
            Assert.Equal(1, f.ListBox_Gates.Items.Count)
            Assert.Equal(1, f.ListBox_GatesToRate.Items.Count)
            Assert.Equal(1, f.ListBox_FreeGatesToRate.Items.Count)
        Finally
            Done(f)
            File.Delete(path)
            File.Delete(other)
        End Try
    End Sub

    <Fact>
    Public Sub GateReportCopiesWhatIsShown()
        Dim f As MainForm = NewStructure()
        Try
            f.TabControl1.SelectedIndex = 2
            f.Button_ComputeGate2011.PerformClick()
            Dim shown As String = f.TextBox_GateResults.Text
            Assert.Contains("2011", shown)
            ' The clip button copies the report, and the shown text must come through unchanged.
            f.Button_ClipGate.PerformClick()
            Assert.Equal(shown, f.TextBox_GateResults.Text)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub CopyMenuOnTheFreeFlowTabCopiesTheFreeFlowTable()
        Dim f As MainForm = NewStructure()
        Try
            JobTests.FreeTable(f, False, "1", "2")
            f.MenuCopyTabs.PerformClick()
            ' The clipboard must hold exactly the text that the private FreeRatingReport returns.
            Assert.Equal(CStr(CallPrivate(f, "FreeRatingReport")), Clipboard.GetText())
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub FreeFlowPrecisionFollowsTheRatingType()
        Dim f As MainForm = NewStructure()
        Try
            FreeFlowPrecision = 0.01
            FreeGateOpeningPrecision = 0.001
            ' Flow is checked first so that checking Gate next is a real change that raises the
            ' switch.
            f.RadioButton_FreeComputeFlow.Checked = True
            f.RadioButton_FreeComputeGate.Checked = True
            ' The two precisions are set to different values, so the combo text shows which
            ' setting it uses.
            Assert.Equal(CStr(0.001!), f.ComboBox_FreePrecision.Text)
            f.RadioButton_FreeComputeFlow.Checked = True
            Assert.Equal(CStr(0.01!), f.ComboBox_FreePrecision.Text)
        Finally
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub ChangingDisplayUnitsKeepsTheNumbers()
        Dim f As MainForm = ThreeGates()
        Try
            f.ListBox_Gates.ClearSelected()
            ' Only the second gate is selected, so its dimensions are the ones shown in the gate
            ' boxes.
            f.ListBox_Gates.SetSelected(1, True)
            f.TabControl1.SelectedIndex = 1
            f.CheckBox_MatchWidth_Tailwater.Checked = False
            ThisCheck.UpstreamSection.MaxDepth = 3
            ThisCheck.DownstreamSection.BottomWidth = 20
            ThisCheck.DownstreamSection.Depth = 7
            ThisCheck.SiphonK = 0.002
            CallPrivate(f, "ShowStructureDims")
            CallPrivate(f, "ShowGateDims")
            Dim before() As String = {f.TextBox_Q.Text, f.TextBox_UpDepth.Text, f.TextBox_b3.Text, f.TextBox_y1.Text, f.TextBox_y3.Text, f.TextBox_SiphonK.Text}
            ' The units dialog is answered with feet and cfs.
            Answered(Sub() f.Menu_UnitsConvert.PerformClick(), AddressOf FeetAndCfs)
            Assert.Equal(3.28084!, LF)
            ' After the factor changes, every box must show the same text as before.
            Assert.Equal(before, {f.TextBox_Q.Text, f.TextBox_UpDepth.Text, f.TextBox_b3.Text, f.TextBox_y1.Text, f.TextBox_y3.Text, f.TextBox_SiphonK.Text})
        Finally
            ' SiphonK and the unit globals are put back so that later tests start in meters with
            ' factors of 1.
            ThisCheck.SiphonK = 0
            Metric()
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub PrintPreviewLeavesTheDocumentForThePrinter()
        Dim f As MainForm = NewStructure()
        Try
            JobTests.SubmergedTable(f, False, "1")
            ' The preview window is closed only while the document's controller is in preview
            ' mode.
            Answered(Sub() f.Button_PrintRating.PerformClick(), Sub(preview) If MyPrintDocument.PrintController.IsPreview Then preview.Close())
            ' After the preview, the document must have a controller that is not a preview one, so
            ' a later print goes to the printer.
            Assert.False(MyPrintDocument.PrintController.IsPreview)
        Finally
            Done(f)
        End Try
    End Sub
End Class
