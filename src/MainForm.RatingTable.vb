' This code fills, formats and scrolls a two-way rating table for a check's gates, and handles the
' inputs and reports around it. ComputeRatingTable sweeps downstream depth down the rows and
' upstream depth across the columns, storing either flow at a fixed opening or the per-gate
' opening that passes a target flow in RatingTableData, with -1 marking cells that have no result.
' FormatRatingTable turns that grid into fixed-width text kept in RatingTableText and
' FullRatingTable, and MakeRowHeadings builds the matching depth labels. Both scroll bars then
' show aligned slices of those strings. The input handlers store values in RGate in internal units
' by dividing by LF or QF, and they mark the table stale.
#Region "Imports"
Option Strict Off
Imports System
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.IO.Stream
Imports System.IO.MemoryStream
Imports System.Drawing.Printing
Imports System.Collections.ArrayList
#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Private Sub MakeRowHeadings() "


    ''' <summary>
    ''' Builds one CR/LF-joined string holding NRows depth labels, from TextBox_y3Max downward by
    ''' the increment, and resets VScrollBar1 to the top. NRows and the two controls must hold
    ''' usable values first, because CSng and CDbl throw on text that is not numeric.
    ''' </summary>
    Private Sub MakeRowHeadings()
        Dim i As Integer
        Dim ndec As Integer
        Dim fmt As String
        Dim temp As String
        Dim y As Single
        Dim temp2 As String
        ' Estimates how many lines fit, allowing font size plus 6 pixels per line and dropping 2
        ' for margins. For example, a height of 300 and a font of 8.25 give 300 / 14.25 = 21.05,
        ' and subtracting 2 leaves about 19.
        VisibleRows = (TextBox_RowLabels.Height / (TextBox_RowLabels.Font.Size + 6)) - 2
        'set default # of decimal places for y3:
        fmt = "0."
        ' Adds one zero for each character of the increment text beyond the first two, so "0.05"
        ' (length 4) gives "0.00" and "0.1" gives "0.0". With text of two characters or fewer the
        ' loop does not run and fmt stays "0.".
        For i = 1 To Len(ComboBox_yIncrement.Text) - 2
            'increment number of decimals:
            fmt = fmt & "0"
        Next i
        'set # of characters in y3max to figure the maximum width:
        temp = Format(CSng(TextBox_y3Max.Text), fmt)
        ' The width of the formatted maximum becomes the label width that every shorter label is
        ' right-aligned to. A label longer than this is left as it is.
        ndec = Len(temp)
        'create list of row heading strings:
        For i = 0 To NRows - 1
            ' Row i uses the same depth formula as ComputeRatingTable, which keeps each label on
            ' the line of its table row.
            y = CDbl(TextBox_y3Max.Text) - i * CDbl(ComboBox_yIncrement.Text)
            temp = Format(y, fmt)
            If Len(temp) < ndec Then temp = Space(ndec - Len(temp)) & temp
            ' temp2 starts as Nothing, and string concatenation treats it as empty. The final
            ' CR/LF is removed after the loop, which requires NRows to be at least 1.
            temp2 &= temp & Chr(13) & Chr(10)
        Next i
        'strip off last cr/lf:
        RowHeadingsText = Mid(temp2, 1, Len(temp2) - 2)
        'update vertical scroll bar to match:
        VScrollBar1.Minimum = 1 'this is an important "1"
        ' The range runs 1..NRows, so Value equals the 1-based index of the top row shown.
        ' VScrollBar1_Scroll and ScrollRatingTable both rely on this.
        VScrollBar1.Maximum = NRows
        VScrollBar1.SmallChange = 1
        VScrollBar1.LargeChange = VisibleRows
        ' After this reset the label box gets the first (ndec + 2) * (2 * VisibleRows + 3)
        ' characters. Each line is ndec characters plus CR/LF, so that is more lines than are
        ' visible.
        VScrollBar1.Value = 1 'reset back to start
        'update text box:
        TextBox_RowLabels.Text = Mid(RowHeadingsText, 1, (ndec + 2) * ((VisibleRows * 2) + 3))
    End Sub


#End Region

#Region " Private Sub MakeFreeRowHeadings() "


    ''' <summary>
    ''' Mirrors MakeRowHeadings for the free table, using TextBox_FreeRowMax, ComboBox_FreeRowInc,
    ''' NFreeRows and VScrollBarFree.
    ''' </summary>
    Private Sub MakeFreeRowHeadings()
        Dim i As Integer
        Dim ndec As Integer
        Dim fmt As String
        Dim temp As String
        Dim y As Single
        Dim temp2 As String
        ' Uses the same lines-per-height estimate as VisibleRows, applied to the free label box.
        FreeVisibleRows = (TextBox_FreeRowLabels.Height / (TextBox_FreeRowLabels.Font.Size + 6)) - 2
        'set default # of decimal places for y3:
        fmt = "0."
        ' Uses the same decimal rule as the main headings: "0.05" in ComboBox_FreeRowInc gives the
        ' format "0.00".
        For i = 1 To Len(ComboBox_FreeRowInc.Text) - 2
            fmt = fmt & "0"
        Next i
        'set # of characters in y3max to figure the maximum width:
        temp = Format(CSng(TextBox_FreeRowMax.Text), fmt)
        ' Sets the right-alignment width for every free label, taken from the formatted maximum.
        ndec = Len(temp)
        'create list of row heading strings:
        For i = 0 To NFreeRows - 1
            ' Steps down from TextBox_FreeRowMax by the free increment, one value per row.
            y = CDbl(TextBox_FreeRowMax.Text) - i * CDbl(ComboBox_FreeRowInc.Text)
            temp = Format(y, fmt)
            If Len(temp) < ndec Then temp = Space(ndec - Len(temp)) & temp
            temp2 = temp2 & temp & Chr(13) & Chr(10)
        Next i
        'strip off last cr/lf:
        FreeRowHeadingsText = Mid(temp2, 1, Len(temp2) - 2)
        'update vertical scroll bar to match:
        VScrollBarFree.Minimum = 1
        VScrollBarFree.Maximum = NFreeRows
        VScrollBarFree.SmallChange = 1
        VScrollBarFree.LargeChange = FreeVisibleRows
        VScrollBarFree.Value = 1
        'update text box:
        TextBox_FreeRowLabels.Text = Mid(FreeRowHeadingsText, 1, (ndec + 2) * ((FreeVisibleRows * 2) + 3))
    End Sub


#End Region

#Region " Private Sub VScrollBar1_Scroll( sender, e) Handles VScrollBar1.Scroll "


    ''' <summary>
    ''' Recovers the characters per label line from the full string. The final line has no CR/LF, so
    ''' 2 is added back before dividing by the row count. With 3 rows of width 5, each line is 7
    ''' characters, the text is 19 long, and (19 + 2) / 3 = 7.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        Dim increment As Single
        increment = ((Len(RowHeadingsText) + 2) / (VScrollBar1.Maximum - VScrollBar1.Minimum + 1))
        ' With Value 2 and an increment of 7, the slice starts at character 8, the first character
        ' of the second label. It runs for VisibleRows + 3 lines.
        TextBox_RowLabels.Text = Mid(RowHeadingsText, CInt(((VScrollBar1.Value - 1) * increment) + 1), CInt(increment * (VisibleRows + 3)))

        ' Redraws the table body from the same Value so that the rows stay level with the labels.
        ScrollRatingTable()
    End Sub


#End Region

#Region " Private Sub ScrollRatingTable() "


    ''' <summary>
    ''' Rebuilds the visible table text from RatingTableText, which is 1-based. It takes rows from
    ''' VScrollBar1.Value through Value + VisibleRows + 3, capped at NRows, and cuts each row
    ''' starting at column HScrollBar1.Value.
    ''' </summary>
    Private Sub ScrollRatingTable()
        Dim temp As String
        Dim rowtoend As Integer
        Dim j As Integer
        ' The cap keeps j inside RatingTableText, which FormatRatingTable sized to NRows.
        rowtoend = Math.Min(VScrollBar1.Value + VisibleRows + 3, NRows)
        For j = VScrollBar1.Value To rowtoend
            ' The horizontal scroll position is a character offset. Taking VisibleCharacters + 10
            ' characters lets a partly visible column still appear.
            temp = temp & Mid(RatingTableText(j), HScrollBar1.Value, VisibleCharacters + 10) & Chr(13) & Chr(10)
        Next j
        ' Unlike FormatRatingTable, this text keeps its trailing CR/LF.
        TextBox_RatingTable.Text = temp
    End Sub


