' Holds the main form's handlers for menu commands, structure and gate edits, flow and
' gate-opening computation, and rating-table setup. All of them work on the shared ThisCheck
' structure. Edits in the input boxes only mark state stale: they set FileNeedsSaved and the
' redraw flags, clear the rating-table freshness flags and disable the print and copy buttons. The
' compute buttons call a ThisCheck solver, then read each gate's result properties to build a
' tab-aligned text report, and they stop early while y1y3Warning is visible. The rating-table path
' runs in a fixed order: swap inverted ranges, size, compute, then build headings and format; the
' headings and the horizontal scroll bar share ColumnHeadingsText and VisibleCharacters.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region " MENU CODE "
    ''' <summary>
    ''' Goes through MenuClose_Click first, so an unsaved file gets its save prompt, and continues
    ''' only if the user did not cancel. It then builds a default structure with two trapezoidal
    ''' sections and one gate, fills the input boxes, and draws both pictures.
    ''' </summary>
    Private Sub MenuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNew.Click
        'creates an input file and reinitializes everything

        MenuClose_Click(sender, e)         'close existing window(s) and clear data
        ' gCancelFileClose is read straight after MenuClose_Click, so that call must leave it set
        ' for this run.
        If gCancelFileClose = True Then
            'user pressed the Cancel button on a Save Changes dialog box
            Exit Sub
        End If

        FileLoaded = True     'a file has been loaded
        SuppressDrawing = True     'startup

        ' Defaults are stored in internal units; every display in this form multiplies lengths by
        ' LF and discharges by QF.
        ThisCheck.Name = "New gate structure"
        ThisCheck.UpstreamSection.Shape = shape_Trapezoid
        ThisCheck.UpstreamSection.BottomWidth = 50
        ThisCheck.UpstreamSection.Z = 0.25
        ThisCheck.DownstreamSection.Shape = shape_Trapezoid
        ThisCheck.DownstreamSection.BottomWidth = 60
        ThisCheck.DownstreamSection.Z = 0.1

        ' Adds a single gate so that the new structure has something to show in the gate boxes and
        ' in the drawing.
        AddGate(1, 0.0)
        Me.Text = "[unnamed] - " & ProgName
        'the main input data frame is visible for the days when we've cleared the array and have no data to show
        RedrawStructureNeeded = True
        RedrawProfileNeeded = True
        TabControl1.Visible = True
        TabControl1.SelectedIndex = 0
        ShowStructureDims()
        ShowGateDims()

        ' DoEvents lets queued UI messages run while SuppressDrawing is still True, so drawing is
        ' switched back on only after the boxes have been filled.
        DoEvents()
        SuppressDrawing = False        'OK to draw sections now

        ' PictureBox1 follows the three user draw checkboxes, while PictureBox_Check is always
        ' drawn with approach, gates and tailwater all on.
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
        'this is the first time that the drawing has been updated. This sets the size on all the widgets.  If you don't
        'do this, the drawing until you've change the size of the GUI.
    End Sub

    ''' <summary>
    ''' Computes discharge from the current gate openings. SubmergedFlow_IMPROVED is called before
    ''' the loop because the loop reads each gate's FlowType, Q and ContractionCoefficient
    ''' afterward. The "Q Total" line shows the call's return value, not a sum of the rows.
    ''' </summary>
    Private Sub Button_ComputeFlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ComputeFlow.Click
        Dim mycheck As RadialGateClass
        Dim RowText As String, TextResults As String, strQ As Single

        ' While the y1/y3 warning label is shown, nothing is computed and the old report stays in
        ' the box.
        If y1y3Warning.Visible = True Then
            Exit Sub
        End If

        ' Despite its name, strQ is a Single holding the total discharge in internal units; it is
        ' scaled by QF only for display.
        strQ = ThisCheck.SubmergedFlow_IMPROVED

        'this is the ORIGINAL 2009 routine
        TextResults = "Gate" & Chr(9) & "Type" & Chr(9) & "FLOW TYPE" & Chr(9) & "GATE OPENING" & Chr(9) & "DISCHARGE" & vbCrLf
        TextResults = TextResults & "============================================================" & vbCrLf

        For Each mycheck In ThisCheck.Gates
            RowText = TrimmedFormat(mycheck.GateOpening * LF, "0.000") & " " & LengthUnitstr(LengthUnits)
            ' Pads the opening text to 16 characters so the discharge column lines up after the
            ' tab; for example, a 9-character opening string gets 7 trailing spaces.
            RowText = RowText & Space(16 - Len(RowText))
            TextResults = TextResults & "Gate " & mycheck.GateNum & Chr(9) & GateType_string(mycheck.GateType) & Chr(9) & mycheck.FlowType & Chr(9) & Chr(9) & RowText & Chr(9) & TrimmedFormat(mycheck.Q * QF, "0.00000") & " " & FlowAbbrev(FlowUnits) & Chr(9) & "Cc = " & TrimmedFormat(mycheck.ContractionCoefficient, "0.00000") & vbCrLf
        Next mycheck
        TextResults = TextResults & "============================================================" & vbCrLf
        TextResults = TextResults & "Q Total" & Tabs(6) & TrimmedFormat(strQ * QF, "0.000") & " " & FlowAbbrev(FlowUnits)
        TextBox_QResults.Text = TextResults

        Button_PrintQ.Enabled = True
        Button_ClipQ.Enabled = True
    End Sub

    ''' <summary>
    ''' Does the same job as the flow report above but uses SubmergedFlow2011. Each gate's FlowType
    ''' column is replaced by two columns, FlowModule and FlowRegime, and each discharge is read
    ''' from Qresult instead of Q.
    ''' </summary>
    Private Sub Button_ComputeFlow2011_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ComputeFlow2011.Click
        Dim mycheck As RadialGateClass
        Dim RowText As String, TextResults As String, strQ As Single

        If y1y3Warning.Visible = True Then
            Exit Sub
        End If

        strQ = ThisCheck.SubmergedFlow2011

        'this is the 2011 routine
        TextResults = "Gate" & Chr(9) & "Type" & Chr(9) & "FLOW TYPE" & Chr(9) & "GATE OPENING" & Chr(9) & "DISCHARGE" & vbCrLf
        TextResults = TextResults & "============================================================" & vbCrLf

        For Each mycheck In ThisCheck.Gates
            RowText = TrimmedFormat(mycheck.GateOpening * LF, "0.000") & " " & LengthUnitstr(LengthUnits)
            ' Here the tab follows the padding inside RowText, so the discharge begins right after
            ' the padded opening column.
            RowText = RowText & Space(16 - Len(RowText)) & Chr(9)
            TextResults = TextResults & "Gate " & mycheck.GateNum & Chr(9) & GateType_string(mycheck.GateType) & Chr(9) & mycheck.FlowModule & Chr(9) & mycheck.FlowRegime & Chr(9) & Chr(9) & RowText & TrimmedFormat(mycheck.Qresult * QF, "0.00000") & " " & FlowAbbrev(FlowUnits) & Chr(9) & Chr(9) & "Cc = " & TrimmedFormat(mycheck.ContractionCoefficient, "0.00000") & vbCrLf
            ' Called once per gate, after that gate's row has been appended to the report.
            mycheck.DebugMyProperties()
        Next mycheck

        TextResults = TextResults & "============================================================" & vbCrLf
        TextResults = TextResults & "Q Total" & Tabs(6) & TrimmedFormat(strQ * QF, "0.000") & " " & FlowAbbrev(FlowUnits)
        TextBox_QResults.Text = TextResults

        Button_PrintQ.Enabled = True
        Button_ClipQ.Enabled = True
    End Sub

    ''' <summary>
    ''' Solves the inverse problem. Each gate's target discharge SetQ goes in, and
    ''' ComputeGatesSubmerged gives the opening, which the loop reads from ComputedGateOpening. The
    ''' report therefore lists discharge before opening, the reverse of the flow reports.
    ''' </summary>
    Private Sub Button_ComputeGate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ComputeGate.Click
        Dim mycheck As RadialGateClass
        Dim Q As Single, RowText As String, GateText As String

        If y1y3Warning.Visible Then
            Exit Sub  'can't compute data with a nonsense structure
        End If

        ' ResetCounters runs before every gate-opening solve, in both this handler and the 2011
        ' one.
        ResetCounters()
        Q = ThisCheck.ComputeGatesSubmerged  '2009,  fully submerged option

        GateText = "Gate" & Chr(9) & "Type" & Chr(9) & "FLOW TYPE" & Chr(9) & "DISCHARGE" & Chr(9) & "GATE OPENING" & vbCrLf
        GateText = GateText & "====================================================================" & vbCrLf

        For Each mycheck In ThisCheck.Gates
            ' SetQ is the requested discharge for the gate, shown with three decimals; the solved
            ' opening that follows uses five.
            RowText = TrimmedFormat(mycheck.SetQ * QF, "0.000") & " " & FlowAbbrev(FlowUnits)
            RowText = RowText & Space(16 - Len(RowText)) & Chr(9)
            GateText = GateText & "Gate " & mycheck.GateNum & Chr(9) & _
                       GateType_string(mycheck.GateType) & Chr(9) & _
                       mycheck.FlowType & Chr(9) & Chr(9) & _
                       RowText & _
                       TrimmedFormat(mycheck.ComputedGateOpening * LF, "0.00000") & " " & LengthUnitstr(LengthUnits) & Chr(9) & Chr(9) & "Cc = " & TrimmedFormat(mycheck.ContractionCoefficient, "0.00000") & vbCrLf
        Next mycheck
        GateText = GateText & "====================================================================" & vbCrLf
        ' Tabs(4) is used here instead of the Tabs(6) of the flow reports because these rows have
        ' a different column layout before the total.
        GateText = GateText & "Q Total" & Tabs(4) & TrimmedFormat(Q * QF, "0.000") & " " & FlowAbbrev(FlowUnits)
        TextBox_GateResults.Text = GateText

        Button_PrintGate.Enabled = True
        Button_ClipGate.Enabled = True
    End Sub

    ''' <summary>
    ''' Uses ComputeGatesSubmerged2011 and prints FlowModule and FlowRegime in place of FlowType;
    ''' otherwise it mirrors the handler above, including the extra title line at the top of the
    ''' report.
    ''' </summary>
    Private Sub Button_ComputeGate2011_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ComputeGate2011.Click
        Dim mycheck As RadialGateClass
        Dim Q As Single, RowText As String, GateText As String

        If y1y3Warning.Visible Then
            Exit Sub  'can't compute data with a nonsense structure
        End If

        ResetCounters()
        Q = ThisCheck.ComputeGatesSubmerged2011

        GateText = "MARLOWE 2011 ROUTINES:" & vbCrLf
        GateText = GateText & "Gate" & Chr(9) & "Type" & Chr(9) & "FLOW TYPE" & Chr(9) & "DISCHARGE" & Chr(9) & "GATE OPENING" & vbCrLf
        GateText = GateText & "====================================================================" & vbCrLf

        For Each mycheck In ThisCheck.Gates
            RowText = TrimmedFormat(mycheck.SetQ * QF, "0.000") & " " & FlowAbbrev(FlowUnits)
            RowText = RowText & Space(16 - Len(RowText)) & Chr(9)
            GateText = GateText & "Gate " & mycheck.GateNum & Chr(9) & _
                       GateType_string(mycheck.GateType) & Chr(9) & _
                       mycheck.FlowModule & Chr(9) & mycheck.FlowRegime & Chr(9) & Chr(9) & _
                       RowText & _
                       TrimmedFormat(mycheck.ComputedGateOpening * LF, "0.00000") & " " & LengthUnitstr(LengthUnits) & Chr(9) & Chr(9) & "Cc = " & TrimmedFormat(mycheck.ContractionCoefficient, "0.00000") & vbCrLf
        Next mycheck
        GateText = GateText & "====================================================================" & vbCrLf
        GateText = GateText & "Q Total" & Tabs(4) & TrimmedFormat(Q * QF, "0.000") & " " & FlowAbbrev(FlowUnits)
        TextBox_GateResults.Text = GateText

        Button_PrintGate.Enabled = True
        Button_ClipGate.Enabled = True
    End Sub

    ''' <summary>
    ''' When the box is checked, the approach bottom width is copied from ThisCheck.TotalWidth and
    ''' the b1 box is locked. Writing TextBox_b1.Text also fires StructureValueChanged, which marks
    ''' the rating tables stale. Unchecking only unlocks the box and keeps the last copied width.
    ''' </summary>
    Private Sub CheckBox_MatchWidth_Approach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CheckBox_MatchWidth_Approach.CheckedChanged
        FileNeedsSaved = True
        RedrawStructureNeeded = True

        ThisCheck.UpstreamSection.MatchWidthFlag = CheckBox_MatchWidth_Approach.Checked
        TextBox_b1.Enabled = Not (CheckBox_MatchWidth_Approach.Checked)
        If CheckBox_MatchWidth_Approach.Checked = True Then     'matchwidth checked
            ThisCheck.UpstreamSection.BottomWidth = ThisCheck.TotalWidth
            TextBox_b1.Text = TrimmedFormat(ThisCheck.TotalWidth * LF, "###0.000")
        End If
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
    End Sub

    ''' <summary>
    ''' This is the tailwater twin of the approach handler. It copies TotalWidth into the downstream
    ''' bottom width and into TextBox_b3, whose change event also runs StructureValueChanged.
    ''' </summary>
    Private Sub CheckBox_MatchWidth_Tailwater_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CheckBox_MatchWidth_Tailwater.CheckedChanged
        FileNeedsSaved = True
        RedrawStructureNeeded = True

        ThisCheck.DownstreamSection.MatchWidthFlag = CheckBox_MatchWidth_Tailwater.Checked
        TextBox_b3.Enabled = Not (CheckBox_MatchWidth_Tailwater.Checked)
        If CheckBox_MatchWidth_Tailwater.Checked = True Then     'matchwidth checked
            ThisCheck.DownstreamSection.BottomWidth = ThisCheck.TotalWidth
            TextBox_b3.Text = TrimmedFormat(ThisCheck.TotalWidth * LF, "###0.000")
        End If
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
    End Sub

    Private Sub DetectNameChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_StructureName.TextChanged
        'flag the name change 
        'the cascading string of If ..Then..ElseIf is necessary, in order, because when you set ThisCheck.Name
        '  it triggers another event in which it reads ThisCheck.Name.  Therefore, ThisCheck.Name must be set
        '  to the correct value the first time.  (Updating its property also triggers this event,
        '  but it doesn't cause a conflict.)
        Dim NewName As String

        NewName = TextBox_StructureName.Text
        ' An empty box leaves ThisCheck.Name unchanged. When the text ends in a space it is stored
        ' untrimmed, so a user typing "Gate " can still go on to "Gate A"; any other text is
        ' trimmed on both sides.
        If Len(NewName) = 0 Then
            Exit Sub
        ElseIf Mid(NewName, Len(NewName), 1) = " " Then
            ThisCheck.Name = TextBox_StructureName.Text
        Else
            ThisCheck.Name = Trim(TextBox_StructureName.Text)
        End If

        ' Writing the name back re-enters this handler with the same text, which ends in a second
        ' pass that changes nothing.
        TextBox_StructureName.Text = ThisCheck.Name
        FileNeedsSaved = True
    End Sub

    ''' <summary>
    ''' This handler only flags state; it does not read the edited values into ThisCheck. Any edit
    ''' makes both rating tables stale and disables every print and copy button, so results that no
    ''' longer match the inputs cannot be printed or copied.
    ''' </summary>
    Private Sub StructureValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    TextBox_BedDrop.TextChanged, TextBox_L3.TextChanged, TextBox_b3.TextChanged, _
    TextBox_Z3.TextChanged, TextBox_b1.TextChanged, TextBox_Z1.TextChanged, _
    TextBox_y1.TextChanged, TextBox_y3.TextChanged, TextBox_Temperature.TextChanged, _
    TextBox_UpDepth.TextChanged, TextBox_DownDepth.TextChanged, TextBox_SiphonK.TextChanged
        FlagRatingTableFresh = False
        FlagFreeRatingTableFresh = False
        FileNeedsSaved = True
        RedrawStructureNeeded = True

        Button_PrintGate.Enabled = False
        Button_ClipGate.Enabled = False
        Button_PrintQ.Enabled = False
        Button_ClipQ.Enabled = False
        Button_PrintRating.Enabled = False
        Button_ClipRating.Enabled = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False

        ' Only y1, y3 and bed drop edits refresh the head drop. Example: y1 5, y3 3 and bed drop
        ' 0.5 give 5 - 3 + 0.5 = 2.5. Val reads non-numeric text as 0.
        If sender.name = "TextBox_y1" Or sender.name = "TextBox_y3" Or sender.name = "TextBox_BedDrop" Then
            LabelDrop.Text = "Upstream-to-downstream head drop = " & _
                                TrimmedFormat(Val(TextBox_y1.Text) - Val(TextBox_y3.Text) + Val(TextBox_BedDrop.Text), "#####0.000000") & " " & UnitsLabelMaster.Text
        End If

    End Sub
    ''' <summary>
    ''' Reuses StructureValueChanged for the stale flags. Because the sender is the checkbox, the
    ''' head-drop branch there is skipped. ShowStructureDims then refreshes the boxes before the
    ''' redraw.
    ''' </summary>
    Private Sub ExtendPiersCheckChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ExtendPiersCheckBox.CheckedChanged
        StructureValueChanged(sender, e)
        ThisCheck.PiersExtendThruTailwater = ExtendPiersCheckBox.Checked

        ShowStructureDims()
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
    End Sub


    ''' <summary>
    ''' Does the same stale-marking as StructureValueChanged, but also sets RedrawProfileNeeded and
    ''' never updates the head-drop label.
    ''' </summary>
    Private Sub GateValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    TextBox_p1.TextChanged, TextBox_GateWidth.TextChanged, TextBox_LeftPierWidth.TextChanged, _
    TextBox_RightPierWidth.TextChanged, TextBox_MiddlePiersWidth.TextChanged, TextBox_w.TextChanged, TextBox_Q.TextChanged, _
    TextBox_TrunnionHeight.TextChanged, TextBox_Radius.TextChanged, TextBox_GateArc.TextChanged, _
    TextBox_Kentrance.TextChanged
        FlagRatingTableFresh = False
        FlagFreeRatingTableFresh = False
        FileNeedsSaved = True
        RedrawStructureNeeded = True
        RedrawProfileNeeded = True
        Button_PrintGate.Enabled = False
        Button_ClipGate.Enabled = False
        Button_PrintQ.Enabled = False
        Button_ClipQ.Enabled = False
        Button_PrintRating.Enabled = False
        Button_ClipRating.Enabled = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False
    End Sub


    ''' <summary>
    ''' Each draw checkbox stores its flag and redraws only PictureBox1; PictureBox_Check is left
    ''' untouched.
    ''' </summary>
    Private Sub CheckBox_DrawApproach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_DrawApproach.CheckedChanged
        flagDrawApproach = CheckBox_DrawApproach.Checked
        RedrawStructureNeeded = True
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
    End Sub

    Private Sub CheckBox_DrawGates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_DrawGates.CheckedChanged
        flagDrawGates = CheckBox_DrawGates.Checked
        RedrawStructureNeeded = True
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
    End Sub

    Private Sub CheckBox_DrawTailwater_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_DrawTailwater.CheckedChanged
        flagDrawTailwater = CheckBox_DrawTailwater.Checked
        RedrawStructureNeeded = True
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
    End Sub
    ''' <summary>
    ''' Each recent-file item's text is a prefix, a space, then the path. InStr finds the first
    ''' space, and Mid takes everything after it, so a path that contains spaces stays whole.
    ''' Example: "2 my gates.dat" gives "my gates.dat". If the text has no space, InStr returns 0
    ''' and the whole text is used.
    ''' </summary>
    Private Sub MenuFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MenuFile1.Click, MenuFile2.Click, _
               MenuFile3.Click, MenuFile4.Click, MenuFile5.Click, MenuFile6.Click, _
               MenuFile7.Click, MenuFile8.Click, MenuFile9.Click, MenuFile10.Click
        'open the selected file
        Dim mystr As String
        Dim i As Integer

        i = InStr(sender.text, " ")
        mystr = Mid(sender.text, i + 1, Len(sender.text))
        ' The current file is closed only after the chosen file is found to exist, so a missing
        ' entry leaves the open file alone.
        If Exists(mystr) Then
            MenuClose_Click(sender, e)
            If gCancelFileClose Then Exit Sub
            OpenFile(mystr)
        End If
    End Sub

    Private Sub MenuSaveSettingsOnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveSettingsOnExit.Click
        ' Flips the setting and mirrors it as the check mark on the clicked menu item.
        SaveSettingsOnExit = Not (SaveSettingsOnExit)
        sender.checked = SaveSettingsOnExit
    End Sub

    Private Sub MenuSaveDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveDefaults.Click
        SaveAppSettings(True)
    End Sub

    Private Sub MenuUserName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUserName.Click
        MsgBox("feature under development")
    End Sub


