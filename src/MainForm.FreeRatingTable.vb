' Builds the free-flow rating table on the main form: it handles the range, increment, precision
' and gate-selection inputs, computes the table against ThisCheck, and serves the result to the
' scrolling text boxes, the clipboard and print preview. Each input handler writes its value into
' RGate and marks the table stale by clearing FlagFreeRatingTableFresh, disabling print and copy
' and enabling compute. The compute button puts the ranges in order, sizes and fills
' FreeRatingTableData, then builds headings and formatted text. Filling the table overwrites gate
' openings, SetQ and upstream depth on ThisCheck and puts them back at the end.
Option Strict Off
Option Explicit On

Imports WinGate.RGate
Imports System.Math
Imports Microsoft.Win32
Imports Vb = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub ListBox_FreeGatesToRate_SelectedIndexChanged(ByVal sender As Object, ByVal e As _
    System.EventArgs) Handles ListBox_FreeGatesToRate.SelectedIndexChanged
        Dim GateIndex As Integer

        ' Any change of gate selection invalidates the computed table, so it is cleared and must
        ' be recomputed before it can be printed or copied.
        FlagFreeRatingTableFresh = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False
        Button_FreeComputeRating.Enabled = True
        ClearFreeRatingTable()

        ' When SettingRatingSelectionList is True the IncludeInRating flags are left as they are
        ' and only the label string below is rebuilt.
        If Not SettingRatingSelectionList Then
            For Each RG As RadialGateClass In RGate.ThisCheck.Gates
                RG.IncludeInRating = False
            Next
        End If

        RGate.FreeGatesToRate = ""
        ' Builds one-based gate labels; selecting indices 0 and 2 gives "#1, #3, ", which the trim
        ' below turns into "#1, #3".
        For Each GateIndex In ListBox_FreeGatesToRate.SelectedIndices
            RGate.FreeGatesToRate = RGate.FreeGatesToRate & "#" & CStr(GateIndex + 1) & ", "
            If Not SettingRatingSelectionList Then
                RGate.ThisCheck.Gates(GateIndex).IncludeInRating = True
            End If
        Next

        ' Removes the trailing ", " separator; with nothing selected the string stays empty and is
        ' not trimmed.
        If Len(RGate.FreeGatesToRate) > 2 Then
            RGate.FreeGatesToRate = VB.Mid(RGate.FreeGatesToRate, 1, Len(RGate.FreeGatesToRate) - 2)
        End If

    End Sub

    Private Sub FreeRowRange_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    TextBox_FreeRowMax.TextChanged, _
    TextBox_FreeRowMin.TextChanged

        ' The row text boxes hold total flows when the rating type is cGateOpenings, and gate
        ' openings otherwise. The value is stored divided by QF or LF to match. VB.Val turns
        ' non-numeric text into 0.
        If RGate.FreeRatingType = cGateOpenings Then
            Select Case sender.Name
                Case "TextBox_FreeRowMin"
                    RGate.FreeFlow_min = VB.Val(sender.Text) / QF
                Case "TextBox_FreeRowMax"
                    RGate.FreeFlow_max = VB.Val(sender.Text) / QF
            End Select
        Else
            Select Case sender.Name
                Case "TextBox_FreeRowMin"
                    RGate.FreeGate_min = VB.Val(sender.Text) / LF
                Case "TextBox_FreeRowMax"
                    RGate.FreeGate_max = VB.Val(sender.Text) / LF
            End Select
        End If
        FlagFreeRatingTableFresh = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False
        Button_FreeComputeRating.Enabled = True
    End Sub

    ''' <summary>
    ''' The row increment is stored as typed, without the QF or LF division used for the row limits;
    ''' the compute loop reads the combo text directly in any case.
    ''' </summary>
    Private Sub ComboBox_FreeRowInc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    ComboBox_FreeRowInc.SelectedIndexChanged
        RGate.FileNeedsSaved = True
        If RGate.FreeRatingType = cGateOpenings Then
            RGate.FreeFlow_increment = VB.Val(ComboBox_FreeRowInc.Text)
        Else
            RGate.FreeGate_increment = VB.Val(ComboBox_FreeRowInc.Text)
        End If
        FlagFreeRatingTableFresh = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False
        Button_FreeComputeRating.Enabled = True
    End Sub

    ''' <summary>
    ''' Upstream depth (y1) limits are stored divided by LF, whichever rating type is active.
    ''' </summary>
    Private Sub TextBoxes_Freey1Range_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    TextBox_Freey1Min.TextChanged, _
    TextBox_Freey1Max.TextChanged
        Select Case sender.Name
            Case "TextBox_Freey1Min"
                RGate.Freey1_min = VB.Val(sender.Text) / LF
            Case "TextBox_Freey1Max"
                RGate.Freey1_max = VB.Val(sender.Text) / LF
        End Select
        FlagFreeRatingTableFresh = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False
        Button_FreeComputeRating.Enabled = True
    End Sub

    Private Sub ComboBox_Freey1Increment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    ComboBox_Freey1Increment.SelectedIndexChanged
        RGate.FileNeedsSaved = True
        ' Stored as typed; the compute loop divides the column value by LF after applying this
        ' increment.
        RGate.Freey1_increment = VB.Val(sender.text)
        FlagFreeRatingTableFresh = False
        Button_FreePrintRating.Enabled = False
        Button_FreeClipRating.Enabled = False
        Button_FreeComputeRating.Enabled = True
    End Sub

    ''' <summary>
    ''' Precision only changes how results are shown, so a fresh table is reformatted in place
    ''' instead of being recomputed; a stale table is left alone until the next compute.
    ''' </summary>
    Private Sub ComboBox_FreePrecision_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    ComboBox_FreePrecision.SelectedIndexChanged
        RGate.FileNeedsSaved = True
        If RGate.FreeRatingType = cTotalFlow Then
            RGate.FreeFlowPrecision = CSng(ComboBox_FreePrecision.Text)
        Else
            RGate.FreeGateOpeningPrecision = CSng(ComboBox_FreePrecision.Text)
        End If
        If FlagFreeRatingTableFresh Then
            MakeFreeColumnHeadings()
            MakeFreeRowHeadings()
            FormatFreeRatingTable()
        End If
    End Sub

    Private Sub Button_FreeComputeRating_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    Button_FreeComputeRating.Click

        Dim temp As String

        ' Swapping puts Min at or below Max before the loops read the boxes. The swap fires the
        ' TextChanged handlers, which mark the table stale again until the end of this method sets
        ' it fresh.
        If VB.Val(TextBox_Freey1Max.Text) < VB.Val(TextBox_Freey1Min.Text) Then
            temp = TextBox_Freey1Max.Text
            TextBox_Freey1Max.Text = TextBox_Freey1Min.Text
            TextBox_Freey1Min.Text = temp
        End If
        If VB.Val(TextBox_FreeRowMax.Text) < VB.Val(TextBox_FreeRowMin.Text) Then
            temp = TextBox_FreeRowMax.Text
            TextBox_FreeRowMax.Text = TextBox_FreeRowMin.Text
            TextBox_FreeRowMin.Text = temp
        End If

        ' With "All Gates" off, at least one gate must be selected. This also keeps NGates from
        ' being zero when flow is divided among selected gates.
        If Not RadioButton_FreeAllGates.Checked Then
            If ListBox_FreeGatesToRate.SelectedItems.Count = 0 Then
                MsgBox("Choose the 'All Gates' option or select at least one gate in the list at left.")
                Exit Sub
            End If
        End If
        SizeFreeRatingTable()

        ' For example, 200 rows by 200 columns reaches the 40000-cell threshold and asks for
        ' confirmation before computing.
        If NFreeColumns * NFreeRows >= 40000 Then
            If MsgBox("This will be a large calculation.  Do you wish to continue?", _
            MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If

        ' The progress bar is laid over the compute button while the table is filled.
        ' ComputeFreeRatingTable sets its maximum to the cell count.
        FreeProgressBar.Value = 0
        FreeProgressBar.Location = Button_FreeComputeRating.Location
        FreeProgressBar.Size = Button_FreeComputeRating.Size
        FreeProgressBar.Visible = True
        ComputeFreeRatingTable()
        FreeProgressBar.Visible = False
        RGate.DoEvents()
        ' Headings and formatting come after the data is filled. Compute is then disabled until an
        ' input handler marks the table stale again.
        MakeFreeColumnHeadings()
        MakeFreeRowHeadings()
        FormatFreeRatingTable()
        Button_FreeComputeRating.Enabled = False
        Button_FreePrintRating.Enabled = True
        Button_FreeClipRating.Enabled = True
        FlagFreeRatingTableFresh = True

    End Sub

    ''' <summary>
    ''' Fills one cell per (row, column): rows step down from the row maximum and columns step up
    ''' from the y1 minimum. For cTotalFlow a cell holds the flow from FreeFlow2011 at a given
    ''' opening and depth. For cGateOpenings it holds the opening found by iterating toward a target
    ''' total flow. A value of -1 marks a cell that failed to converge.
    ''' </summary>
    Private Sub ComputeFreeRatingTable()

        Dim ComputedMeanFreeOpening, FirstGuessFreeOpening, MeanFirstGuessFreeOpening As Single

        Dim IRow As Integer
        Dim IColumn As Integer
        Dim JGate As Integer
        Dim GateIndex As Integer
        Dim NGates As Integer
        Dim PrevComputedFreeRatingFlow, QSum As Single
        Dim FirstGuessOpeningVector(ThisCheck.Gates.Count - 1) As Single
        Dim SavedSetQVector(ThisCheck.Gates.Count - 1) As Single
        Dim row, column As Single
        Dim SavedFreeFlow As Single
        Dim SavedGateOpening As Single

        ' Rows and columns are indexed from 1 in the loops, so index 0 of each dimension is left
        ' unused.
        ReDim FreeRatingTableData(NFreeRows, NFreeColumns)
        FreeProgressBar.Maximum = NFreeRows * NFreeColumns

        ' Despite its name, SavedFreeFlow holds the upstream depth, which the loops overwrite per
        ' column and which is restored after them.
        SavedFreeFlow = ThisCheck.UpstreamSection.Depth

        ' Originals are saved so they can be put back after the loops, and the gates are cleared
        ' by assigning Nothing. Gates outside the selection keep that cleared value for the whole
        ' computation.
        If RGate.FreeRatingType = cTotalFlow Then
            For JGate = 0 To ThisCheck.Gates.Count - 1
                FirstGuessOpeningVector(JGate) = ThisCheck.Gates(JGate).GateOpening
                ThisCheck.Gates(JGate).GateOpening = Nothing
            Next JGate
        Else
            For JGate = 0 To ThisCheck.Gates.Count - 1
                SavedSetQVector(JGate) = ThisCheck.Gates(JGate).SetQ
                FirstGuessOpeningVector(JGate) = ThisCheck.Gates(JGate).GateOpening
                ThisCheck.Gates(JGate).GateOpening = Nothing
                ThisCheck.Gates(JGate).SetQ = Nothing
            Next JGate
        End If

        For IRow = 1 To NFreeRows
            ' Rows descend from the maximum; with Max 10 and increment 0.5, row 3 is 10 - 2*0.5 =
            ' 9. CDbl raises an exception on non-numeric text.
            row = CDbl(TextBox_FreeRowMax.Text) - ((IRow - 1) * CDbl(ComboBox_FreeRowInc.Text))
            If RGate.FreeRatingType = cGateOpenings Then
                ' In cGateOpenings mode the row is a total flow target; otherwise it is a gate
                ' opening applied to every gate in use.
                QSum = row / QF
            Else
                SavedGateOpening = row / LF
            End If
            For IColumn = 1 To NFreeColumns
                ' Columns ascend from the minimum; with Min 2 and increment 0.5, column 4 is 2 +
                ' 3*0.5 = 3.5, then divided by LF to set the upstream depth.
                column = CDbl(TextBox_Freey1Min.Text) + ((IColumn - 1) * CDbl(ComboBox_Freey1Increment.Text))
                column = column / LF
                If RGate.FreeRatingType = cTotalFlow Then
                    If RadioButton_FreeAllGates.Checked Then
                        For GateIndex = 0 To ThisCheck.Gates.Count - 1
                            ThisCheck.Gates(GateIndex).GateOpening = SavedGateOpening
                        Next GateIndex
                    Else
                        For Each GateIndex In ListBox_FreeGatesToRate.SelectedIndices
                            ThisCheck.Gates(GateIndex).GateOpening = SavedGateOpening
                        Next
                    End If
                    ThisCheck.UpstreamSection.Depth = column
                    FreeRatingTableData(IRow, IColumn) = ThisCheck.FreeFlow2011
                    ' The cell is set to -1 whenever ThisCheck reports no convergence, even though
                    ' a flow was returned.
                    If Not ThisCheck.Converged Then FreeRatingTableData(IRow, IColumn) = -1
                End If
                If RGate.FreeRatingType = cGateOpenings Then
                    If RadioButton_FreeAllGates.Checked Then
                        NGates = ThisCheck.Gates.Count
                        For GateIndex = 0 To ThisCheck.Gates.Count - 1
                            ' The target is split equally; 300 over 3 gates gives each gate a SetQ
                            ' of 100.
                            ThisCheck.Gates(GateIndex).SetQ = QSum / NGates
                        Next GateIndex
                    Else
                        NGates = ListBox_FreeGatesToRate.SelectedItems.Count
                        For Each GateIndex In ListBox_FreeGatesToRate.SelectedIndices
                            ThisCheck.Gates(GateIndex).SetQ = QSum / NGates
                        Next
                    End If
                    ThisCheck.UpstreamSection.Depth = column

                    'Calculate Gate Opening for initial guess
                    PrevComputedFreeRatingFlow = ThisCheck.ComputeGatesFree

                    ' The mean of the openings ComputeGatesFree produced for the gates in use
                    ' becomes the common starting opening applied to those gates below.
                    ComputedMeanFreeOpening = 0
                    If RadioButton_FreeAllGates.Checked Then
                        For GateIndex = 0 To ThisCheck.Gates.Count - 1
                            ComputedMeanFreeOpening = ComputedMeanFreeOpening + ThisCheck.Gates(GateIndex).ComputedGateOpening
                        Next GateIndex
                    Else
                        For Each GateIndex In ListBox_FreeGatesToRate.SelectedIndices
                            ComputedMeanFreeOpening = ComputedMeanFreeOpening + ThisCheck.Gates(GateIndex).ComputedGateOpening
                        Next
                    End If
                    FirstGuessFreeOpening = ComputedMeanFreeOpening / NGates
                    If RadioButton_FreeAllGates.Checked Then
                        For GateIndex = 0 To ThisCheck.Gates.Count - 1
                            ThisCheck.Gates(GateIndex).GateOpening = FirstGuessFreeOpening
                        Next GateIndex
                    Else
                        For Each GateIndex In ListBox_FreeGatesToRate.SelectedIndices
                            ThisCheck.Gates(GateIndex).GateOpening = FirstGuessFreeOpening
                        Next
                    End If

                    ' Each pass reads the flow at the current opening and scales the opening by
                    ' two-thirds of the relative flow error. With QSum 100 and a flow of 90 the
                    ' factor is 1 + (100/90 - 1)*2/3 ≈ 1.074, so an opening of 2.0 becomes about
                    ' 2.148. The loop ends once a read flow is within 0.01% of QSum or after 21
                    ' passes. The stored opening is the one scaled after that last flow was read.
                    MeanFirstGuessFreeOpening = FirstGuessFreeOpening
                    JGate = 0
                    Do
                        JGate = JGate + 1
                        PrevComputedFreeRatingFlow = ThisCheck.FreeFlow2011
                        MeanFirstGuessFreeOpening = MeanFirstGuessFreeOpening * ( _
                            ((QSum / PrevComputedFreeRatingFlow) - 1) * (2 / 3) + 1)
                        If RadioButton_FreeAllGates.Checked Then
                            For GateIndex = 0 To ThisCheck.Gates.Count - 1
                                ThisCheck.Gates(GateIndex).GateOpening = MeanFirstGuessFreeOpening
                            Next GateIndex
                        Else
                            For Each GateIndex In ListBox_FreeGatesToRate.SelectedIndices
                                ThisCheck.Gates(GateIndex).GateOpening = MeanFirstGuessFreeOpening
                            Next
                        End If
                    Loop Until (Abs(1 - QSum / PrevComputedFreeRatingFlow) < 0.0001) Or (JGate > 20)
                    ' Exhausting the passes, or ThisCheck reporting no convergence, marks the cell
                    ' -1.
                    If JGate > 20 Then
                        FreeRatingTableData(IRow, IColumn) = -1
                    Else
                        FreeRatingTableData(IRow, IColumn) = MeanFirstGuessFreeOpening
                        If Not ThisCheck.Converged Then FreeRatingTableData(IRow, IColumn) = -1
                    End If
                End If
                ' FreeMaxResult keeps the running largest cell value; -1 failure markers never
                ' raise it above a non-negative result.
                FreeMaxResult = Math.Max(FreeMaxResult, FreeRatingTableData(IRow, IColumn))
                FreeProgressBar.Value = FreeProgressBar.Value + 1
            Next IColumn
        Next IRow

        ' Restores the upstream depth and the saved gate openings (and SetQ in cGateOpenings
        ' mode), so ThisCheck ends as it was before the table was built.
        ThisCheck.UpstreamSection.Depth = SavedFreeFlow

        If RGate.FreeRatingType = cTotalFlow Then
            For JGate = 0 To ThisCheck.Gates.Count - 1
                ThisCheck.Gates(JGate).GateOpening = FirstGuessOpeningVector(JGate)
            Next JGate
        Else
            For JGate = 0 To ThisCheck.Gates.Count - 1
                ThisCheck.Gates(JGate).SetQ = SavedSetQVector(JGate)
                ThisCheck.Gates(JGate).GateOpening = FirstGuessOpeningVector(JGate)
            Next JGate
        End If

    End Sub

    Private Sub TextBox_Freey1Max_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs _
    ) Handles TextBox_Freey1Min.Validating, TextBox_Freey1Max.Validating
        ' VB.Val gives 0 for non-numeric text, so blank or non-numeric entries are rejected too.
        ' The text is replaced by the increment value and selected, and Cancel keeps focus in the
        ' box.
        If VB.Val(sender.text) = 0 Then
            MsgBox("Upstream depth cannot be zero.")
            sender.text = ComboBox_Freey1Increment.Text
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub

    Private Sub TextBox_SiphonK_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs _
    ) Handles TextBox_SiphonK.Validating
        ' Only negative values are rejected; zero is allowed and is also the value written back.
        If VB.Val(sender.text) < 0 Then
            MsgBox("Siphon loss coefficient must be positive.")
            sender.text = 0
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub

    Private Sub TextBox_L3_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles TextBox_L3.Validating
        ' Same rule as the siphon coefficient: negatives are reset to 0 and focus stays in the
        ' box.
        If VB.Val(sender.text) < 0 Then
            MsgBox("Distance must be positive.")
            sender.text = 0
            sender.Select(0, sender.Text.Length)
            e.Cancel = True
        End If
    End Sub

    Private Sub ManuallyValidateAll()
    End Sub

    Private Sub GatePropertiesValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TextBox_Kentrance.Validated
        ' Stores the gate dimensions from the form first, then redisplays them, so the display
        ' reflects the values just stored.
        StoreGateDims()
        ShowGateDims()
    End Sub

    Private Sub Button_FreeClipRating_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    Button_FreeClipRating.Click
        Dim RatingReport As String
        RatingReport = FreeRatingReport()
        ' Tabs are kept only when the export setting asks for them; otherwise they become spaces
        ' at 8-column stops. Passing True to SetDataObject keeps the text on the clipboard after
        ' the application exits.
        If RGate.ExportWithTabsSetting = False Then
            RatingReport = ExpandTabs(RatingReport, 8)
        End If
        Clipboard.SetDataObject(RatingReport, True)
    End Sub

    Private Sub Button_FreePrintRating_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    Button_FreePrintRating.Click
        Dim RatingReport As String
        RatingReport = FreeRatingReport()
        ' Printing always expands tabs, and the report is set in a fixed-pitch font so the table
        ' columns line up on the page.
        RatingReport = ExpandTabs(RatingReport, 8)
        RGate.MyPrintDocument.Font = New Font("Monospac821 BT", 8)
        RGate.MyPrintDocument.Text = RatingReport
        PrintPreviewDialog1.Document = RGate.MyPrintDocument
        PrintPreviewDialog1.ShowDialog()
        RGate.MyPrintDocument.PrintController = New StandardPrintController
    End Sub

    Private Sub HScrollBarFree_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs _
    ) Handles HScrollBarFree.Scroll
        ' Shows a window of the column heading text starting at the scroll position,
        ' FreeVisibleCharacters*2+3 characters long.
        TextBox_FreeColumnLabels.Text = VB.Mid(FreeColumnHeadingsText, _
        HScrollBarFree.Value, FreeVisibleCharacters * 2 + 3)
        ScrollFreeRatingTable()
    End Sub

    Private Sub VScrollBarFree_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs _
    ) Handles VScrollBarFree.Scroll
        Dim RowMultiplier As Single

        ' RowMultiplier is the number of heading characters per scroll step. With 998 characters
        ' and a range of 1 to 100 it is (998+2)/100 = 10, so Value 5 starts at character 41 and
        ' takes 10*(FreeVisibleRows+3) characters.
        RowMultiplier = (Len(FreeRowHeadingsText) + 2) / (VScrollBarFree.Maximum - VScrollBarFree.Minimum + 1)
        TextBox_FreeRowLabels.Text = VB.Mid(FreeRowHeadingsText, CInt((VScrollBarFree.Value - 1) * _
        RowMultiplier + 1), CInt(RowMultiplier * (FreeVisibleRows + 3)))
        ScrollFreeRatingTable()
    End Sub

    Private Sub ScrollFreeRatingTable()
        Dim LineNo As Integer
        Dim OneLine As String = Nothing

        ' Joins the visible rows, from the vertical scroll value up to FreeVisibleRows+3 further
        ' but capped at NFreeRows. Each row is cut horizontally from the horizontal scroll value
        ' for FreeVisibleCharacters+10 characters. VB concatenation treats the initial Nothing as
        ' an empty string.
        For LineNo = VScrollBarFree.Value To Math.Min(VScrollBarFree.Value + FreeVisibleRows + 3, NFreeRows)
            OneLine = OneLine & VB.Mid(FreeRatingTableText(LineNo), HScrollBarFree.Value, _
            FreeVisibleCharacters + 10) & vbCrLf
        Next
        TextBox_FreeRatingTable.Text = OneLine
    End Sub


End Class