#End Region

#Region " Private Sub FormatRatingTable()"


    ''' <summary>
    ''' Turns RatingTableData into text. Each cell is multiplied by ConversionFactor, formatted with
    ''' datafmt and right-aligned to FixedColumnWidth, and a -1 cell becomes "--". Full rows go to
    ''' RatingTableText(i) and FullRatingTable, and only a clipped view goes to the text box.
    ''' </summary>
    Private Sub FormatRatingTable()
        Dim i, j As Integer
        Dim temp As String
        Dim Text As String
        Dim table As String
        ' The array covers 0..NRows, and only 1..NRows are filled, matching the loop in
        ' ScrollRatingTable.
        ReDim RatingTableText(NRows)
        FullRatingTable = ""
        For i = 1 To NRows
            For j = 1 To NColumns
                ' -1 is the no-result marker written by ComputeRatingTable. It is checked before
                ' scaling, so conversion never hides it.
                If RatingTableData(i, j) = -1 Then
                    'replace data with "--" (NO ROOT FOUND) when there is no solution root, dry-bed-solution or if the gate is low enough to be weir flow
                    temp = Space(Math.Max(0, Len(datafmt) - 2)) & "--"
                Else
                    ' The stored values are in internal units, and ConversionFactor turns them
                    ' into display units here.
                    temp = Format(RatingTableData(i, j) * ConversionFactor, datafmt)
                End If
                ' Only shorter entries are padded, so a value wider than FixedColumnWidth stays
                ' whole and widens its row.
                If Len(temp) < FixedColumnWidth Then temp = Space(FixedColumnWidth - Len(temp)) & temp
                Text = Text & temp
            Next j
            RatingTableText(i) = Text
            ' The first view shows only the first VisibleCharacters * 2 + 3 characters of each
            ' row. ScrollRatingTable supplies the other parts later.
            table = table & Mid(Text, 1, VisibleCharacters * 2 + 3) & Chr(13) & Chr(10)
            ' FullRatingTable keeps every row whole with a CR/LF, including the last one.
            FullRatingTable &= Text & Chr(13) & Chr(10)
            Text = ""
        Next i
        ' Drops the final CR/LF. NRows must be at least 1, because Mid rejects a negative length.
        table = Mid(table, 1, Len(table) - 2)
        TextBox_RatingTable.Text = table
        ' Setting Value in code does not raise the Scroll event, so the text just written stays in
        ' the box.
        HScrollBar1.Value = 1
        VScrollBar1.Value = 1
    End Sub


#End Region

#Region " Private Sub FormatFreeRatingTable()"


    ''' <summary>
    ''' Mirrors FormatRatingTable for the free table, using FreeRatingTableData,
    ''' FreeRatingConversionFactor, FreeFixedColumnWidth and FreeVisibleCharacters. The "--"
    ''' placeholder is still sized from datafmt.
    ''' </summary>
    Private Sub FormatFreeRatingTable()
        Dim i, j As Integer
        Dim temp As String
        Dim Text As String
        Dim table As String
        ' Sized 0..NFreeRows, and only 1-based rows are filled.
        ReDim FreeRatingTableText(NFreeRows)
        FullFreeRatingTable = ""
        For i = 1 To NFreeRows
            For j = 1 To NFreeColumns
                If FreeRatingTableData(i, j) = -1 Then
                    'replace data with "--" (NO ROOT FOUND) when there is no solution root, dry-bed-solution or if the gate is low enough to be weir flow
                    temp = Space(Math.Max(0, Len(datafmt) - 2)) & "--"
                Else
                    'Oct 29, 2010 Altered conversion factors
                    temp = Format(FreeRatingTableData(i, j) * FreeRatingConversionFactor, datafmt)
                End If
                'Oct 28, 2010 altered fixed column width
                If Len(temp) < FreeFixedColumnWidth Then temp = Space(FreeFixedColumnWidth - Len(temp)) & temp
                ' Each padded cell is appended, so a row is the cells side by side with no
                ' separator.
                Text = Text & temp
            Next j
            FreeRatingTableText(i) = Text
            'Oct 28, 2010 altered visible characters
            table = table & Mid(Text, 1, FreeVisibleCharacters * 2 + 3) & Chr(13) & Chr(10)
            ' Like FullRatingTable, this keeps whole rows, each ending in CR/LF.
            FullFreeRatingTable &= Text & Chr(13) & Chr(10)
            Text = ""
        Next i
        ' Requires NFreeRows to be at least 1, because Mid rejects a negative length.
        table = Mid(table, 1, Len(table) - 2)
        TextBox_FreeRatingTable.Text = table
        HScrollBarFree.Value = 1
        VScrollBarFree.Value = 1
    End Sub


