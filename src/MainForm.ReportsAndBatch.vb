' Builds the two gate rating reports (RatingReport and FreeRatingReport), sends them to print
' preview or the clipboard, runs batch files of gate cases, and handles the controls that set up a
' rating. Each report walks a row-heading text and a table text in step, taking one line of each
' per row. The output uses '|'-separated columns or tab-separated fields depending on
' MenuExportTabs.Checked, and ExpandTabs then turns tabs into spaces for printing or space-padded
' copies. The format choice is held in both MenuExportTabs.Checked and ExportWithTabsSetting, and
' each handler here that changes one sets the other to match. Handlers that change a rating's
' inputs mark its table stale, disable print and copy, and re-enable the compute button.
Option Strict Off
Option Explicit On

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces each tab with spaces up to the next column that is a multiple of n, tracking the
    ''' column in Col and starting a new line's count at each line feed; all other characters are
    ''' copied as they are.
    ''' </summary>
    Private Function ExpandTabs(ByVal s As String, ByVal n As Integer) As String
        Dim ch As String
        Dim i As Integer
        Dim Col As Integer
        Dim result As String

        Do
            i = i + 1
            ch = Mid(s, i, 1)
            ' A tab always adds at least one space. With n = 8, a tab met at Col 3 adds 5 spaces
            ' and ends at Col 8, while a tab met at Col 8 adds a full 8 spaces and ends at Col 16.
            If ch = vbTab Then
                Do
                    Col = Col + 1
                    result = result & " "
                Loop Until Col Mod n = 0
            Else
                Col = Col + 1
                result = result & ch
            End If
            ' For a CrLf pair, the Cr and Lf still raise Col, but this reset leaves the next line
            ' starting from 0.
            If ch = vbLf Then Col = 0
        Loop Until i = Len(s)
        ExpandTabs = result
    End Function

    ''' <summary>
    ''' Re-lays out the picture boxes on TabPage2 each time the tab page changes size.
    ''' </summary>
    Private Sub TabPage2_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TabPage2.Resize

        SizeTab2PicBoxes()

    End Sub

    Private Sub Button_PrintRating_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_PrintRating.Click
        Dim s As String
        s = RatingReport()
        ' Tabs are always expanded for printing, whatever the export-tab setting. A width of 8
        ' matches the 8-dash "--------+" rule that RatingReport puts under its first column.
        s = ExpandTabs(s, 8)
        MyPrintDocument.Text = s
        MyPrintDocument.Font = New Font("Monospac821 BT", 8)
        PrintPreviewDialog1.Document = MyPrintDocument
        PrintPreviewDialog1.ShowDialog()
        ' Set only after the modal preview has closed, so it applies to later printing of
        ' MyPrintDocument rather than to the preview just shown.
        MyPrintDocument.PrintController = New System.Drawing.Printing.StandardPrintController
    End Sub

    Private Sub Button_ClipRating_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_ClipRating.Click
        Dim s As String
        s = RatingReport()
        ' ExportWithTabsSetting is kept equal to MenuExportTabs.Checked by the menu handlers
        ' below, so this choice agrees with the layout RatingReport used.
        If ExportWithTabsSetting = False Then
            s = ExpandTabs(s, 8)
        End If
        ' The True argument keeps the text on the clipboard after the application exits.
        Clipboard.SetDataObject(s, True)
    End Sub

    ''' <summary>
    ''' Assembles the submerged rating as one string: a title block chosen by RatingType, two header
    ''' lines, then one line per row formed from the next line of RowHeadingsText and the line at
    ''' the same position in FullRatingTable. The loop runs until RowHeadingsText is used up, so the
    ''' table is read only as far as there are row headings.
    ''' </summary>
    Private Function RatingReport() As String
        Dim i, LineBeg, CellBeg As Long
        Dim TableRow, TableEnd As Long
        Dim UnitsAbbrev As String
        Dim RatingInfo As String
        Dim UpstreamEndStr As String
        Dim RowIdExtract, TableRowExtract As String
        Dim TabStr As String

        ' In tab mode no '|' is written, and Tabbedstr below turns runs of spaces into single
        ' tabs.
        If MenuExportTabs.Checked Then
            TabStr = ""
        Else
            TabStr = "|"
        End If

        UnitsAbbrev = LengthUnitstr(LengthUnits)
        RatingInfo = "WinGate - CHECK STRUCTURE GATE RATING" & vbCrLf & vbCrLf
        RatingInfo = RatingInfo & "CHECK STRUCTURE NAME: " & ThisCheck.Name & vbCrLf & vbCrLf

        If RatingType = cTotalFlow Then
            ' Selecting every gate in the list is treated the same as the "all gates" radio
            ' button. For example, with 3 gates and 3 selected, the title reads "FOR 3 GATES".
            If RadioButtonAllGates.Checked = True Or ListBox_GatesToRate.SelectedItems.Count = ThisCheck.Gates.Count Then
                RatingInfo = RatingInfo & "     TOTAL DISCHARGE RATING FOR " & ThisCheck.Gates.Count & " GATE"
                If ThisCheck.Gates.Count > 1 Then RatingInfo = RatingInfo & "S"
                RatingInfo = RatingInfo & " -- " & FlowUnitstr(FlowUnits) & vbCrLf & vbCrLf
            Else
                RatingInfo = RatingInfo & "     DISCHARGE RATING FOR SELECTED GATES -- " & FlowUnitstr(FlowUnits) & vbCrLf
                RatingInfo = RatingInfo & "     Included Gates = {" & GatesToRate & "}" & vbCrLf & vbCrLf
            End If
            RatingInfo = RatingInfo & "Gate setting = " & TrimmedFormat(Rating_Gate * LF, "####0.000") & " " & UnitsAbbrev & vbCrLf & vbCrLf
        ElseIf RatingType = cGateOpenings Then
            RatingInfo = RatingInfo & "     GATE OPENINGS -- " & UnitsAbbrev & vbCrLf & vbCrLf
            RatingInfo = RatingInfo & "Total number of gates in check structure = " & ThisCheck.Gates.Count & vbCrLf

            If RadioButtonAllGates.Checked = False And Not ListBox_GatesToRate.SelectedItems.Count = ThisCheck.Gates.Count Then
                RatingInfo = RatingInfo & "Only the following gates are open: {" & GatesToRate & "}" & vbCrLf & vbCrLf
            End If
            RatingInfo = RatingInfo & "Total discharge = " & TrimmedFormat(Rating_Q * QF, "####0.000") & " " & FlowUnitstr(FlowUnits) & vbCrLf & vbCrLf
        End If

        ' The first header line ends in an arrow pointing across the depth columns. The next line
        ' starts with the y3 label, so the row-heading column has a two-line caption.
        RatingInfo = RatingInfo & vbTab & TabStr & " Upstream depth, y1, " & UnitsAbbrev & " ----------->" & vbCrLf
        UpstreamEndStr = "y3, " & UnitsAbbrev

        RatingInfo = RatingInfo & UpstreamEndStr
        ' In '|' mode, tab, '|' and headings are followed by a rule of 8 dashes, a '+' at the
        ' column of the '|', and one dash per heading character. In tab mode the headings follow
        ' the y3 label directly, and they are separated from it only if the heading text starts
        ' with a space, which Tabbedstr turns into a leading tab.
        If MenuExportTabs.Checked = False Then
            RatingInfo = RatingInfo & vbTab & TabStr & Tabbedstr(ColumnHeadingsText) & vbCrLf
            RatingInfo = RatingInfo & "--------+"
            For i = 1 To Len(ColumnHeadingsText)
                RatingInfo = RatingInfo & "-"
            Next
        Else
            RatingInfo = RatingInfo & TabStr & Tabbedstr(ColumnHeadingsText)
        End If

        LineBeg = 0
        CellBeg = 0
        TableRow = 0
        TableEnd = 0

        '***************************** LOOP THROUGH ROWS
        Do

            ' LineBeg is left on the last character of the previous line break, so adding 1 moves
            ' it to the first character of the next line.
            LineBeg = LineBeg + 1
            Do
                CellBeg = CellBeg + 1
                ' Widens the slice one character at a time until it holds a CrLf or reaches the
                ' end of the text. CellBeg is not reset between rows, so its first step lands on
                ' LineBeg again.
                RowIdExtract = Mid(RowHeadingsText, LineBeg, CellBeg - LineBeg + 1)
            Loop Until InStr(RowIdExtract, vbCrLf) > 0 Or CellBeg = Len(RowHeadingsText)

            If CellBeg = Len(RowHeadingsText) Then
                RowIdExtract = Mid(RowHeadingsText, LineBeg, CellBeg - LineBeg + 1)
            Else
                ' Drops the 2-character CrLf. For "1.0" & vbCrLf & "2.0": first pass LineBeg=1,
                ' CellBeg=5, giving Mid(s,1,3)="1.0" and LineBeg=5; second pass LineBeg=6 and
                ' CellBeg reaches 8=Len, giving "2.0" and ending the loop.
                RowIdExtract = Mid(RowHeadingsText, LineBeg, CellBeg - LineBeg - 2 + 1)
            End If

            LineBeg = CellBeg
            RatingInfo = RatingInfo & vbCrLf & RowIdExtract
            If MenuExportTabs.Checked = False Then RatingInfo = RatingInfo & vbTab

            '--------------------------------rows to copy come from table (TR)
            TableRow = TableRow + 1
            ' The same line-slicing as above, applied to FullRatingTable with TableRow and
            ' TableEnd, keeps the table line paired with the row heading just taken.
            Do
                TableEnd = TableEnd + 1
                TableRowExtract = Mid(FullRatingTable, TableRow, TableEnd - TableRow + 1)
            Loop Until InStr(TableRowExtract, vbCrLf) > 0 Or TableEnd = Len(FullRatingTable)

            If TableEnd = Len(FullRatingTable) Then
                TableRowExtract = Mid(FullRatingTable, TableRow, TableEnd - TableRow + 1)
            Else
                TableRowExtract = Mid(FullRatingTable, TableRow, TableEnd - TableRow - 2 + 1)
            End If
            TableRow = TableEnd

            ' In '|' mode a row heading such as "1.50" is followed by a tab and '|'. After
            ' ExpandTabs(…, 8) the tab pads to column 8, so the '|' sits at column 9, under the
            ' '+' of the rule.
            RatingInfo = RatingInfo & TabStr & Tabbedstr(TableRowExtract)

        Loop Until LineBeg = Len(RowHeadingsText)

        RatingInfo = RatingInfo & vbCrLf & vbCrLf & "* Energy correction model: "
        RatingInfo = RatingInfo & vbCrLf & vbCrLf

        RatingReport = RatingInfo

    End Function

    ''' <summary>
    ''' Builds the free-flow rating the same way as RatingReport, but from FreeRowHeadingsText,
    ''' FullFreeRatingTable, FreeRatingType and the free-flow gate selection, and without the
    ''' closing energy-correction line.
    ''' </summary>
    Private Function FreeRatingReport() As String
        Dim i, LineBeg, CellBeg As Long
        Dim TableRow, TableEnd As Long
        Dim UnitsAbbrev As String
        Dim RatingInfo As String
        Dim UpstreamEndStr As String
        Dim RowIdExtract, TableRowExtract As String
        Dim TabStr, variablestr, variablestr2 As String

        ' The leading space before "Upstream depth" is written only in '|' mode, where it
        ' separates the label from the '|'.
        If MenuExportTabs.Checked Then
            TabStr = ""
            UpstreamEndStr = "Upstream depth, y1, "
        Else
            TabStr = "|"
            UpstreamEndStr = " Upstream depth, y1, "
        End If

        UnitsAbbrev = LengthUnitstr(LengthUnits)
        RatingInfo = "WinGate - CHECK STRUCTURE GATE RATING - FREE FLOW" & vbCrLf & vbCrLf
        RatingInfo = RatingInfo & "CHECK STRUCTURE NAME: " & ThisCheck.Name & vbCrLf & vbCrLf

        If FreeRatingType = cTotalFlow Then
            If RadioButton_FreeAllGates.Checked = True Or ListBox_FreeGatesToRate.SelectedItems.Count = ThisCheck.Gates.Count Then
                RatingInfo = RatingInfo & "     TOTAL DISCHARGE RATING FOR " & ThisCheck.Gates.Count & " GATE"
                If ThisCheck.Gates.Count > 1 Then RatingInfo = RatingInfo & "S"
                RatingInfo = RatingInfo & " -- " & FlowUnitstr(FlowUnits) & vbCrLf & vbCrLf
            Else
                RatingInfo = RatingInfo & "     DISCHARGE RATING FOR SELECTED GATES -- " & FlowUnitstr(FlowUnits) & vbCrLf
                RatingInfo = RatingInfo & "     Included Gates = {" & FreeGatesToRate & "}" & vbCrLf & vbCrLf
            End If
            variablestr = "gate"
            variablestr2 = UnitsAbbrev
        ElseIf FreeRatingType = cGateOpenings Then
            RatingInfo = RatingInfo & "     GATE OPENINGS -- " & UnitsAbbrev & vbCrLf & vbCrLf
            RatingInfo = RatingInfo & "Total number of gates in check structure = " & ThisCheck.Gates.Count & vbCrLf

            If RadioButton_FreeAllGates.Checked = False And Not ListBox_FreeGatesToRate.SelectedItems.Count = ThisCheck.Gates.Count Then
                RatingInfo = RatingInfo & "Only the following gates are open: {" & FreeGatesToRate & "}" & vbCrLf & vbCrLf
            End If
            variablestr = "Q"
            variablestr2 = FlowAbbrev(FlowUnits)
        End If

        ' variablestr and variablestr2 form the two-line caption of the first column: "gate" over
        ' the length units when discharges are rated, and "Q" over the flow abbreviation when gate
        ' openings are rated. Neither is set if FreeRatingType matches neither constant.
        RatingInfo = RatingInfo & variablestr & vbTab & TabStr & UpstreamEndStr & UnitsAbbrev & " ----------->" & vbCrLf
        RatingInfo = RatingInfo & variablestr2

        If MenuExportTabs.Checked = False Then
            RatingInfo = RatingInfo & vbTab & TabStr & Tabbedstr(FreeColumnHeadingsText) & vbCrLf
            RatingInfo = RatingInfo & "--------+"
            For i = 1 To Len(FreeColumnHeadingsText)
                RatingInfo = RatingInfo & "-"
            Next
        Else
            RatingInfo = RatingInfo & TabStr & Tabbedstr(FreeColumnHeadingsText)
        End If

        LineBeg = 0
        CellBeg = 0
        TableRow = 0
        TableEnd = 0

        '***************************** LOOP THROUGH ROWS
        Do

            LineBeg = LineBeg + 1
            Do
                CellBeg = CellBeg + 1
                RowIdExtract = Mid(FreeRowHeadingsText, LineBeg, CellBeg - LineBeg + 1)
            Loop Until InStr(RowIdExtract, vbCrLf) > 0 Or CellBeg = Len(FreeRowHeadingsText)

            If CellBeg = Len(FreeRowHeadingsText) Then
                RowIdExtract = Mid(FreeRowHeadingsText, LineBeg, CellBeg - LineBeg + 1)
            Else
                RowIdExtract = Mid(FreeRowHeadingsText, LineBeg, CellBeg - LineBeg - 2 + 1)
            End If

            LineBeg = CellBeg
            RatingInfo = RatingInfo & vbCrLf & RowIdExtract
            If MenuExportTabs.Checked = False Then RatingInfo = RatingInfo & vbTab

            '--------------------------------rows to copy come from table (TR)
            TableRow = TableRow + 1
            Do
                TableEnd = TableEnd + 1
                TableRowExtract = Mid(FullFreeRatingTable, TableRow, TableEnd - TableRow + 1)
            Loop Until InStr(TableRowExtract, vbCrLf) > 0 Or TableEnd = Len(FullFreeRatingTable)

            If TableEnd = Len(FullFreeRatingTable) Then
                TableRowExtract = Mid(FullFreeRatingTable, TableRow, TableEnd - TableRow + 1)
            Else
                TableRowExtract = Mid(FullFreeRatingTable, TableRow, TableEnd - TableRow - 2 + 1)
            End If
            TableRow = TableEnd

            RatingInfo = RatingInfo & TabStr & Tabbedstr(TableRowExtract)

        Loop Until LineBeg = Len(FreeRowHeadingsText)

        RatingInfo = RatingInfo & vbCrLf & vbCrLf
        FreeRatingReport = RatingInfo

    End Function

    ''' <summary>
    ''' Page setup works on the same MyPrintDocument that Button_PrintRating_Click previews, so the
    ''' chosen settings carry over to later printing.
    ''' </summary>
    Private Sub MenuPrintSetup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuPrintSetup.Click
        PageSetupDialog1.Document = MyPrintDocument
        PageSetupDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes ThisCheck out as a batch (.bgt) file. The overwrite prompt is turned off only while
    ''' the dialog is shown.
    ''' </summary>
    Private Sub MenuItem_BatchExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem_BatchExport.Click
        Dim df As String
        SaveFileDialog1.DefaultExt = ".bgt"
        SaveFileDialog1.OverwritePrompt = False
        SaveFileDialog1.Filter = "Batch radial gate files(*.bgt)|*.bgt|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        ' The first export proposes the current file's name with a .bgt extension; later exports
        ' propose the last file written.
        If ExportFilename = "" Then
            SaveFileDialog1.FileName = NoExtensionName(ThisFilename) & ".bgt"
        Else
            SaveFileDialog1.FileName = ExportFilename
        End If
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SaveFileDialog1.OverwritePrompt = True
            df = SaveFileDialog1.FileName
            ' ExportFilename is remembered only when ExportInBatchFormat returns True.
            If ThisCheck.ExportInBatchFormat(df) Then

                ExportFilename = df
            End If
        End If
        SaveFileDialog1.OverwritePrompt = True
    End Sub

    ''' <summary>
    ''' Runs each case in a chosen .bgt file through a new CheckStructureClass instance, not through
    ''' ThisCheck, and passes each result to BatchOutput with the chosen output name. The loaded
    ''' structure is therefore not used in the run.
    ''' </summary>
    Private Sub MenuItem_ProcessBatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem_ProcessBatch.Click
        Dim CheckHydraulicsTemplate As New CheckStructureClass
        Dim flagHide As Boolean
        Dim AngOrHt, ReadNameStr, WriteNameStr As String
        Dim filenum, ii As Integer
        Dim ComputedArcAngle As Single
        Dim SaveLengthUnits, SaveFlowUnits, SaveTemperatureUnits As Integer
        Dim SaveLF, SaveQF As Single
        Dim BatchProgressMessage As String

        ' The unit selections and the LF and QF factors are saved here and written back after the
        ' loop, so any values the batch run leaves in them are undone.
        SaveLengthUnits = LengthUnits
        SaveFlowUnits = FlowUnits
        SaveTemperatureUnits = TemperatureUnits
        SaveLF = LF
        SaveQF = QF

        OpenFileDialog1.DefaultExt = ".bgt"
        OpenFileDialog1.Filter = "Batch radial gate files(*.bgt)|*.bgt|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ReadNameStr = OpenFileDialog1.FileName
        Else
            Exit Sub
        End If

        SaveFileDialog1.DefaultExt = ".txt"
        SaveFileDialog1.OverwritePrompt = False
        SaveFileDialog1.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
        SaveFileDialog1.FileName = NoExtensionName(ReadNameStr) & ".txt"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            WriteNameStr = SaveFileDialog1.FileName
        Else
            Exit Sub
        End If
        SaveFileDialog1.OverwritePrompt = True

        ' The same file handle stays open for the header scan and for every ImportOneRun call,
        ' which continue reading from where the previous read stopped.
        filenum = FreeFile()
        FileOpen(filenum, ReadNameStr, OpenMode.Input)

        ' Skips header lines up to a line starting with 35 '=' characters. If the file ends first,
        ' it is closed and nothing is computed or written.
        Do
            If EOF(filenum) Then
                FileClose(filenum)
                Exit Sub
            End If
            AngOrHt = LineInput(filenum)
        Loop Until Mid(AngOrHt, 1, 35) = "==================================="

        ' The tab control is hidden while the batch runs, and flagHide records whether to show it
        ' again afterwards.
        If TabControl1.Visible Then
            flagHide = True
            TabControl1.Visible = False
        End If
        Label_BatchProgress.Text = ""
        Label_BatchProgress.Visible = True
        DoEvents()

        ' Loops until ImportOneRun returns False. ii counts the cases for the progress label and
        ' the final message.
        Do While CheckHydraulicsTemplate.ImportOneRun(filenum)

            ii = ii + 1
            ' ComputeGatesSubmerged2011 and then SubmergedFlow2011 are called in that order for
            ' each case. Both return values go into ComputedArcAngle, and neither is read.
            ComputedArcAngle = CheckHydraulicsTemplate.ComputeGatesSubmerged2011

            ComputedArcAngle = CheckHydraulicsTemplate.SubmergedFlow2011

            CheckHydraulicsTemplate.BatchOutput(WriteNameStr)
            Label_BatchProgress.Text = "Computed " & ii & " cases"

            DoEvents()
        Loop

        DoEvents()
        Label_BatchProgress.Visible = False
        If flagHide Then TabControl1.Visible = True

        LengthUnits = SaveLengthUnits
        FlowUnits = SaveFlowUnits
        TemperatureUnits = SaveTemperatureUnits
        LF = SaveLF
        QF = SaveQF

        ' The input file is closed here after the last case; the output file is named to
        ' BatchOutput on each call rather than opened here.
        FileClose(filenum)
        BatchProgressMessage = "Batch processing of " & ii & " cases completed."

        MsgBox(BatchProgressMessage)

    End Sub

    ''' <summary>
    ''' Works out the gate leaf arc angle from the radius, the trunnion pin height and a gate height
    ''' asked of the user, then writes the angle and height back to their text boxes.
    ''' </summary>
    Private Sub ButtonComputeArc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonComputeArc.Click
        Dim FoundSolution As Boolean
        Dim msg1, InputDataStr As String
        Dim r, Side1LeverHt, Side1LeverAngle, GateHeight As Single

        r = Val(TextBox_Radius.Text)
        Side1LeverHt = Val(TextBox_TrunnionHeight.Text)
        ' Val reads empty or non-numeric text as 0, so either field left blank stops the
        ' computation here.
        If r = 0 Or Side1LeverHt = 0 Then
            MsgBox("Gate radius and trunnion pin height must be greater than zero to compute gate leaf arc angle.  Please enter valid data and try again.")
            Exit Sub
        End If

        ' Asks again until a positive height is given; Val reads a non-numeric reply as 0. An empty
        ' reply, which is also what Cancel returns, ends the loop with GateHeight still 0. The
        ' angle is then skipped and both boxes are set to 0.00.
        Do
            InputDataStr = "To compute gate leaf arc knowing the height of the gate, verify the following: " & vbLf & _
            vbLf & "gate radius  = " & TextBox_Radius.Text & " " & LengthUnitstr(LengthUnits) & _
            "     trunnion height = " & TextBox_TrunnionHeight.Text & " " & LengthUnitstr(LengthUnits) & _
            vbLf & vbLf & "Please enter the gate height when fully lowered:"
            msg1 = InputBox(InputDataStr, "Compute Gate Leaf Arc", TextBox_GateHeight.Text)
            If msg1 <> "" Then
                GateHeight = Val(msg1)
                If GateHeight > 0 Then FoundSolution = True
            Else
                FoundSolution = True
            End If
        Loop Until FoundSolution

        ' A height at or above the diameter 2r, or above the top of the radius swung from the
        ' trunnion, is rejected before Asin is reached.
        If GateHeight >= 2 * r Or GateHeight > Side1LeverHt + r Then
            MsgBox("The specified gate height is too high (not physically possible).")
            Exit Sub
        End If

        DoEvents()

        If GateHeight > 0 Then
            ' The angle is the sum of the arc from the pin level down to the sill and from the pin
            ' level up to the gate top. For r=10, pin height 5 and gate height 8: Asin(0.5)=30°
            ' plus Asin(0.3)≈17.46°, so about 47.46°.
            Side1LeverAngle = Math.Asin(Side1LeverHt / r) + Math.Asin((GateHeight - Side1LeverHt) / r)
            Side1LeverAngle = Side1LeverAngle * 180 / Math.PI
        End If

        RedrawStructureNeeded = True
        RedrawProfileNeeded = True
        TextBox_GateArc.Text = TrimmedFormat(Side1LeverAngle, "##0.00")
        TextBox_GateHeight.Text = TrimmedFormat(GateHeight, "##0.00")

        ' Passes the new values on through GateDims_Validated with this click's sender and event
        ' arguments.
        GateDims_Validated(sender, e)

    End Sub

    ''' <summary>
    ''' Draws on PictureBox1 using the three current flags, while ButtonRedraw below always draws
    ''' every part on PictureBox_Check and also redraws the gate profile.
    ''' </summary>
    Private Sub Button_RedrawStructure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_RedrawStructure.Click
        RedrawStructureNeeded = True
        ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
    End Sub

    Private Sub ButtonRedraw_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonRedraw.Click

        RedrawStructureNeeded = True
        RedrawProfileNeeded = True

        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
        DrawGateProfile()
    End Sub

    ''' <summary>
    ''' Keeps ExportWithTabsSetting equal to the menu check, because the reports read the check and
    ''' Button_ClipRating_Click reads the setting.
    ''' </summary>
    Private Sub MenuExportTabs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuExportTabs.Click
        MenuExportTabs.Checked = Not MenuExportTabs.Checked
        ExportWithTabsSetting = MenuExportTabs.Checked
    End Sub

    ''' <summary>
    ''' In tab mode, each run of spaces becomes one tab placed before the next non-space character,
    ''' and trailing spaces are dropped. "  1.2   3.4 " becomes tab, "1.2", tab, "3.4". When the
    ''' menu is unchecked, the text is returned unchanged.
    ''' </summary>
    Private Function Tabbedstr(ByVal str As String) As String
        Dim ii As Long
        Dim flagAlreadyFoundSpace As Boolean
        Dim ch As String
        Dim TabStr As String

        If MenuExportTabs.Checked Then
            For ii = 1 To Len(str)
                ch = Mid(str, ii, 1)
                If ch = " " Then
                    flagAlreadyFoundSpace = True
                Else
                    If flagAlreadyFoundSpace Then TabStr = TabStr & vbTab
                    TabStr = TabStr & ch
                    flagAlreadyFoundSpace = False
                End If
            Next
            Tabbedstr = TabStr
        Else
            Tabbedstr = str
        End If

    End Function

    ''' <summary>
    ''' The setting is changed before the report is built because the report reads
    ''' MenuExportTabs.Checked. The change also remains for later copies and prints.
    ''' </summary>
    Private Sub MenuCopySpaces_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuCopySpaces.Click
        ExportWithTabsSetting = False
        MenuExportTabs.Checked = ExportWithTabsSetting

        Dim s As String
        ' With TabPage5 selected the free-flow report is copied; with any other tab selected the
        ' submerged report is copied.
        If TabControl1.SelectedTab Is TabPage5 Then s = FreeRatingReport() Else s = RatingReport()
        s = ExpandTabs(s, 8)
        Clipboard.SetDataObject(s, True)

    End Sub

    ''' <summary>
    ''' Tabs are left in the text, giving one tab-separated field per column for pasting elsewhere.
    ''' </summary>
    Private Sub MenuCopyTabs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuCopyTabs.Click
        ExportWithTabsSetting = True
        MenuExportTabs.Checked = ExportWithTabsSetting

        Dim s As String
        If TabControl1.SelectedTab Is TabPage5 Then s = FreeRatingReport() Else s = RatingReport()
        Clipboard.SetDataObject(s, True)

    End Sub

    ''' <summary>
    ''' A gate type change marks the file as changed and both drawings as needing a redraw.
    ''' </summary>
    Private Sub ComboBox_GateType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox_GateType.SelectedIndexChanged
        FileNeedsSaved = True
        RedrawStructureNeeded = True
        RedrawProfileNeeded = True
        ' Gate dimensions are stored, shown again and the profile redrawn only while
        ' RunGateTypeChangeEvent is True; the structure drawing below runs either way.
        If RunGateTypeChangeEvent Then
            StoreGateDims()
            ShowGateDims()
            DrawGateProfile()
        End If

        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)

    End Sub

    ''' <summary>
    ''' A checked "all gates" button disables the gate list. Either change makes the current table
    ''' stale, so it is cleared and cannot be printed or copied.
    ''' </summary>
    Private Sub RadioButtonAllGates_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonAllGates.CheckedChanged
        ListBox_GatesToRate.Enabled = Not RadioButtonAllGates.Checked
        RateAllGates = RadioButtonAllGates.Checked
        FlagRatingTableFresh = False
        Button_PrintRating.Enabled = False
        Button_ClipRating.Enabled = False
        Button_ComputeRating.Enabled = True
        ClearTable()

    End Sub

    ''' <summary>
    ''' Rebuilds GatesToRate from the list selection. Unless SettingRatingSelectionList is True, it
    ''' also sets IncludeInRating so that exactly the selected gates are included.
    ''' </summary>
    Private Sub ListBox_GatesToRate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListBox_GatesToRate.SelectedIndexChanged
        Dim gg As RadialGateClass
        Dim j As Integer

        FlagRatingTableFresh = False
        Button_PrintRating.Enabled = False
        Button_ClipRating.Enabled = False
        Button_ComputeRating.Enabled = True

        'Clear Results table
        ClearTable()

        'set all gate, include rating to false
        If Not SettingRatingSelectionList Then
            ' Every gate is cleared first so gates no longer selected drop out. List index j is
            ' used directly as the index into ThisCheck.Gates.
            For Each gg In ThisCheck.Gates
                gg.IncludeInRating = False
            Next
        End If

        'set GatesToRate string
        GatesToRate = ""
        For Each j In ListBox_GatesToRate.SelectedIndices
            ' + binds tighter than &, so 1 + j is a number before it is joined, turning 0-based
            ' indices into 1-based gate numbers.
            GatesToRate = GatesToRate & "#" & 1 + j & ", "
            If Not SettingRatingSelectionList Then ThisCheck.Gates(j).IncludeInRating = True
        Next
        ' Removes the trailing ", ". Indices 0 and 2 give "#1, #3, " and then "#1, #3"; an empty
        ' selection leaves "".
        If Len(GatesToRate) > 2 Then GatesToRate = Mid(GatesToRate, 1, Len(GatesToRate) - 2)

    End Sub

    Private Sub UnitsLabelQ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UnitsLabelQ.TextChanged
        UnitsLabelQ2.Text = UnitsLabelQ.Text    'keep "Q = " common with duplicate gate
    End Sub

    ''' <summary>
    ''' Copies every edit to TextBox_Q. The copy goes only from the duplicate box to the main box.
    ''' </summary>
    Private Sub TextBox_Q_Duplicate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_Q_Duplicate.TextChanged
        TextBox_Q.Text = TextBox_Q_Duplicate.Text
    End Sub

    Private Sub TextBox_w_Duplicate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_w_Duplicate.TextChanged
        TextBox_w.Text = TextBox_w_Duplicate.Text
    End Sub

    ''' <summary>
    ''' Leaving either duplicate box stores the gate dimensions, after its TextChanged handler has
    ''' already copied the text to the main box.
    ''' </summary>
    Private Sub TextBox_w_Duplicate_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_w_Duplicate.LostFocus
        StoreGateDims()
    End Sub

    Private Sub TextBox_Q_Duplicate_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_Q_Duplicate.LostFocus
        StoreGateDims()
    End Sub

    ''' <summary>
    ''' Runs on RadioButton_ComputeFlow's CheckedChanged but branches on
    ''' RadioButton_ComputeGate.Checked. It relabels the page for rating gate openings at a fixed
    ''' total flow or discharges at a fixed gate opening.
    ''' </summary>
    Private Sub ChooseRatingType(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton_ComputeFlow.CheckedChanged

        If RadioButton_ComputeGate.Checked Then
            RatingType = cGateOpenings
            LabelFixedVarUnits.Text = FlowAbbrev(FlowUnits) & " (total)"
            Button_ComputeRating.Text = "Compute Gate Settings..."
            LabelPrecisionUnits.Text = UnitsLabelMaster.Text
            TextBox_PageValue.Text = Rating_Q * QF
            ' A zero Rating_Q is replaced by the structure's total set flow. This changes the
            ' stored value, not only what is shown.
            If Rating_Q = 0 And ThisCheck.Gates.Count > 0 Then
                Rating_Q = ThisCheck.TotalSetQ
                TextBox_PageValue.Text = Rating_Q * QF
            End If

            ComboBox_Precision.Text = GateOpeningPrecision
            LabelRatingType.Text = "At discharge ="
        Else
            RatingType = cTotalFlow
            LabelFixedVarUnits.Text = UnitsLabelMaster.Text
            Button_ComputeRating.Text = "Compute Total Discharges..."
            LabelPrecisionUnits.Text = FlowAbbrev(FlowUnits)
            TextBox_PageValue.Text = Rating_Gate * LF
            ' A zero Rating_Gate is only displayed as the first gate's opening; Rating_Gate itself
            ' stays 0.
            If Rating_Gate = 0 And ThisCheck.Gates.Count > 0 Then
                TextBox_PageValue.Text = ThisCheck.Gates(0).GateOpening * LF
            End If

            ComboBox_Precision.Text = FlowPrecision
            LabelRatingType.Text = "At gate opening ="
        End If

        FlagRatingTableFresh = False
        Button_PrintRating.Enabled = False
        Button_ClipRating.Enabled = False
        Button_ComputeRating.Enabled = True

    End Sub

    Private Sub ChooseFreeRatingType(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton_FreeComputeFlow.CheckedChanged

        ' When gate openings are rated, the rows are flow rates, so the row bounds are scaled by
        ' QF. When discharges are rated, the rows are gate openings scaled by LF. The row
        ' increment is shown without scaling in both cases.
        If RadioButton_FreeComputeGate.Checked Then
            FreeRatingType = cGateOpenings
            Button_FreeComputeRating.Text = "Compute Gate Settings..."
            LabelFreePrecisionUnits.Text = UnitsLabelMaster.Text
            LabelFreeDepthIncUnits.Text = UnitsLabelMaster.Text
            ComboBox_FreePrecision.Text = CStr(FreeGateOpeningPrecision)
            ComboBox_FreeRowInc.Text = CStr(FreeFlow_increment)
            TextBox_FreeRowMax.Text = CStr(FreeFlow_max * QF)
            TextBox_FreeRowMin.Text = CStr(FreeFlow_min * QF)
            Label_FreeRows1.Text = "Flow"
            Label_FreeRows2.Text = "Rate"
            Label_FreeRows3.Text = "(" & UnitsLabelQ.Text & ")"
        Else
            FreeRatingType = cTotalFlow
            Button_FreeComputeRating.Text = "Compute Total Discharges..."
            LabelFreePrecisionUnits.Text = FlowAbbrev(FlowUnits)
            LabelFreeDepthIncUnits.Text = UnitsLabelMaster.Text
            ComboBox_FreePrecision.Text = CStr(FreeFlowPrecision)
            ComboBox_FreeRowInc.Text = CStr(FreeGate_increment)
            TextBox_FreeRowMax.Text = CStr(FreeGate_max * LF)
            TextBox_FreeRowMin.Text = CStr(FreeGate_min * LF)
            Label_FreeRows1.Text = "Gate"
            Label_FreeRows2.Text = "Opening"
            Label_FreeRows3.Text = UnitsLabel19.Text
        End If
        FlagFreeRatingTableFresh = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False
        Button_FreeComputeRating.Enabled = True

    End Sub

    ''' <summary>
    ''' The free-flow counterpart of RadioButtonAllGates_CheckedChanged: it marks the free-flow
    ''' table stale and clears it.
    ''' </summary>
    Private Sub RadioButton_FreeAllGates_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton_FreeAllGates.CheckedChanged
        ListBox_FreeGatesToRate.Enabled = Not RadioButton_FreeAllGates.Checked
        FreeRateAllGates = RadioButton_FreeAllGates.Checked
        FlagFreeRatingTableFresh = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False
        Button_FreeComputeRating.Enabled = True
        ClearFreeRatingTable()

    End Sub

End Class