#End Region

#Region "Rating Table Stuff"

    Private Sub Button_ComputeRating_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ComputeRating.Click
        Dim swap As String
        ' Val turns non-numeric text into 0 for this comparison. Example: y1Min 6 and y1Max 2 are
        ' swapped so that the table runs upward from 2 to 6.
        If Val(TextBox_y1Max.Text) < Val(TextBox_y1Min.Text) Then   'make sure these are sensible min and max values
            swap = TextBox_y1Max.Text
            TextBox_y1Max.Text = TextBox_y1Min.Text
            TextBox_y1Min.Text = swap
        End If
        If Val(TextBox_y3Max.Text) < Val(TextBox_y3Min.Text) Then
            swap = TextBox_y3Max.Text
            TextBox_y3Max.Text = TextBox_y3Min.Text
            TextBox_y3Min.Text = swap
        End If

        ' Unless All Gates is chosen, at least one gate must be selected in the list before any
        ' work is done.
        If RadioButtonAllGates.Checked = False Then
            If ListBox_GatesToRate.SelectedItems.Count = 0 Then
                MsgBox("Choose the 'All Gates' option or select at least one gate in the list at left.")
                Exit Sub
            End If
        End If

        SizeRatingTable()
        ' The prompt threshold is the cell count. Example: 41 columns by 100 rows gives 4100
        ' cells, which asks first.
        If NColumns * NRows >= 4000 Then
            If MsgBox("This will be a large calculation.  Do you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If

        ' The progress bar is moved and resized to sit exactly over the compute button while
        ' ComputeRatingTable runs, then hidden again.
        ProgressBar1.Value = 0  'red bar to show where you are in the process
        ProgressBar1.Location = Button_ComputeRating.Location
        ProgressBar1.Size = Button_ComputeRating.Size
        ProgressBar1.Visible = True
        ComputeRatingTable()
        ProgressBar1.Visible = False
        DoEvents()

        'output the results
        MakeColumnHeadings()
        MakeRowHeadings()
        FormatRatingTable()

        ' The compute button is disabled and FlagRatingTableFresh is set; the edit handlers clear
        ' that flag again.
        Button_ComputeRating.Enabled = False
        Button_PrintRating.Enabled = True
        Button_ClipRating.Enabled = True
        FlagRatingTableFresh = True
    End Sub

    ''' <summary>
    ''' Empties the three visible boxes and the FullRatingTable text buffer together.
    ''' </summary>
    Private Sub ClearTable()
        'clear the rating table
        TextBox_ColumnLabels.Text = ""
        TextBox_RowLabels.Text = ""
        TextBox_RatingTable.Text = ""
        FullRatingTable = ""
    End Sub

    ''' <summary>
    ''' Empties the free-flow table's boxes and its FullFreeRatingTable buffer.
    ''' </summary>
    Private Sub ClearFreeRatingTable()
        'clear the rating table
        TextBox_FreeColumnLabels.Text = ""
        TextBox_FreeRowLabels.Text = ""
        TextBox_FreeRatingTable.Text = ""
        FullFreeRatingTable = ""
    End Sub

#End Region


#Region "RatGate Methods"
    Private Sub SizeRatingTable()
        ' The count includes both ends of the range, and the +0.5 absorbs rounding drift. Example:
        ' y1 from 2 to 6 in steps of 0.5 gives 8 + 0.5 = 8.5, Int makes it 8, and adding 1 gives 9
        ' columns. Unlike the Val calls in the compute handler, CDbl throws on non-numeric text.
        NColumns = 1 + Int((CDbl(TextBox_y1Max.Text) - CDbl(TextBox_y1Min.Text)) / CDbl(ComboBox_yIncrement.Text) + 0.5)
        NRows = 1 + Int((CDbl(TextBox_y3Max.Text) - CDbl(TextBox_y3Min.Text)) / CDbl(ComboBox_yIncrement.Text) + 0.5)
        ' The table shows gate openings scaled by LF or discharges scaled by QF, depending on
        ' RatingType.
        If RatingType = cGateOpenings Then
            ConversionFactor = LF
        Else
            ConversionFactor = QF
        End If
    End Sub

    Private Sub SizeFreeRatingTable()
        ' Same sizing rule as SizeRatingTable, but the row range and the row step come from the
        ' free table's own controls.
        NFreeColumns = 1 + Int((CDbl(TextBox_Freey1Max.Text) - CDbl(TextBox_Freey1Min.Text)) / CDbl(ComboBox_Freey1Increment.Text) + 0.5)
        NFreeRows = 1 + Int((CDbl(TextBox_FreeRowMax.Text) - CDbl(TextBox_FreeRowMin.Text)) / CDbl(ComboBox_FreeRowInc.Text) + 0.5)
        If FreeRatingType = cGateOpenings Then
            FreeRatingConversionFactor = LF
        Else
            FreeRatingConversionFactor = QF
        End If
    End Sub


    Private Sub MakeColumnHeadings()
        Dim str1, str2 As String, tmp As Single, i As Integer
        Dim mystr, scratchstr As String

        ' Estimates how many characters fit in the heading box from its width divided by the font
        ' size. Example: width 400 and font size 8.25 give 48.5 × 1.17 − 2, about 54.7.
        VisibleCharacters = (TextBox_ColumnLabels.Width / TextBox_ColumnLabels.Font.Size) * 1.17 - 2

        'define the number spaces in each column
        scratchstr = "0."
        For i = 1 To Len(ComboBox_yIncrement.Text) - 2
            scratchstr = scratchstr & "0"
        Next i
        str1 = Format(CSng(TextBox_y1Max.Text), scratchstr)
        ' Precision "1" gives whole numbers; otherwise the same length rule applies, so "0.001"
        ' gives "0.000".
        If ComboBox_Precision.Text = "1" Then
            datafmt = "0"
        Else
            datafmt = "0."
            For i = 1 To Len(ComboBox_Precision.Text) - 2
                datafmt = datafmt & "0"
            Next i
        End If

        str2 = Format(MaxData * ConversionFactor, datafmt)

        ' Each column is as wide as the longer of the largest heading and the largest scaled data
        ' value (MaxData), plus two spaces. Example: a 5-character heading and a 7-character value
        ' give width 9.
        FixedColumnWidth = Math.Max(Len(str1), Len(str2)) + 2

        For i = 0 To NColumns - 1
            tmp = CDbl(TextBox_y1Min.Text) + i * CDbl(ComboBox_yIncrement.Text)
            str1 = Format(tmp, scratchstr)             'x.xxx
            ' Each heading is right-aligned in its fixed-width field and appended to one long
            ' string that the scroll bar slides over.
            If Len(str1) < FixedColumnWidth Then str1 = Space(FixedColumnWidth - Len(str1)) & str1
            'added lead space to prevent "flashing" when moving the slider
            mystr = mystr & str1
        Next
        ColumnHeadingsText = mystr

        ' The scroll bar counts characters of the heading string, starting at 1, so its value
        ' works directly as the start position for Mid.
        HScrollBar1.Minimum = 1
        HScrollBar1.Maximum = Len(mystr)
        HScrollBar1.SmallChange = 1
        HScrollBar1.LargeChange = VisibleCharacters
        HScrollBar1.Value = 1
        ' Shows VisibleCharacters * 2 + 3 characters from the start of the headings.
        TextBox_ColumnLabels.Text = Mid(ColumnHeadingsText, 1, VisibleCharacters * 2 + 3)

    End Sub

    ''' <summary>
    ''' Mirrors MakeColumnHeadings for the free-flow table, using FreeMaxResult and the free
    ''' controls. datafmt is shared with the other table, so it holds whichever format was built
    ''' last.
    ''' </summary>
    Private Sub MakeFreeColumnHeadings()
        Dim str1, str2 As String, tmp As Single, i As Integer
        Dim mystr, scratchstr As String

        FreeVisibleCharacters = (TextBox_FreeColumnLabels.Width / TextBox_FreeColumnLabels.Font.Size) * 1.17 - 2

        'define the number spaces in each column
        scratchstr = "0."
        For i = 1 To Len(ComboBox_Freey1Increment.Text) - 2
            scratchstr = scratchstr & "0"
        Next i
        str1 = Format(CSng(TextBox_Freey1Max.Text), scratchstr)
        If ComboBox_FreePrecision.Text = "1" Then
            datafmt = "0"
        Else
            datafmt = "0."
            For i = 1 To Len(ComboBox_FreePrecision.Text) - 2
                datafmt = datafmt & "0"
            Next i
        End If

        str2 = Format(FreeMaxResult * FreeRatingConversionFactor, datafmt)

        FreeFixedColumnWidth = Math.Max(Len(str1), Len(str2)) + 2

        For i = 0 To NFreeColumns - 1
            tmp = CDbl(TextBox_Freey1Min.Text) + i * CDbl(ComboBox_Freey1Increment.Text)
            str1 = Format(tmp, scratchstr)             'x.xxx
            If Len(str1) < FreeFixedColumnWidth Then str1 = Space(FreeFixedColumnWidth - Len(str1)) & str1 'added lead space to prevent "flashing"
            'when moving the slider
            mystr = mystr & str1
        Next i
        FreeColumnHeadingsText = mystr

        HScrollBarFree.Minimum = 1
        HScrollBarFree.Maximum = Len(mystr)
        HScrollBarFree.SmallChange = 1
        HScrollBarFree.LargeChange = FreeVisibleCharacters
        HScrollBarFree.Value = 1
        TextBox_FreeColumnLabels.Text = Mid(FreeColumnHeadingsText, 1, FreeVisibleCharacters * 2 + 3)

    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, _
        ByVal e As ScrollEventArgs) Handles HScrollBar1.Scroll
        ' Slices the heading string at the scroll position, then ScrollRatingTable moves the table
        ' body to the same position.
        TextBox_ColumnLabels.Text = Mid(ColumnHeadingsText, HScrollBar1.Value, VisibleCharacters * 2 + 3)
        ScrollRatingTable()
    End Sub
#End Region

End Class