#End Region

#Region " Private Sub ComputeRatingTable()"


    'Added in Aug 2011
    Private Sub ComputeRatingTable()
        ' Saves each gate's opening so the check can be restored after the sweep overwrites the
        ' openings.
        Dim GateOpening() As Single 'Hold the original gate opening as iteration loops are performed
        ' Sized when declared, but filled only in gate-opening mode, where the sweep resets SetQ
        ' as well.
        Dim OriginalSetQ(RGate.ThisCheck.Gates.Count - 1) As Single 'Hold the original discharge as iteration loops are performed

        Dim y1, y3 As Single
        Dim i, j, k, n As Integer
        ReDim GateOpening(RGate.ThisCheck.Gates.Count - 1) 'buffer to hold original gate openings
        Dim OldY1, OldY3 As Single
        ' The sweep writes depths into the shared upstream and downstream sections, so the current
        ' depths are saved here and written back at the end.
        OldY1 = RGate.ThisCheck.UpstreamSection.Depth
        OldY3 = RGate.ThisCheck.DownstreamSection.Depth
        Dim g, d, h, e As Single
        ' In total-flow mode, every gate is closed and then all gates or only the selected ones
        ' are set to Rating_Gate. Gates that are not selected stay at 0 for the whole sweep.
        If RGate.RatingType = cTotalFlow Then
            For k = 0 To RGate.ThisCheck.Gates.Count - 1
                GateOpening(k) = RGate.ThisCheck.Gates.Item(k).GateOpening
                RGate.ThisCheck.Gates.Item(k).GateOpening = 0
            Next 'Index k
            If RadioButtonAllGates.Checked Then
                For k = 0 To RGate.ThisCheck.Gates.Count - 1
                    RGate.ThisCheck.Gates(k).GateOpening = RGate.Rating_Gate
                Next 'Index k
            Else
                For Each SelectedIndex As Integer In ListBox_GatesToRate.SelectedIndices
                    RGate.ThisCheck.Gates.Item(SelectedIndex).GateOpening = RGate.Rating_Gate
                Next 'SelectedIndex
            End If
        Else
            ' In gate-opening mode, every gate starts with zero opening and zero SetQ, so only the
            ' gates being rated receive a share of the flow below.
            For k = 0 To RGate.ThisCheck.Gates.Count - 1
                OriginalSetQ(k) = RGate.ThisCheck.Gates.Item(k).SetQ
                GateOpening(k) = RGate.ThisCheck.Gates.Item(k).GateOpening
                RGate.ThisCheck.Gates.Item(k).GateOpening = 0
                RGate.ThisCheck.Gates.Item(k).SetQ = 0
            Next ' index k
        End If
        ' The array is 0-based, but only the cells from (1,1) to (NRows,NColumns) are used.
        ReDim RatingTableData(NRows, NColumns)
        ' Each cell adds 1 to the bar, so the bar reaches its Maximum when the sweep ends.
        ProgressBar1.Maximum = NRows * NColumns
        For i = 1 To NRows
            ' Row depths fall from y3 max. For example, a max of 5, an increment of 0.1 and LF 1
            ' give y3 = 4.8 on row 3. Dividing by LF converts display units to internal units.
            y3 = CDbl(TextBox_y3Max.Text) - (i - 1) * CDbl(ComboBox_yIncrement.Text)
            y3 = y3 / RGate.LF
            For j = 1 To NColumns
                ' Column depths rise from y1 min, so with y1 min 2 and an increment of 0.1, column
                ' 4 is 2.3.
                y1 = CDbl(TextBox_y1Min.Text) + (j - 1) * CDbl(ComboBox_yIncrement.Text)
                y1 = y1 / RGate.LF
                If RGate.RatingType = cTotalFlow Then
                    RGate.ThisCheck.UpstreamSection.Depth = y1
                    RGate.ThisCheck.DownstreamSection.Depth = y3
                    ' Total-flow cells take the flow from SubmergedFlow2011 at these depths. The
                    ' cell becomes -1 if the check reports that it did not converge.
                    RatingTableData(i, j) = RGate.ThisCheck.SubmergedFlow2011
                    'Added in Aug 2011
                    If Not RGate.ThisCheck.Converged Then
                        RatingTableData(i, j) = -1
                    End If
                End If
                'Added Aug 2011
                If RGate.RatingType = cGateOpenings Then
                    ' An opening is solved only while y1 exceeds y3 - BedDrop. For example, y1 2,
                    ' y3 2.5 and BedDrop 0.3 give 2 > 2.2, which is false, so the cell becomes -1.
                    If y1 > y3 - RGate.ThisCheck.BedDrop Then
                        If RadioButtonAllGates.Checked Then

                            ' Rating_Q is split equally over the n rated gates. The same n later
                            ' averages their computed openings.
                            n = RGate.ThisCheck.Gates.Count
                            For k = 0 To RGate.ThisCheck.Gates.Count - 1
                                RGate.ThisCheck.Gates.Item(k).SetQ = RGate.Rating_Q / n
                            Next 'Index k
                        Else

                            n = ListBox_GatesToRate.SelectedItems.Count
                            For Each SelectedIndex As Integer In ListBox_GatesToRate.SelectedIndices
                                RGate.ThisCheck.Gates.Item(SelectedIndex).SetQ = RGate.Rating_Q / n
                            Next 'SelectedIndex
                        End If 'RadioButtonAllGates.Checked
                        ' Depths are set after SetQ so that the submerged-gates calculation sees
                        ' both for this cell.
                        RGate.ThisCheck.UpstreamSection.Depth = y1
                        RGate.ThisCheck.DownstreamSection.Depth = y3

                        'Compute Submergence
                        'MOdified Sept 2011
                        d = RGate.ThisCheck.ComputeGatesSubmerged2011

                        ' The ComputeGatesSubmerged2011 call above leaves a ComputedGateOpening on
                        ' each gate. These are summed over the rated gates to seed the iteration.
                        g = 0.0
                        If RadioButtonAllGates.Checked Then
                            For k = 0 To RGate.ThisCheck.Gates.Count - 1
                                g += RGate.ThisCheck.Gates(k).ComputedGateOpening
                            Next 'Index k
                        Else
                            For Each SelectedIndex As Integer In ListBox_GatesToRate.SelectedIndices
                                g += RGate.ThisCheck.Gates.Item(SelectedIndex).ComputedGateOpening
                            Next 'SelectedIndex
                        End If
                        ' h is the mean seed opening. Two gates at 1.2 and 1.4 give g = 2.6, n = 2
                        ' and h = 1.3. Every rated gate is set to h so the gates open equally.
                        h = g / n
                        If RadioButtonAllGates.Checked Then
                            For k = 0 To RGate.ThisCheck.Gates.Count - 1
                                RGate.ThisCheck.Gates.Item(k).GateOpening = h
                            Next 'Index k
                        Else
                            For Each SelectedIndex As Integer In ListBox_GatesToRate.SelectedIndices
                                RGate.ThisCheck.Gates.Item(SelectedIndex).GateOpening = h
                            Next 'SelectedIndex
                        End If
                        g = h   'So that in a 3rd pass, the ref opening is always in terms of the best estimate of the solution

                        ' n is reused here as the iteration counter.
                        n = 0
                        Do
                            n += 1

                            ' d is the flow at the current openings. The next line scales g by one
                            ' third of the relative shortfall. For a target of 30 and d = 24 the
                            ' factor is (1.25 - 1) / 3 + 1 = 1.0833, so 1.3 becomes 1.408.
                            d = RGate.ThisCheck.SubmergedFlow
                            'Adjust opening:
                            g *= ((RGate.Rating_Q / d - 1) * 0.3333333333333333 + 1) 'This is the fast converging solution
                            If RadioButtonAllGates.Checked Then
                                For k = 0 To RGate.ThisCheck.Gates.Count - 1
                                    RGate.ThisCheck.Gates.Item(k).GateOpening = g
                                Next 'Index k
                            Else
                                For Each SelectedIndex As Integer In ListBox_GatesToRate.SelectedIndices
                                    RGate.ThisCheck.Gates.Item(SelectedIndex).GateOpening = g
                                Next 'SelectedIndex
                            End If
                            ' e uses the d measured before this pass's adjustment, so the g kept
                            ' on exit has been adjusted once more after the tolerance check
                            ' passed.
                            e = Abs(1 - RGate.Rating_Q / d)

                        Loop While Not (e < 0.001 Or n > 20 Or d = -1)
                        ' The loop runs at most 21 passes. Running out of passes, or d = -1 from
                        ' SubmergedFlow, stores -1.
                        If n > 20 Or d = -1 Then
                            RatingTableData(i, j) = -1
                        Else
                            ' g is the opening of each rated gate, not their total, and it is in
                            ' internal units until FormatRatingTable scales it.
                            RatingTableData(i, j) = g
                            'Modified Aug 2011
                            If Not RGate.ThisCheck.Converged Then
                                RatingTableData(i, j) = -1
                            End If
                        End If
                    Else
                        RatingTableData(i, j) = -1
                    End If

                End If
                ' MaxData is a running maximum that is not reset here, so it carries over from
                ' earlier values.
                MaxData = Max(MaxData, RatingTableData(i, j))
                ProgressBar1.Value += 1
            Next j
        Next i


        'Moved from above solution loop
        RGate.ThisCheck.UpstreamSection.Depth = OldY1
        ' Restoring depths and gate settings after the whole sweep leaves the check as the user
        ' had it before the table was computed.
        RGate.ThisCheck.DownstreamSection.Depth = OldY3

        If RGate.RatingType = cTotalFlow Then
            For k = 0 To RGate.ThisCheck.Gates.Count - 1
                RGate.ThisCheck.Gates.Item(k).GateOpening = GateOpening(k)
            Next 'Index k
        Else
            ' Gate-opening mode also changed SetQ, so both SetQ and the opening are put back.
            For k = 0 To RGate.ThisCheck.Gates.Count - 1
                RGate.ThisCheck.Gates.Item(k).SetQ = OriginalSetQ(k)
                RGate.ThisCheck.Gates.Item(k).GateOpening = GateOpening(k)
            Next ' index k
        End If

    End Sub

