' Fills the gate editing controls on the main form from the gates selected in ListBox_Gates, and
' adds and deletes gates in ThisCheck.Gates. Internal values are multiplied by LF (lengths) or QF
' (flow) for display. When several gates are selected, each field shows a value only if every
' selected gate shares it; otherwise it shows "varies". Adding and deleting keep ThisCheck.Gates,
' ListBox_Gates, ListBox_GatesToRate and ListBox_FreeGatesToRate in the same order, then relabel
' them and reset GateNum. Both also raise the FileNeedsSaved and redraw flags, and hold
' SuppressDrawing while they change the collection.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

    '******************************************************************************************
    '*** Subroutines to fill in gate info on the main form

    Private Sub ShowGateDims()
        'This is a big, ugly subroutine
        'It shows data for all selected gates,
        '... except dam and check data, which should can be the same or 'varied' if differnt gates are selected.
        'It is activated when the user clicks the ListBox_Gates
        'It also activates the moving pier boxes when multiple gates are selected


        Dim w, Q, p1, g, Arc, GateHeight As Single
        Dim Radius, TrunnionHeight, GateWidth As Single
        Dim RightPierWidth As Single
        Dim j, FirstGateToShow, LastGate As Integer
        Dim st As String
        Dim CurrGate As RadialGateClass
        Dim MultipleGates As Boolean
        Dim ConsecutiveCount As Boolean
        Dim GateType As Single
        Dim SealType As Single
        Dim wMatch, QMatch, p1Match, KentranceMatch, ArcMatch, GateHeightMatch As Boolean
        Dim TypeMatch, SealTypeMatch, RadiusMatch, TrunnionHeightMatch, GateWidthMatch, MiddlePierWidthMatch As Boolean

        '*** First, show information that does not depend on the number of gates selected:
        UnitsLabelMaster.Text = LengthUnitstr(LengthUnits)
        UnitsLabelTemperature.Text = TemperatureUnitstr(TemperatureUnits)
        UnitsLabelQ.Text = FlowAbbrev(FlowUnits)
        If ThisCheck.Gates.Count = 0 Then
            TextBox_BedDrop.Text = ""
            TextBox_L3.Text = ""
            TextBox_Temperature.Text = ""
            TextBox_SiphonK.Text = ""
        End If
        TextBox_BedDrop.Text = rgate.TrimmedFormat(ThisCheck.BedDrop * LF, "###0.000")
        TextBox_L3.Text = rgate.TrimmedFormat(ThisCheck.L3 * LF, "###0.000")
        TextBox_Temperature.Text = rgate.TrimmedFormat(DisplayTemperature(ThisCheck.WaterTemperature), "###0.00")
        ' SiphonK is converted to display units with LF * QF^-2. Nonzero results below 0.000001,
        ' including negatives, are shown in scientific notation because the eight-decimal fixed
        ' format would round them away. For example, 2E-07 shows as "2.000e-07", while 0 takes the
        ' fixed format.
        If ((ThisCheck.SiphonK * (LF * QF ^ -2)) < 0.000001 And ThisCheck.SiphonK <> 0) Then
            TextBox_SiphonK.Text = VB.Format(ThisCheck.SiphonK * (LF * QF ^ -2), "0.000e+00")
        Else
            TextBox_SiphonK.Text = rgate.TrimmedFormat(ThisCheck.SiphonK * (LF * QF ^ -2), "###0.00000000")
        End If
        '*** Good, that was the easy part.

        If ListBox_Gates.SelectedIndices.Count <= 0 Then
            ComboBox_GateType.SelectedIndex = 0
            TextBox_w.Text = ""
            TextBox_Q.Text = ""
            TextBox_p1.Text = ""
            TextBox_Kentrance.Text = ""
            TextBox_GateArc.Text = ""
            TextBox_GateHeight.Text = ""
            ComboBox_GateSeal.SelectedIndex = 0
            TextBox_Radius.Text = ""
            TextBox_TrunnionHeight.Text = ""
            TextBox_GateWidth.Text = ""
            TextBox_LeftPierWidth.Text = ""
            TextBox_RightPierWidth.Text = ""
            TextBox_MiddlePiersWidth.Text = ""
            Exit Sub
        End If

        ' Selections are counted by walking SelectedIndices. MultipleGates becomes True only when
        ' more than one gate is selected, and it chooses the single-gate or multi-gate branch
        ' below.
        Dim SelectionCount As Integer
        SelectionCount = 0
        For Each j In ListBox_Gates.SelectedIndices
            SelectionCount = SelectionCount + 1
        Next
        If SelectionCount = 0 Then Exit Sub
        st = "Delete Gate"
        If SelectionCount > 1 Then
            st = st & "s"
            MultipleGates = True
        End If
        Button_DeleteGates.Text = st
        Button_DeleteGates.Enabled = (SelectionCount > 0)
        If Not MultipleGates Then
            ' For one gate, values are copied straight from the gate. Lengths are scaled by LF and
            ' SetQ by QF, while Kentrance and Arc are shown unscaled.
            j = ListBox_Gates.SelectedIndex
            CurrGate = ThisCheck.Gates.Item(j)
            ComboBox_GateType.SelectedIndex = CurrGate.GateType
            TextBox_w.Text = CurrGate.GateOpening * LF
            TextBox_Q.Text = CurrGate.SetQ * QF
            TextBox_p1.Text = CurrGate.p1 * LF
            TextBox_Kentrance.Text = CurrGate.Kentrance
            TextBox_GateArc.Text = CurrGate.Arc
            TextBox_GateHeight.Text = rgate.TrimmedFormat(CurrGate.GateHeight * LF, "####0.0##")
            ComboBox_GateSeal.SelectedIndex = CurrGate.SealType
            TextBox_Radius.Text = CurrGate.Radius * LF
            TextBox_TrunnionHeight.Text = CurrGate.TrunnionHeight * LF
            TextBox_GateWidth.Text = CurrGate.GateWidth * LF
            TextBox_LeftPierWidth.Text = CurrGate.LeftPierWidth * LF
            TextBox_RightPierWidth.Text = CurrGate.RightPierWidth * LF
            TextBox_MiddlePiersWidth.Text = ""
            ' The radial-only group is usable only when this gate's type is type_Radial.
            GroupBox_Radial.Enabled = (CurrGate.GateType = type_Radial)
            LastGate = ListBox_Gates.Items.Count - 1
            ' The left pier box is disabled for the gate at index 0 and the right pier box for the
            ' last gate in the list.
            TextBox_LeftPierWidth.Enabled = j <> 0
            TextBox_RightPierWidth.Enabled = j <> LastGate
            'Permenantly locked middle pier width to zero
            TextBox_MiddlePiersWidth.Enabled = False
            Label_LeftPierWidth.Enabled = j <> 0
            Label_RightPierWidth.Enabled = j <> LastGate
            Label_MiddlePiersWidth.Enabled = False
            ' DoEvents lets pending window messages run before returning.
            DoEvents()
            Exit Sub
        End If


        '*** Now show all gate dimensions for multiple selected gates
        '*** Are all the gates consecutive? Set ConsecutiveCount.
        Dim FirstItem, HasFirstGate, LastItem As Boolean
        Dim HighGate As Integer

        ' This loop relies on SelectedIndices arriving in ascending order. For example, selecting
        ' 2, 3 and 4 leaves ConsecutiveCount True and HighGate at 4, while selecting 2 and 4 sets
        ' it False. HasFirstGate and LastItem record whether the selection touches either end of
        ' the list.
        ConsecutiveCount = True
        FirstItem = True
        For Each j In ListBox_Gates.SelectedIndices
            If j = 0 Then HasFirstGate = True
            If j = ListBox_Gates.Items.Count - 1 Then LastItem = True
            If FirstItem Then
                HighGate = j
                FirstItem = False
            Else
                If j = HighGate + 1 Then
                    HighGate = j
                Else
                    ConsecutiveCount = False
                End If
            End If
        Next j
        ' Outer pier boxes are disabled if the selection includes an end gate. The middle pier box
        ' is editable only for an unbroken run of gates.
        TextBox_LeftPierWidth.Enabled = Not HasFirstGate
        TextBox_RightPierWidth.Enabled = Not LastItem
        TextBox_MiddlePiersWidth.Enabled = ConsecutiveCount
        Label_LeftPierWidth.Enabled = Not HasFirstGate
        Label_RightPierWidth.Enabled = Not LastItem
        Label_MiddlePiersWidth.Enabled = ConsecutiveCount
        FirstItem = True

        ' The first selected gate supplies the reference values and sets every Match flag True.
        ' Each later gate ANDs in an exact Single equality, so a single differing gate turns that
        ' field into "varies".
        For Each j In ListBox_Gates.SelectedIndices
            CurrGate = ThisCheck.Gates.Item(j)
            If FirstItem Then
                FirstGateToShow = j
                TextBox_BedDrop.Text = rgate.TrimmedFormat(ThisCheck.BedDrop * LF, "###0.000")
                ' L3 is rewritten here from the first selected gate's own L3 rather than from
                ' ThisCheck.L3.
                TextBox_L3.Text = rgate.TrimmedFormat(CurrGate.L3 * LF, "###0.000")
                TextBox_Temperature.Text = rgate.TrimmedFormat(DisplayTemperature(ThisCheck.WaterTemperature), "###0.00")
                ' When SiphonK falls in the small nonzero range, the box is left alone, so the
                ' scientific-notation text written earlier stays.
                If ThisCheck.SiphonK * (LF * QF ^ -2) >= 0.000001 Or ThisCheck.SiphonK = 0 Then TextBox_SiphonK.Text = rgate.TrimmedFormat(ThisCheck.SiphonK * (LF * QF ^ -2), "###0.00000000")
                w = CurrGate.GateOpening
                Q = CurrGate.SetQ
                p1 = CurrGate.p1
                g = CurrGate.Kentrance
                Arc = CurrGate.Arc
                GateHeight = CurrGate.GateHeight
                GateType = CurrGate.GateType
                SealType = CurrGate.SealType
                Radius = CurrGate.Radius
                TrunnionHeight = CurrGate.TrunnionHeight
                GateWidth = CurrGate.GateWidth
                RightPierWidth = CurrGate.RightPierWidth
                wMatch = True
                QMatch = True
                p1Match = True
                KentranceMatch = True
                TypeMatch = True
                ArcMatch = True
                GateHeightMatch = True
                SealTypeMatch = True
                RadiusMatch = True
                TrunnionHeightMatch = True
                GateWidthMatch = True
                MiddlePierWidthMatch = True
                FirstItem = False
            Else
                wMatch = wMatch And (w = CurrGate.GateOpening)
                QMatch = QMatch And (Q = CurrGate.SetQ)
                p1Match = p1Match And (p1 = CurrGate.p1)
                KentranceMatch = KentranceMatch And (g = CurrGate.Kentrance)
                ArcMatch = ArcMatch And (Arc = CurrGate.Arc)
                GateHeightMatch = GateHeightMatch And (GateHeight = CurrGate.GateHeight)
                TypeMatch = TypeMatch And (GateType = CurrGate.GateType)
                SealTypeMatch = SealTypeMatch And (SealType = CurrGate.SealType)
                RadiusMatch = RadiusMatch And (Radius = CurrGate.Radius)
                TrunnionHeightMatch = TrunnionHeightMatch And (TrunnionHeight = CurrGate.TrunnionHeight)
                GateWidthMatch = GateWidthMatch And (GateWidth = CurrGate.GateWidth)
                ' This compares the first gate's right pier with each later gate's left pier. For
                ' example, if the first gate's right pier is 1.5 and the later gates' left piers
                ' are both 1.5, the middle box shows 1.5 * LF. Right piers of the later gates are
                ' not compared.
                MiddlePierWidthMatch = MiddlePierWidthMatch And (RightPierWidth = CurrGate.LeftPierWidth)
                ' After the loop, HighGate holds the last selected index, which supplies the run's
                ' right pier below.
                HighGate = j
            End If
        Next j
        ' Matching values are written first, and the fields that differ are overwritten with
        ' "varies" afterward.
        If wMatch Then TextBox_w.Text = w * LF
        If QMatch Then TextBox_Q.Text = Q * QF
        If p1Match Then TextBox_p1.Text = p1 * LF
        If KentranceMatch Then TextBox_Kentrance.Text = g
        If ArcMatch Then TextBox_GateArc.Text = Arc
        If GateHeightMatch Then TextBox_GateHeight.Text = rgate.TrimmedFormat(GateHeight * LF, "####0.0##")
        If TypeMatch Then ComboBox_GateType.SelectedIndex = GateType
        If SealTypeMatch Then ComboBox_GateSeal.SelectedIndex = SealType
        If RadiusMatch Then TextBox_Radius.Text = Radius * LF
        If TrunnionHeightMatch Then TextBox_TrunnionHeight.Text = TrunnionHeight * LF
        If GateWidthMatch Then TextBox_GateWidth.Text = GateWidth * LF
        ' For a consecutive run, the left pier comes from the first selected gate and the right
        ' pier from the last one. Non-consecutive selections leave the pier boxes untouched.
        If ConsecutiveCount Then
            TextBox_LeftPierWidth.Text = ThisCheck.Gates.Item(FirstGateToShow).LeftPierWidth * LF
            TextBox_RightPierWidth.Text = ThisCheck.Gates.Item(HighGate).RightPierWidth * LF
            If MiddlePierWidthMatch Then TextBox_MiddlePiersWidth.Text = RightPierWidth * LF
        End If
        If Not wMatch Then TextBox_w.Text = "varies"
        If Not QMatch Then TextBox_Q.Text = "varies"
        If Not p1Match Then TextBox_p1.Text = "varies"
        If Not KentranceMatch Then TextBox_Kentrance.Text = "varies"
        If Not ArcMatch Then TextBox_GateArc.Text = "varies"
        If Not GateHeightMatch Then TextBox_GateHeight.Text = "varies"
        If Not TypeMatch Then ComboBox_GateType.SelectedItem = "varies"
        If Not SealTypeMatch Then ComboBox_GateSeal.SelectedItem = "varies"
        If Not RadiusMatch Then TextBox_Radius.Text = "varies"
        If Not TrunnionHeightMatch Then TextBox_TrunnionHeight.Text = "varies"
        If Not GateWidthMatch Then TextBox_GateWidth.Text = "varies"
        ' The radial group is enabled only when every selected gate is radial.
        GroupBox_Radial.Enabled = (TypeMatch And (GateType = type_Radial))

        If ConsecutiveCount Then
            If Not MiddlePierWidthMatch Then TextBox_MiddlePiersWidth.Text = "varies"
        End If
    End Sub

    Private Sub Button_AddGate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_AddGate.Click
        'Pop up the AddGateDialog to add a gate
        Dim i As Integer

        ' Pending edits are stored before the dialog opens, so the gate data the dialog works from
        ' is current.
        StoreGateDims()
        DoEvents()
        ' The empty loop leaves i at the last selected index, because indices ascend. The default
        ' insertion point is therefore just after that gate. With no selection, i stays 0 and the
        ' default is 1.
        For Each i In ListBox_Gates.SelectedIndices
        Next
        AddGateDialog.DefaultGate = i + 1
        ' Drawing is suppressed while the dialog is up. The check and the gate profile are redrawn
        ' once afterward, whether or not gates were added.
        SuppressDrawing = True
        AddGateDialog.ShowDialog()
        If AddGateDialog.DialogResult = DialogResult.OK Then
            AddGate(AddGateDialog.NumGates, AddGateDialog.atGate)
        End If
        DoEvents()
        SuppressDrawing = False
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
        DrawGateProfile()
    End Sub
   
    Private Sub AddGate(ByVal nGates As Integer, ByVal atGate As Integer)
        'Add one or more gate to the data structure
        Dim atGate0, j As Integer, k As Integer
        Dim i As Integer
        Dim NewGate As RadialGateClass
        Dim GatePtr As RadialGateClass

        ' Requests with no gates, or with a position outside 0..Count, are ignored. Count itself
        ' is allowed and means appending at the end.
        If nGates > 0 And atGate >= 0 And atGate <= ThisCheck.Gates.Count Then
            FileNeedsSaved = True
            RedrawStructureNeeded = True
            RedrawProfileNeeded = True
            k = atGate
            atGate0 = atGate
            For j = 1 To nGates
                NewGate = New RadialGateClass
                ' k advances after each insert, except in the empty-collection case, so several
                ' new gates land side by side starting at atGate.
                ThisCheck.Gates.Insert(k, NewGate, ThisCheck)
                i = k
                ' A count of 1 means the collection was empty, so the check and the new gate get
                ' fixed starting values. The depths H1 and y3 are taken from the sections set just
                ' above.
                If ThisCheck.Gates.Count = 1 Then
                    'This is the only gate...
                    'This is not SUPPOSED to happen in this application... always 2 gates, at least
                    With ThisCheck
                        .UpstreamSection.Depth = 10
                        .DownstreamSection.Depth = 7
                        .BedDrop = 2
                        .L3 = 20
                        .WaterTemperature = 15
                    End With
                    GatePtr = ThisCheck.Gates.Item(0)
                    With GatePtr
                        .GateType = type_Radial
                        .Arc = 60
                        .GateWidth = 15
                        .H1 = ThisCheck.UpstreamSection.Depth
                        .LeftPierWidth = 0
                        .Radius = 15
                        .RightPierWidth = 0
                        .SealType = seal_Sharp
                        .TrunnionHeight = 12
                        .Cca = 0.61
                        .Ccb = 0
                        .GateOpening = 1
                        .p1 = 1
                        .y3 = ThisCheck.DownstreamSection.Depth
                        .SetQ = 150
                    End With
                Else
                    If k = 0 Then
                        'This new gate is at the begining of the collection. 
                        'Copfy the first gate into the second gate's position
                        ThisCheck.Gates.Copy(1, 0)
                        ' The new front gate takes gate 1's right pier, or 1 if that is zero, and
                        ' gate 1's left pier is matched to it. Its own left pier is 0 because it
                        ' is now the outer end.
                        If (ThisCheck.Gates.Item(1).RightPierWidth <> 0) Then
                            ThisCheck.Gates.Item(0).RightPierWidth = ThisCheck.Gates.Item(1).RightPierWidth
                        Else
                            ThisCheck.Gates.Item(0).RightPierWidth = 1
                        End If
                        ThisCheck.Gates.Item(1).LeftPierWidth = ThisCheck.Gates.Item(0).RightPierWidth
                        ThisCheck.Gates.Item(0).LeftPierWidth = 0
                    Else
                        'The copy gets the pier widths from the previous gate
                        ThisCheck.Gates.Copy(k - 1, k)
                        'And starts out with a pair of duplicated piers
                        If ThisCheck.Gates.Item(k - 1).RightPierWidth <> 0 Then
                            ThisCheck.Gates.Item(k).LeftPierWidth = ThisCheck.Gates.Item(k - 1).RightPierWidth
                        Else
                            If ThisCheck.Gates.Item(k - 1).LeftPierWidth <> 0 Then
                                ThisCheck.Gates.Item(k).LeftPierWidth = ThisCheck.Gates.Item(k - 1).LeftPierWidth
                            Else
                                ThisCheck.Gates.Item(k).LeftPierWidth = 1 / LF
                            End If
                            ThisCheck.Gates.Item(k - 1).RightPierWidth = ThisCheck.Gates.Item(k).LeftPierWidth
                            ThisCheck.Gates.Item(k).RightPierWidth = ThisCheck.Gates.Item(k).LeftPierWidth
                            ' Example: the last gate has left 1.5 and right 0, and one gate is
                            ' added at the end. The previous gate's right pier and the new gate's
                            ' left pier both become 1.5, and the new gate's right pier is reset to
                            ' 0 as the new outer end.
                            If j = nGates And k = ThisCheck.Gates.Count - 1 Then
                                ThisCheck.Gates.Item(k).RightPierWidth = 0
                            End If
                        End If

                    End If
                    k = k + 1
                End If
                ' Labels are inserted at i for now, because later gates shift down. The loop after
                ' this relabels everything.
                ListBox_Gates.Items.Insert(i, GateType_string(ThisCheck.Gates.Item(i).GateType) & " Gate " & i + 1)
                ListBox_GatesToRate.Items.Insert(i, GateType_string(ThisCheck.Gates.Item(i).GateType) & " Gate " & i + 1)
                ListBox_FreeGatesToRate.Items.Insert(i, GateType_string(ThisCheck.Gates.Item(i).GateType) & " Gate " & i + 1)
            Next
            k = 0
            ' RunListBoxGatesEvents stays False while items are relabeled, so the listbox handlers
            ' are held off until relabelling is done.
            GatesSelected = False 'Tell the listbox to do its thing
            RunListBoxGatesEvents = False 'Kill all the events unless the Listbox_Gates event was called this was.
            Do While k < ThisCheck.Gates.Count
                ListBox_Gates.Items.Item(k) = GateType_string(ThisCheck.Gates.Item(k).GateType) & " Gate " & k + 1
                ListBox_GatesToRate.Items.Item(k) = GateType_string(ThisCheck.Gates.Item(k).GateType) & " Gate " & k + 1
                ListBox_FreeGatesToRate.Items.Item(k) = GateType_string(ThisCheck.Gates.Item(k).GateType) & " Gate " & k + 1
                ' GateNum is kept 1-based and equal to the gate's list position.
                ThisCheck.Gates.Item(k).GateNum = k + 1
                k = k + 1
            Loop

            RunListBoxGatesEvents = True
            ListBox_Gates.ClearSelected()

            ' The newly added gates become the selection. GatesSelected is reset before each
            ' SetSelected call.
            For j = atGate0 To atGate0 + nGates - 1
                GatesSelected = False 'Tell the listbox to do its thing
                ListBox_Gates.SetSelected(j, True)
            Next
        End If
    End Sub

    Private Sub Button_DeleteGates_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_DeleteGates.Click
        Dim SelectionCount, j, k(), i, NumGates, l As Integer
        FileNeedsSaved = True
        RedrawStructureNeeded = True
        RedrawProfileNeeded = True
        SelectionCount = 0
        For Each j In ListBox_Gates.SelectedIndices
            SelectionCount = SelectionCount + 1
        Next j
        ' Selected indices are stored in reverse, highest first, so each removal leaves the
        ' indices still to be removed unchanged. For example, selecting 1 and 3 gives k = {3, 1},
        ' so gate 3 is removed before gate 1.
        ReDim k(SelectionCount)
        NumGates = SelectionCount - 1
        For Each j In ListBox_Gates.SelectedIndices
            k(NumGates) = j
            NumGates = NumGates - 1
        Next j
        ' BeginUpdate holds repainting of ListBox_Gates only, while SuppressDrawing holds the
        ' check drawing.
        ListBox_Gates.BeginUpdate()
        SuppressDrawing = True
        For j = 0 To SelectionCount - 1
            l = k(j)
            ' Each gate is removed at the same index from all three listboxes and from
            ' ThisCheck.Gates, which keeps them in step.
            ListBox_Gates.Items.RemoveAt(l)
            ListBox_GatesToRate.Items.RemoveAt(l)
            ListBox_FreeGatesToRate.Items.RemoveAt(l)
            ThisCheck.Gates.Remove(l)
        Next
        ' The remaining gates are relabeled and renumbered 1..Count, so the names have no gaps
        ' after deletion.
        For i = 0 To ListBox_Gates.Items.Count - 1
            ListBox_Gates.Items.Item(i) = GateType_string(ThisCheck.Gates.Item(i).GateType) & " Gate " & i + 1
            ListBox_GatesToRate.Items.Item(i) = GateType_string(ThisCheck.Gates.Item(i).GateType) & " Gate " & i + 1
            ListBox_FreeGatesToRate.Items.Item(i) = GateType_string(ThisCheck.Gates.Item(i).GateType) & " Gate " & i + 1
            ThisCheck.Gates.Item(i).GateNum = i + 1
        Next i
        ListBox_Gates.EndUpdate()
        ' The first gate is selected if any gates remain. If none remain, the selection is left
        ' empty.
        If ListBox_Gates.Items.Count > 0 Then ListBox_Gates.SelectedIndex = 0
        SuppressDrawing = False
        ThisCheck.DrawCheck(PictureBox_Check, True, True, True)
    End Sub

    Private Sub ForceTextBoxNumericInput(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_BedDrop.KeyPress, TextBox_L3.KeyPress, TextBox_b3.KeyPress, TextBox_Z3.KeyPress, TextBox_b1.KeyPress, TextBox_Z1.KeyPress, TextBox_y1.KeyPress, TextBox_y3.KeyPress, TextBox_p1.KeyPress, TextBox_GateWidth.KeyPress, TextBox_LeftPierWidth.KeyPress, TextBox_RightPierWidth.KeyPress, TextBox_MiddlePiersWidth.KeyPress, TextBox_w.KeyPress, TextBox_Q.KeyPress, TextBox_y1Max.KeyPress, TextBox_y1Min.KeyPress, TextBox_y3Max.KeyPress, TextBox_y3Min.KeyPress, TextBox_UpDepth.KeyPress, TextBox_DownDepth.KeyPress, TextBox_FreeRowMax.KeyPress, TextBox_FreeRowMin.KeyPress, TextBox_Freey1Min.KeyPress, TextBox_Freey1Max.KeyPress, TextBox_SiphonK.KeyPress
        '*** This subroutine keeps users from entering garbage in the textboxes that should contain only numeric data
        '*** It also calls commands to Store the input when the user presses return
        NumericKey(eventArgs)
        ' The Enter key arrives as character code 13. When it does, the sending box is validated
        ' and then everything is stored and redrawn.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            ManuallyValidateInput(eventSender)
            Store_and_Redraw_After_Validating_Input()
        End If
    End Sub
    Private Sub LockCheckWidth(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_Width_Gates_and_Piers.KeyPress
        ' Marking every key press as handled discards all typing, so this width box cannot be
        ' edited from the keyboard.
        eventArgs.Handled = True
    End Sub

End Class