#End Region

#Region " Public Function SlideGatesPresent() As Boolean"


    ''' <summary>
    ''' Returns True at the first gate whose GateType is type_Slide. An empty gate collection
    ''' returns False.
    ''' </summary>
    Public Function SlideGatesPresent() As Boolean
        Dim gate As RadialGateClass
        For Each gate In RGate.ThisCheck.Gates
            With gate
                If .GateType = type_Slide Then Return True
            End With
        Next
        Return False


    End Function

#End Region

#Region " Public Function GatesMatchFlag() As Boolean"


    ''' <summary>
    ''' Records the first gate's properties and ANDs each later gate's comparison into one flag per
    ''' property. The function returns True only if every flag holds. With one gate, all flags are
    ''' True. With no gates, the flags keep their default False, so the function returns False.
    ''' </summary>
    Public Function GatesMatchFlag() As Boolean
        Dim gate As RadialGateClass
        Dim GateType, Arc, SealType, p1 As Single
        Dim Radius, TrunnionHeight, GateWidth, RightPierWidth As Single
        Dim Firstpass As Boolean = True 'flag for first loop
        Dim TypeMatch, ArcMatch, SealTypeMatch As Boolean
        Dim RadiusMatch, TrunnionHeightMatch, GateWidthMatch, LeftPierWidthMatch As Boolean
        Dim p1Match As Boolean 'True if all gates have same pier adjacent to canal section

        For Each gate In RGate.ThisCheck.Gates
            With gate
                If Firstpass Then
                    Firstpass = False
                    '=================================
                    'keep track of 1st occurance
                    GateType = .GateType
                    p1 = .p1
                    Arc = .Arc
                    SealType = .SealType
                    Radius = .Radius
                    TrunnionHeight = .TrunnionHeight
                    GateWidth = .GateWidth
                    RightPierWidth = .RightPierWidth
                    'Set match flags true for first loop
                    '=================================
                    TypeMatch = True
                    p1Match = True
                    ArcMatch = True
                    SealTypeMatch = True
                    RadiusMatch = True
                    TrunnionHeightMatch = True
                    GateWidthMatch = True
                    LeftPierWidthMatch = True 'arbitrary selection
                Else
                    'test for match as subsequent loops occur
                    'that is for any gate in the series that has as value
                    'mis-match, set the flag from true to false
                    TypeMatch = TypeMatch And _
                        (GateType = .GateType)
                    p1Match = p1Match And (p1 = .p1)
                    ArcMatch = ArcMatch And _
                        (Arc = .Arc)
                    SealTypeMatch = SealTypeMatch And _
                        (SealType = .SealType)
                    RadiusMatch = RadiusMatch And _
                        (Radius = .Radius)
                    TrunnionHeightMatch = TrunnionHeightMatch And _
                        (TrunnionHeight = .TrunnionHeight)
                    GateWidthMatch = GateWidthMatch And _
                        (GateWidth = .GateWidth)
                    LeftPierWidthMatch = LeftPierWidthMatch And _
                        (RightPierWidth = .LeftPierWidth)
                End If
            End With
        Next

        'if all flags are true then return true else return false
        Return TypeMatch And p1Match And ArcMatch And _
            SealTypeMatch And RadiusMatch And _
            TrunnionHeightMatch And GateWidthMatch And _
            LeftPierWidthMatch

    End Function

#End Region

#Region " Private Sub MainForm_Closing() Handles Me.Closing"


    ''' <summary>
    ''' Closing the form goes through the same routine as the Exit menu, passing along the
    ''' CancelEventArgs.
    ''' </summary>
    Private Sub MainForm_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        MenuExit_Click(sender, e)

    End Sub


#End Region

#Region " Private Sub NewCalcsNeeded()"


    ''' <summary>
    ''' Runs after a change to key data. It marks the file unsaved, disables printing and copying of
    ''' the gate and flow results so stale output cannot be exported, and enables every compute
    ''' button.
    ''' </summary>
    Private Sub NewCalcsNeeded()
        'Clear all previous flags because new calcs needed by changing key data like type of gate:
        RGate.FileNeedsSaved = True
        Button_PrintGate.Enabled = False
        Button_ClipGate.Enabled = False
        Button_PrintQ.Enabled = False
        Button_ClipQ.Enabled = False
        Button_ComputeRating.Enabled = True
        Button_ComputeRating.Enabled = True
        Button_ComputeFlow.Enabled = True
        Button_ComputeFlow2011.Enabled = True
        Button_ComputeGate.Enabled = True
        Button_ComputeGate2011.Enabled = True
    End Sub


#End Region

#Region " Private Sub TextBox_PageValue_TextChanged() Handles TextBox_PageValue.TextChanged"


    ''' <summary>
    ''' Val yields 0 for text that is not numeric. In gate-opening mode the page value is the target
    ''' flow, divided by QF; otherwise it is the fixed gate opening, divided by LF.
    ''' </summary>
    Private Sub TextBox_PageValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_PageValue.TextChanged
        'Override setting to true done by auto-set of text box:
        FlagRatingTableFresh = False
        Button_PrintRating.Enabled = False
        Button_ClipRating.Enabled = False
        Button_ComputeRating.Enabled = True
        ClearTable()
        If RGate.RatingType = cGateOpenings Then
            RGate.Rating_Q = Val(TextBox_PageValue.Text) / RGate.QF
        Else
            RGate.Rating_Gate = Val(TextBox_PageValue.Text) / RGate.LF
        End If
    End Sub


#End Region

#Region " Private Sub TextBox_yRange_TextChanged() Handles TextBox_y1Min.TextChanged, TextBox_y1Max.TextChanged, TextBox_y3Min.TextChanged, TextBox_y3Max.TextChanged"


    ''' <summary>
    ''' One handler serves four boxes, chosen by the late-bound sender.Name allowed under Option
    ''' Strict Off. Each box stores its depth in internal units by dividing by LF.
    ''' </summary>
    Private Sub TextBox_yRange_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_y1Min.TextChanged, TextBox_y1Max.TextChanged, TextBox_y3Min.TextChanged, TextBox_y3Max.TextChanged
        Select Case sender.Name
            Case "TextBox_y1Min" : RGate.y1_min = Val(TextBox_y1Min.Text) / RGate.LF
            Case "TextBox_y1Max" : RGate.y1_max = Val(TextBox_y1Max.Text) / RGate.LF
            Case "TextBox_y3Min" : RGate.y3_min = Val(TextBox_y3Min.Text) / RGate.LF
            Case "TextBox_y3Max" : RGate.y3_max = Val(TextBox_y3Max.Text) / RGate.LF
        End Select
        'override and force it to say not fresh!!!
        FlagRatingTableFresh = False
        Button_PrintRating.Enabled = False
        Button_ClipRating.Enabled = False
        Button_ComputeRating.Enabled = True

    End Sub


#End Region

#Region " Private Sub ComboBox_yIncrement_SelectedIndexChanged() Handles ComboBox_yIncrement.SelectedIndexChanged"


    ''' <summary>
    ''' The increment is read late-bound from sender.text through Val, so text that is not numeric
    ''' gives 0.
    ''' </summary>
    Private Sub ComboBox_yIncrement_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_yIncrement.SelectedIndexChanged
        RGate.FileNeedsSaved = True
        RGate.y_increment = Val(sender.text)
        'override setting to true done by auto-set of combo box
        FlagRatingTableFresh = False
        Button_PrintRating.Enabled = False
        Button_ClipRating.Enabled = False
        Button_ComputeRating.Enabled = True
    End Sub


#End Region

#Region " Private Sub ComboBox_Precision_SelectedIndexChanged() Handles ComboBox_Precision.SelectedIndexChanged"


    ''' <summary>
    ''' The precision is stored against the current rating type. A fresh table is re-formatted from
    ''' existing data without recomputing.
    ''' </summary>
    Private Sub ComboBox_Precision_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Precision.SelectedIndexChanged
        RGate.FileNeedsSaved = True
        If RGate.RatingType = cTotalFlow Then
            RGate.FlowPrecision = CSng(ComboBox_Precision.Text)
        Else
            RGate.GateOpeningPrecision = CSng(ComboBox_Precision.Text)
        End If
        'override setting to true done by auto-set of combo box...reformat table if it exists
        If FlagRatingTableFresh Then
            MakeColumnHeadings()
            MakeRowHeadings()
            FormatRatingTable()
        End If
    End Sub


#End Region

#Region " Private Sub Button_PrintQ_Click() Handles Button_PrintQ.Click, Button_ClipQ.Click"


    ''' <summary>
    ''' One handler serves both buttons, and sender.name decides between clipboard and printer. The
    ''' header adds depths times LF and a head differential of y1 - y3 + BedDrop, so 4 - 3 + 0.5
    ''' gives 1.5.
    ''' </summary>
    Private Sub Button_PrintQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_PrintQ.Click, Button_ClipQ.Click
        Dim temp As String
        temp = RGate.ThisCheck.QReport
        'build title for Gate report:
        temp &= Chr(13) & Chr(10)
        temp &= Chr(13) & Chr(10)
        temp &= Chr(13) & Chr(10)
        temp &= "  Upstream depth, y1 = " & RGate.TrimmedFormat(RGate.ThisCheck.UpstreamSection.Depth * RGate.LF, "#####0.###") & Chr(9) & RGate.LengthUnitstr(RGate.LengthUnits) & Chr(13) & Chr(10)
        temp &= "Downstream depth, y3 = " & RGate.TrimmedFormat(RGate.ThisCheck.DownstreamSection.Depth * RGate.LF, "#####0.###") & Chr(9) & RGate.LengthUnitstr(RGate.LengthUnits) & Chr(13) & Chr(10)
        'Jan 2001 fix for added bed drop of 2001 model
        temp &= "   Head differential = " & RGate.TrimmedFormat((RGate.ThisCheck.UpstreamSection.Depth - RGate.ThisCheck.DownstreamSection.Depth + RGate.ThisCheck.BedDrop) * RGate.LF, "#####0.###") & Chr(9) & RGate.LengthUnitstr(RGate.LengthUnits) & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        temp &= "RESULTS" & Chr(13) & Chr(10)
        temp &= "............................................................" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        temp &= TextBox_QResults.Text

        ' Tabs are passed through ExpandTabs with a width of 8 before output.
        temp = ExpandTabs(temp, 8)

        If sender.name = "Button_ClipQ" Then
            ' Passing True keeps the text on the clipboard after the application exits.
            Clipboard.SetDataObject(temp, True)
        ElseIf sender.name = "Button_PrintQ" Then
            RGate.MyPrintDocument.Text = temp
            RGate.MyPrintDocument.Font = New System.Drawing.Font("Monospac821 BT", 8)
            RGate.MyPrintDocument.Print()
        End If

    End Sub


#End Region

#Region " Private Sub ButtonPrintGate_Click() Handles Button_PrintGate.Click, Button_ClipGate.Click"


    ''' <summary>
    ''' First re-runs the 2011 gate computation with the same sender, so the report reflects the
    ''' current inputs. It then builds the same header as the flow report, around
    ''' TextBox_GateResults.
    ''' </summary>
    Private Sub ButtonPrintGate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_PrintGate.Click, Button_ClipGate.Click
        Dim temp As String
        'might as well update results if not already performed
        Button_ComputeGate2011_Click(sender, e)
        temp = RGate.ThisCheck.GateReport
        'build title for Gate report:
        temp &= Chr(13) & Chr(10)
        temp &= Chr(13) & Chr(10)
        temp &= Chr(13) & Chr(10)
        temp &= "  Upstream depth, y1 = " & RGate.TrimmedFormat(RGate.ThisCheck.UpstreamSection.Depth * RGate.LF, "#####0.###") & Chr(9) & RGate.LengthUnitstr(RGate.LengthUnits) & Chr(13) & Chr(10)
        temp &= "Downstream depth, y3 = " & RGate.TrimmedFormat(RGate.ThisCheck.DownstreamSection.Depth * RGate.LF, "#####0.###") & Chr(9) & RGate.LengthUnitstr(RGate.LengthUnits) & Chr(13) & Chr(10)
        'Jan 2001 fix for added bed drop of 2001 model
        temp &= "   Head differential = " & RGate.TrimmedFormat((RGate.ThisCheck.UpstreamSection.Depth - RGate.ThisCheck.DownstreamSection.Depth + RGate.ThisCheck.BedDrop) * RGate.LF, "#####0.###") & Chr(9) & RGate.LengthUnitstr(RGate.LengthUnits) & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        temp &= "RESULTS" & Chr(13) & Chr(10)
        temp &= "............................................................" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        temp &= TextBox_GateResults.Text

        temp = ExpandTabs(temp, 8)

        ' Name matching chooses the output, so a sender with any other name builds the report but
        ' does nothing with it.
        If sender.name = "Button_ClipGate" Then
            Clipboard.SetDataObject(temp, True)
        ElseIf sender.name = "Button_PrintGate" Then
            RGate.MyPrintDocument.Text = temp
            RGate.MyPrintDocument.Font = New System.Drawing.Font("Monospac821 BT", 8)
            RGate.MyPrintDocument.Print()
        End If
    End Sub


#End Region

End Class
