' Draws a side-profile sketch of the selected gates, lays out the results tab, and handles
' opening, saving and closing check files and the ten-entry recent-files menu. Paint chooses work
' by tab: tab 1 resizes its picture boxes, then calls DrawGateProfile, which runs only when
' SuppressDrawing is off, RedrawProfileNeeded is set and tab 1 is shown. Its early exits for no
' selection or varying gates leave RedrawProfileNeeded set. OpenFile holds SuppressDrawing on
' while ThisCheck.Load runs and the gate lists are refilled, then draws. MenuOpen runs MenuClose
' first, which may go through Save As and reports a cancel in gCancelFileClose. Successful loads
' and saves reorder RecentFiles(1..10) and rebuild the menu.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the sketch in stages. It reads y2, yJ, flow type and contraction coefficient from the
    ''' last selected gate and gate geometry from the shared text boxes into RadialParams, then
    ''' sizes the world box from every gate in the check. It then draws the floor outline, the gate,
    ''' the upstream and downstream water lines, and the jet under the gate, choosing Bézier shapes
    ''' by flow regime.
    ''' </summary>
    Private Sub DrawGateProfile()

        Dim GaugingLabelString As String
        Dim BigC As Single
        Dim GatesVary As Boolean
        Dim LastGate As Integer
        Dim yJ As Single
        Dim lcy3 As Single
        Dim ly As Single, lx As Single
        Dim GatePen As Pen
        Dim ForegroundY3 As Single
        Dim LabelPen As Pen
        Dim LabelFont As Font
        Dim FlipFlag As Boolean
        Dim RadialParams As New RadialGateClass
        Dim ThisGate As RadialGateClass
        Dim GateRadiusPen As Pen
        Dim ShutterDepth As Single
        Dim GateSelectedIndex As Integer
        Dim ThisCanvas As New CanvasClass
        Dim BoxHeight As Single, BoxWidth As Single
        Dim ltrunny As Single
        Dim SldgPen As Pen
        Dim lcx As Single
        Dim BlackFillbrush As SolidBrush
        Dim STopFillBrush As Pen
        Dim WaterSurfacePen As Pen

        Dim LightGrayFillBrush As New SolidBrush(Color.LightGray)
        BlackFillbrush = New SolidBrush(Color.Black)
        GatePen = New Pen(Color.Black)
        GateRadiusPen = New Pen(Color.Blue)
        SldgPen = New Pen(Color.LightGray)
        STopFillBrush = New Pen(Color.Black)
        WaterSurfacePen = New Pen(Color.DarkCyan)
        LabelPen = New Pen(Color.Gray)
        LabelFont = New Font("Arial", 8)

        Dim a4, a6, a6a As Single
        Dim a7, a8, a9 As Single
        Dim c2, c3, c4 As Single
        Dim c6, c9, c10 As Single
        Dim p1label, p3label As Single
        Dim n1, DsFloorY As Single
        Dim LipX, lGateOpening As Single
        Dim VenaY, VenaY0, Ctrl2Y As Single
        Dim cx1, cy1, cx2, cy2, cx3, cy3, cx4, cy4, frac As Single
        Dim lcy As Single
        Dim GateOpeningNumeric As Single

        If SuppressDrawing Then Exit Sub
        If RedrawProfileNeeded = False Then Exit Sub
        If TabControl1.SelectedIndex <> 1 Then Exit Sub

        ' Set up the Profile drawing, empty it and set the size
        With ThisCanvas
            .picbox = PictureBox_GateProfile
            .ScaleWidth = 1
            .ScaleHeight = 1
            .xMin = 0
            .yMin = 0
            .Clear()
        End With

        ' Display a warning message if the gate dimensions are invalid
        If WarningLabel.Visible Then
            Dim tempsformat As New Drawing.StringFormat
            tempsformat.Alignment = StringAlignment.Center
            With ThisCanvas
                .DrawTextFormatted("Invalid gate dimensions.", New Font("Arial", 8), Color.Red, .xMin + .ScaleWidth / 2, .yMin + .ScaleHeight / 2, tempsformat)
            End With
        End If

        If TextBox_QResults.Text = "TextBox_QResults" And TextBox_GateResults.Text = "TextBox_GateResults" Then
            If y1y3Warning.Visible = False Then
                GateOpeningNumeric = ThisCheck.SubmergedFlow
            End If
        End If

        ' With several gates selected, each pass of the loop overwrites the hydraulic values, so
        ' the drawing uses the last selected gate.
        Select Case ListBox_Gates.SelectedItems.Count

            Case 0
                ' no gate selected
                Dim tempsformat As New Drawing.StringFormat
                tempsformat.Alignment = StringAlignment.Center
                With ThisCanvas
                    .DrawTextFormatted("No gates selected.", New Font("Arial", 8), Color.Black, .xMin + .ScaleWidth / 2, .yMin + .ScaleHeight / 2, tempsformat)
                End With
                Exit Sub

            Case 1
                ' single gate selected
                GaugingLabelString = "Gate " & ListBox_Gates.SelectedIndex + 1
                ForegroundY3 = ThisCheck.Gates(ListBox_Gates.SelectedIndex).y3
                ' y2 and yJ are capped at the gate's own y3.
                RadialParams.y2 = Math.Min(ThisCheck.Gates(ListBox_Gates.SelectedIndex).y2, ForegroundY3)
                yJ = Math.Min(ThisCheck.Gates(ListBox_Gates.SelectedIndex).yJ, ForegroundY3)
                RadialParams.FlowType = ThisCheck.Gates(ListBox_Gates.SelectedIndex).FlowType
                BigC = ThisCheck.Gates(ListBox_Gates.SelectedIndex).ContractionCoefficient

            ' Builds a compact label, collapsing runs of consecutive indices. Example: indices
            ' 0,1,2,4 give "Gates 1", then "Gates 1-2", then "Gates 1-3", then "Gates 1-3, 5".
            Case Is > 1
                ' more than 1 gate selected
                GaugingLabelString = "Gates "
                FlipFlag = True

                For Each GateSelectedIndex In ListBox_Gates.SelectedIndices
                    If FlipFlag Then
                        FlipFlag = False
                    Else
                        If GateSelectedIndex = LastGate + 1 Then
                            ' Tests whether the label ends in "-" followed by the previous gate's
                            ' displayed number. If it does, that number is cut off so the range is
                            ' extended rather than chained, as in turning "1-2" into "1-3".
                            If Strings.Left(Strings.Right(GaugingLabelString, 1 + Len(CStr(LastGate + 1))), 1) = "-" Then
                                GaugingLabelString = Strings.Left(GaugingLabelString, Len(GaugingLabelString) - 1 - Len(CStr(LastGate + 1))) & "-"
                            Else
                                GaugingLabelString = GaugingLabelString & "-"
                            End If
                        Else
                            GaugingLabelString = GaugingLabelString & ", "
                        End If
                    End If
                    GaugingLabelString = GaugingLabelString & GateSelectedIndex + 1
                    ForegroundY3 = ThisCheck.Gates(GateSelectedIndex).y3
                    RadialParams.y2 = Math.Min(ThisCheck.Gates(GateSelectedIndex).y2, ForegroundY3)
                    yJ = Math.Min(ThisCheck.Gates(GateSelectedIndex).yJ, ForegroundY3)
                    RadialParams.FlowType = ThisCheck.Gates(GateSelectedIndex).FlowType
                    BigC = ThisCheck.Gates(GateSelectedIndex).ContractionCoefficient
                    LastGate = GateSelectedIndex
                Next

        End Select

        ' check if any gate parameters are varying
        If TextBox_GateArc.Text = "varies" Then
            GatesVary = True
        End If
        If TextBox_w.Text = "varies" Then
            GatesVary = True
        End If
        ' Combo index 3 is treated the same as a "varies" text value.
        If ComboBox_GateType.SelectedIndex = 3 Then
            GatesVary = True
        End If
        If TextBox_p1.Text = "varies" Then
            GatesVary = True
        End If
        ' Radius and trunnion height only count as varying when the gate type index is 0.
        If ComboBox_GateType.SelectedIndex = 0 And TextBox_Radius.Text = "varies" Then
            GatesVary = True
        End If
        If ComboBox_GateType.SelectedIndex = 0 And TextBox_TrunnionHeight.Text = "varies" Then
            GatesVary = True
        End If

        ' display the gate Label information text in the upper left corner
        With ThisCanvas
            .DrawText(GaugingLabelString, New Font("Arial", 8), Color.Black, .xMin, .yMin + .ScaleHeight)

            If GatesVary Then
                Dim tempsformat As New Drawing.StringFormat
                tempsformat.Alignment = StringAlignment.Center
                .DrawTextFormatted("Selected gates vary.", New Font("Arial", 8), Color.Black, .xMin + .ScaleWidth / 2, .yMin + .ScaleHeight / 2, tempsformat)
                ' Leaves before any geometry is drawn, and RedrawProfileNeeded stays set.
                Exit Sub
            End If
        End With

        ShutterDepth = 0
        With RadialParams
            .MyCheck = ThisCheck
            .GateType = ComboBox_GateType.SelectedIndex
            ' Val returns 0 for text that does not start with a number. Lengths are divided by LF,
            ' while the arc angle is not.
            .Arc = Val(TextBox_GateArc.Text)
            .Radius = Val(TextBox_Radius.Text) / LF
            .TrunnionHeight = Val(TextBox_TrunnionHeight.Text) / LF
            .GateOpening = Val(TextBox_w.Text) / LF
            .SealType = ComboBox_GateSeal.SelectedIndex
            .p1 = Val(TextBox_p1.Text) / LF
            ' IIf evaluates both branches. A radial gate uses its radius. Otherwise the largest of
            ' 4×width, 6×opening, |p1| and |p3| is used. For example, width 2, opening 0.5, p1 0.3
            ' and p3 -0.2 give 8.
            ShutterDepth = IIf(.GateType = type_Radial, .Radius, Math.Max(Math.Max(4 * .GateWidth, 6 * .GateOpening), Math.Max(Math.Abs(.p1), Math.Abs(.p3))))
        End With

        ' find the maximum gate radius and depth to be shown.
        BoxHeight = 0
        BoxWidth = 0
        ' All gates in the check feed the box, not just the selected ones, so the scale does not
        ' change as the selection changes. Example width: ShutterDepth 4, p1 0.5, p3 0.2 give
        ' 1.5×(5+1+0.4)=9.6.
        For Each ThisGate In ThisCheck.Gates
            With ThisGate
                BoxHeight = Math.Max(Math.Max(.MyCheck.UpstreamSection.MaxDepth, Math.Max(.TopElev, .TrunnionHeight) + Math.Max(.p1, .p3)), BoxHeight)
                BoxWidth = Math.Max(BoxWidth, 1.5 * (1.25 * ShutterDepth + 2 * ThisGate.p1 + 2 * ThisGate.p3))
            End With
        Next

        ' This section checks the proportions of the profile drawing and makes sure that things
        ' don't wind up illegably small or too close to the edges.
        If BoxHeight / BoxWidth > PictureBox_GateProfile.Height / PictureBox_GateProfile.Width Then
            ly = BoxHeight * 1.2
            lx = ly * PictureBox_GateProfile.Width / PictureBox_GateProfile.Height
        Else
            lx = BoxWidth
            ly = lx * PictureBox_GateProfile.Height / PictureBox_GateProfile.Width
        End If

        ' Pens for the gate symbol
        GatePen.Width = 2
        SldgPen.Width = 2

        With ThisCanvas
            ' Set scaling of the ProfileCanvas
            .ScaleHeight = ly
            ' Lowers the bottom edge by any positive p3−p1, then centres the box vertically. With
            ' ly 4.8, BoxHeight 3 and p3−p1 of −0.3, yMin is −0.9.
            .yMin = -Math.Max(0, RadialParams.p3 - RadialParams.p1) - 0.5 * (ly - BoxHeight)
            .ScaleWidth = lx
            ' Centres BoxWidth horizontally. It is 0 when lx equals BoxWidth.
            .xMin = (BoxWidth - lx) / 2

            GatePen.Color = Color.Green
            ' The floor is drawn as a chain of segments, each from (a4,a6) to (a6a,c9). In order:
            ' the green approach at elevation 0, a rise of p1 over a run of 2·p1, the black sill
            ' of length ShutterDepth, the gray drop by p3 over 2·|p3|, and a flat run to the right
            ' edge.
            a4 = .xMin
            a6 = 0
            a6a = 0.25 * ShutterDepth
            c9 = 0
            .DrawLine(GatePen, a4, a6, a6a, c9)

            a4 = a6a : a6 = c9
            a6a = a6a + 2 * RadialParams.p1
            c9 = c9 + RadialParams.p1
            .DrawLine(GatePen, a4, a6, a6a, c9)

            a4 = a6a : a6 = c9
            a6a = a6a + ShutterDepth
            c9 = c9

            ' 30% along the sill. This is the x position of a non-radial shutter and where its
            ' water lines end.
            p1label = 0.7 * a4 + 0.3 * a6a

            GatePen.Color = Color.Black
            .DrawLine(GatePen, a4, a6, a6a, c9)

            GatePen.Color = Color.Gray
            a4 = a6a : a6 = c9
            a6a = a6a + 2 * Math.Abs(RadialParams.p3)
            c9 = c9 - RadialParams.p3
            .DrawLine(GatePen, a4, a6, a6a, c9)

            ' a8 is the downstream end of the sill, and a9 is the trunnion elevation
            ' p1+TrunnionHeight above it. a7 is where the downstream flat begins and later offsets
            ' the y3 label.
            a7 = a6a : a8 = a4 : a9 = a6 + RadialParams.TrunnionHeight
            a4 = a6a : a6 = c9 : a6a = .xMin + .ScaleWidth : c9 = c9
            .DrawLine(GatePen, a4, a6, a6a, c9)

            ' The downstream floor elevation p1−p3, kept as the foot of the y3 dimension line.
            DsFloorY = c9

            If RadialParams.GateType = type_Radial Then
                ' It's radial, draw the trunnion and the arc
                ltrunny = 0.02 * RadialParams.Radius
                .FillEllipse(LightGrayFillBrush, a8, a9, ltrunny, ltrunny)
                GateRadiusPen.Width = 2
                ltrunny = RadialParams.Radius
                ' Angles are in degrees, as the conversion further down shows. The arc starts at
                ' 90+GateLipAngle_Theta and spans Arc. The two rays at 8% and 92% of the arc draw
                ' the arms.
                .DrawArc(GateRadiusPen, a8, a9, ltrunny, ltrunny, 90 + RadialParams.GateLipAngle_Theta, RadialParams.Arc)
                GateRadiusPen.Width = 2
                .DrawRay(GateRadiusPen, a8, a9, RadialParams.GateLipAngle_Theta + 0.08 * RadialParams.Arc, RadialParams.Radius)
                .DrawRay(GateRadiusPen, a8, a9, RadialParams.GateLipAngle_Theta + 0.92 * RadialParams.Arc, RadialParams.Radius)
                ' Decorates the lip: a sharp seal adds nothing, a hard rubber bar gets a thick arc
                ' over the first 5% of the arc, and a music-note seal gets a thin arc plus a dot
                ' at 1.0075×radius from the trunnion, placed using the angle θ plus 1% of the arc.
                Select Case RadialParams.SealType
                    Case seal_Sharp
                    Case seal_HardRubberBar
                        STopFillBrush.Width = 2
                        .DrawArc(STopFillBrush, a8, a9, ltrunny, ltrunny, 90 + RadialParams.GateLipAngle_Theta, 0.05 * RadialParams.Arc)
                    Case seal_MusicNote
                        STopFillBrush.Color = Color.Black
                        BlackFillbrush.Color = Color.Black
                        STopFillBrush.Width = 1
                        .DrawArc(STopFillBrush, a8, a9, ltrunny, ltrunny, 90 + RadialParams.GateLipAngle_Theta, 0.05 * RadialParams.Arc)
                        lcx = ltrunny * 1.0075
                        lcy = Math.Cos((RadialParams.GateLipAngle_Theta + 0.01 * RadialParams.Arc) * Math.PI / 180) * lcx
                        c4 = a9 - lcy
                        c3 = a8 - Math.Sqrt(lcx ^ 2 - lcy ^ 2)
                        .FillEllipse(BlackFillbrush, c3, c4, ltrunny * 0.015, ltrunny * 0.015)
                End Select

            Else
                ' Not a radial gate, draw the shutter as a thick line
                GateRadiusPen.Width = 5
                a4 = p1label
                a6 = Math.Max(RadialParams.MyCheck.UpstreamSection.Depth, RadialParams.p1 + RadialParams.GateOpening) * 1.1
                .DrawLine(GateRadiusPen, a4, a6, a4, RadialParams.p1 + RadialParams.GateOpening)
            End If

            ' Draw the upstream pressure gaguge line
            WaterSurfacePen.Width = 2
            a4 = .xMin : a6 = ThisCheck.UpstreamSection.Depth
            ' An upstream depth below the opening or above the gate top (TopElev+p1) is replaced
            ' by the midpoint of opening and TopElev plus p1. For example, opening 0.5, TopElev 2
            ' and p1 0.3 give 1.55.
            If a6 < RadialParams.GateOpening Or a6 > (RadialParams.TopElev + RadialParams.p1) Then a6 = 0.5 * (RadialParams.GateOpening + RadialParams.TopElev) + RadialParams.p1
            If RadialParams.GateType = type_Radial Then
                ' It's a radial gate.
                lcy3 = Math.Asin((a6 - RadialParams.p1 - RadialParams.TrunnionHeight) / RadialParams.Radius)
                a6a = a8 - (RadialParams.Radius * Math.Cos(lcy3))
            Else
                a6a = p1label
            End If
            .DrawLine(WaterSurfacePen, a4, a6, a6a, a6)

            ' Draw the upstream pgage line label
            c2 = a4 + 0.05 * (a6a - a4)
            .DrawLine(LabelPen, c2, 0, c2, a6)
            c2 = c2 + 0.02 * (a6a - a4)
            .DrawText("y1", LabelFont, Color.Gray, c2, a6 / 2)
            DrawWaterSurfaceTriangle(ThisCanvas, WaterSurfacePen, a4 + 0.05 * .ScaleWidth, a6, .ScaleWidth * 0.008)

            ' Draw the downstream pgage line
            WaterSurfacePen.Width = 2
            WaterSurfacePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

            a6a = .xMin + .ScaleWidth

            ' Re-expresses the tailwater depth from the upstream floor datum, because the
            ' downstream floor sits at p1−p3. Depth 1.2 with p1 0.3 and p3 0.2 gives 1.3.
            n1 = ThisCheck.DownstreamSection.Depth - (RadialParams.p3 - RadialParams.p1) + .yMin * 0
            ' An out-of-range level becomes the lesser of 90% of the upstream line's height and
            ' the mid-gate level.
            If n1 < -(RadialParams.p3 - RadialParams.p1) Or n1 > (RadialParams.TopElev + RadialParams.p1) Then n1 = System.Math.Min(0.9 * a6, 0.5 * (RadialParams.GateOpening + RadialParams.TopElev) + RadialParams.p1) Else n1 = n1

            a6 = n1
            lcy3 = Math.Asin((a6 - RadialParams.p1 - RadialParams.TrunnionHeight) / RadialParams.Radius)

            If RadialParams.GateType = type_Radial Then
                a4 = (a8 - (RadialParams.Radius * Math.Cos(lcy3)))
            Else
                a4 = p1label
            End If

            ' The y3 dimension line is 6% in from the right edge and spans from the tailwater
            ' level down to DsFloorY.
            a6a = .xMin + .ScaleWidth
            c2 = a6a - 0.06 * .ScaleWidth
            .DrawLine(LabelPen, c2, a6, c2, DsFloorY)
            c2 = c2 + 0.02 * (a6a - a7)
            .DrawText("y3", LabelFont, Color.Gray, c2, (a6 + DsFloorY) / 2)
            DrawWaterSurfaceTriangle(ThisCanvas, WaterSurfacePen, a6a - 0.03 * .ScaleWidth, a6, .ScaleWidth * 0.008)

            ' Draw the gate arc and skin
            WaterSurfacePen.Width = 1
            ' Finds the skin point at lip height. Both opening and trunnion height are measured
            ' above the sill.
            lcy3 = Math.Asin(((RadialParams.GateOpening - RadialParams.TrunnionHeight) / RadialParams.Radius))
            If RadialParams.GateType = type_Radial Then
                a4 = (a8 - (RadialParams.Radius * Math.Cos(lcy3)))
            Else
                a4 = p1label
            End If

            ' The jet is dashed when y2 exceeds the opening or the flow type is "SUBM.", showing
            ' it under water.
            If RadialParams.y2 > RadialParams.GateOpening Or RadialParams.FlowType = "SUBM." Then WaterSurfacePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash

            a6 = RadialParams.p1 + RadialParams.GateOpening
            LipX = a4
            lGateOpening = a6
            ' The jet runs 2×opening downstream and falls to p1 + C×opening. For example, opening
            ' 0.5, C 0.6 and p1 0.3 take it from 0.8 down to 0.6 over a run of 1.0.
            c6 = a4 + (2 * RadialParams.GateOpening)
            ' c10 and VenaY0 keep the vena contracta point, because c6 and VenaY are reused below.
            c10 = c6
            VenaY = RadialParams.p1 + (RadialParams.GateOpening * BigC)
            VenaY0 = VenaY

            a6a = 0.7 * a4 + 0.3 * c6
            c9 = 0.3 * a6 + 0.7 * VenaY
            p3label = 0.3 * a4 + 0.7 * c6
            Ctrl2Y = 0.1 * a6 + 0.9 * VenaY
            .DrawBezier(WaterSurfacePen, a4, a6, a6a, c9, p3label, Ctrl2Y, c6, VenaY)

            WaterSurfacePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            ' The free-flow check compares FlowType with the padded string exactly. The surface
            ' then curves from the vena point to the tailwater level n1, ending at 80% of the
            ' width when the tailwater is below the vena, or 30% of the remaining distance
            ' otherwise.
            If RadialParams.y2 = 0 Or RadialParams.y2 <= yJ Or RadialParams.FlowType = "FREE          " Then
                ' if we are in free flow
                a4 = c6 : a6 = VenaY
                VenaY = n1
                If VenaY < a6 Then
                    ' we want to draw a downstream skin to intersect the n1 pgage line
                    c6 = .xMin + 0.8 * .ScaleWidth
                Else
                    c6 = a4 + 0.3 * (.xMin + .ScaleWidth - a4)
                End If
                a6a = 0.6 * a4 + 0.4 * c6
                c9 = 0.9 * a6 + 0.1 * VenaY
                p3label = 0.5 * a4 + 0.5 * c6
                Ctrl2Y = 0.05 * a6 + 0.95 * VenaY
                .DrawBezier(WaterSurfacePen, a4, a6, a6a, c9, p3label, Ctrl2Y, c6, VenaY)
                .DrawLine(WaterSurfacePen, c6, VenaY, .xMin + .ScaleWidth, n1)
            Else
                ' For submerged flow, the surface is flat at max(opening, y2)+p1, starting at the
                ' skin. A radial gate recomputes the skin x at that height.
                If RadialParams.y2 > RadialParams.GateOpening Or RadialParams.FlowType = "SUBM." Then
                    ' if we are in submerged flow
                    cx1 = a4
                    cy1 = Math.Max(RadialParams.GateOpening, RadialParams.y2)
                    If RadialParams.GateType = type_Radial Then
                        lcy3 = Math.Asin(((cy1 - RadialParams.TrunnionHeight) / RadialParams.Radius))
                        cx1 = (a8 - (RadialParams.Radius * Math.Cos(lcy3)))
                    End If
                    cy1 = cy1 + RadialParams.p1
                Else
                    'interpolate between free and submerged cases
                    frac = (RadialParams.y2 - yJ) / (RadialParams.GateOpening - yJ)
                    cx1 = (frac * LipX) + ((1 - frac) * c10)
                    cy1 = (frac * lGateOpening) + ((1 - frac) * VenaY0)
                End If

                ' A flat run to the vena x is followed by a curve toward n1 ending 70% of the way
                ' to the right edge, and then a flat line to the edge.
                .DrawLine(WaterSurfacePen, cx1, cy1, c10, cy1)
                cx1 = c10 : cx4 = (.xMin + .ScaleWidth) * 0.7 + cx1 * 0.3 : cy4 = n1
                cx2 = 0.25 * cx1 + 0.75 * cx4
                cy2 = cy1
                cx3 = 0.6 * cx1 + 0.4 * cx4
                cy3 = 0.1 * cy1 + 0.9 * cy4
                .DrawBezier(WaterSurfacePen, cx1, cy1, cx2, cy2, cx3, cy3, cx4, cy4)
                .DrawLine(WaterSurfacePen, cx4, cy4, .xMin + .ScaleWidth, n1)
            End If

        End With
        ' Cleared only after a full drawing, so an early exit makes the next paint try again.
        RedrawProfileNeeded = False
    End Sub

    ''' <summary>
    ''' Draws a triangle with its apex at the water level (x,y) and its base 1.5×width away, then
    ''' three shrinking dashes on the other side. For example, width 0.08 gives a triangle height of
    ''' 0.12, then dashes 0.053 wide spaced 0.030 apart. It leaves the pen at width 1, so callers
    ''' reusing the pen set Width again.
    ''' </summary>
    Private Sub DrawWaterSurfaceTriangle(ByRef ThisCanvas As CanvasClass, ByRef ThisPen As Pen, ByVal x As Single, ByVal y As Single, ByVal width As Single)
        Dim height As Single
        With ThisCanvas
            height = width * 1.5
            ThisPen.Width = 2
            .DrawLine(ThisPen, x, y, x - width, y + height)
            .DrawLine(ThisPen, x - width, y + height, x + width, y + height)
            .DrawLine(ThisPen, x, y, x + width, y + height)
            width = width / 1.5
            height = width / 1.75
            ThisPen.Width = 1
            .DrawLine(ThisPen, x - width, y - height, x + width, y - height)
            .DrawLine(ThisPen, x - 0.67 * width, y - (2 * height), x + 0.67 * width, y - (2 * height))
            .DrawLine(ThisPen, x - 0.33 * width, y - (3 * height), x + 0.33 * width, y - (3 * height))
        End With
    End Sub

    ''' <summary>
    ''' Tab 0 draws the overview, tab 1 draws the profile and check view, and tab 2 only relays out
    ''' the result boxes.
    ''' </summary>
    Private Sub MainForm_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If TabControl1.SelectedIndex = 0 Then
            ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
        End If
        If TabControl1.SelectedIndex = 1 Then
            SizeTab2PicBoxes()
            DrawGateProfile()
            ThisCheck.DrawCheck(PictureBox_Check, True, True, True)

        End If
        If TabControl1.SelectedIndex = 2 Then
            SizeResultsBoxes()
        End If
    End Sub

    Private Sub SizeResultsBoxes()
        ' This routine sizes and positions the text boxes which display 
        ' flow, gate rating and gate rating table summaries


        Dim jText1Height As Single
        ' The space below the flow button is split evenly between the two result boxes. For
        ' example, a page height of 600, button top 10 and button heights of 30 give 490, so each
        ' box is 245.
        jText1Height = TabPage3.Height - Button_ComputeFlow.Top - Button_ComputeFlow.Height - Button_ComputeGate.Height - 40

        With TextBox_QResults
            .Height = jText1Height / 2
            .Top = Button_ComputeFlow.Top + Button_ComputeFlow.Height + 8
        End With

        Button_ComputeGate.Top = TextBox_QResults.Top + TextBox_QResults.Height + 16
        Button_ComputeGate2011.Top = Button_ComputeGate.Top
        QPanel.Top = Button_ComputeGate.Top
        Button_PrintGate.Top = TextBox_QResults.Top + TextBox_QResults.Height + 16
        Button_ClipGate.Top = Button_PrintGate.Top

        With TextBox_GateResults
            .Height = jText1Height / 2
            .Top = Button_ComputeGate.Top + Button_ComputeGate.Height + 8
        End With

    End Sub

    ''' <summary>
    ''' Without a filename, Save behaves as Save As. Form edits are stored into ThisCheck before
    ''' saving, and FileNeedsSaved is cleared only when Save returns True.
    ''' </summary>
    Private Sub MenuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSave.Click
        If ThisFilename = "" Then
            MenuSaveAs_Click(sender, e)
        Else
            StoreGateDims()
            SaveSectionDims()
            If ThisCheck.Save(ThisFilename) Then
                ' file saved succefully.
                FileNeedsSaved = False
                UpdateRecentFiles(ThisFilename)
            End If
        End If
    End Sub

    Private Sub MenuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen.Click
        Dim sFilename As String
        ' Closing first may prompt to save, and a cancel there stops the open.
        MenuClose_Click(sender, e)
        If gCancelFileClose = True Then Exit Sub
        OpenFileDialog1.DefaultExt = ".gat"
        OpenFileDialog1.Filter = "WinGate files(*.gat)|*.gat|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        If Me.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            sFilename = OpenFileDialog1.FileName
            OpenFile(sFilename)
        End If
    End Sub

    Private Sub OpenFile(ByVal inputfilename As String)
        Dim ThisGate As RadialGateClass
        Dim i As Integer

        If Exists(inputfilename) Then

            ' Blocks drawing while loading, refilling lists and changing the selection. It is
            ' cleared again below whether or not the load succeeds.
            SuppressDrawing = True

            If ThisCheck.Load(inputfilename) Then
                ' if the file loads successfully
                FileLoaded = True
                UpdateRecentFiles(inputfilename)
                Me.Text = inputfilename & " - " & ProgName
                ThisFilename = inputfilename
                If RatingType = cGateOpenings Then
                    RadioButton_ComputeGate.Checked = True
                Else
                    RadioButton_ComputeFlow.Checked = True
                End If

                ListBox_Gates.Items.Clear()
                ListBox_GatesToRate.Items.Clear()
                ListBox_FreeGatesToRate.Items.Clear()

                i = 0
                For Each ThisGate In ThisCheck.Gates
                    ' The three lists get identical one-based entries in check order.
                    ListBox_Gates.Items.Insert(i, GateType_string(ThisGate.GateType) & " Gate " & i + 1)
                    ListBox_GatesToRate.Items.Insert(i, GateType_string(ThisGate.GateType) & " Gate " & i + 1)
                    ListBox_FreeGatesToRate.Items.Insert(i, GateType_string(ThisGate.GateType) & " Gate " & i + 1)
                    i = i + 1
                Next

                GatesSelected = False

                ListBox_Gates.SelectedIndex = 0

                TabControl1.Visible = True

                ' Lets pending window messages run while drawing is still suppressed.
                DoEvents()

                SuppressDrawing = False
                ShowGateDims()
                ShowStructureDims()
                ThisCheck.DrawCheck(PictureBox1, flagDrawApproach, flagDrawGates, flagDrawTailwater)
                ThisCheck.DrawCheck(PictureBox_Check, True, True, True)

                ' The final profile draw happens after suppression is lifted.
                Me.DrawGateProfile()

                FileNeedsSaved = False

            End If

            SuppressDrawing = False

        End If
    End Sub

    Private Sub MenuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuClose.Click

        Dim iMsg As Integer
        ' Reset on each call so the caller sees only this call's outcome.
        gCancelFileClose = False

        If Not FileLoaded Then Exit Sub

        If FileNeedsSaved Then
            iMsg = MsgBox("Do you wish to save your changes to this file?", MsgBoxStyle.YesNoCancel)
            ' MsgBox returns 6 for Yes and 7 for No. On Yes the close goes ahead only if Save As
            ' clears FileNeedsSaved; a cancelled Save As cancels the close.
            If iMsg = 6 Then
                MenuSaveAs_Click(sender, e)
                gCancelFileClose = FileNeedsSaved

            ElseIf iMsg = 7 Then
                FileNeedsSaved = False

            Else
                gCancelFileClose = True
            End If
        End If

        ' On a cancelled Yes or a Cancel, FileNeedsSaved stays True and nothing is torn down.
        ' Otherwise the gates and lists are emptied and both redraw flags are set.
        If Not FileNeedsSaved Then

            FileLoaded = False

            SuppressDrawing = True

            TabControl1.Visible = False

            SuppressDrawing = False

            Me.Text = ProgName

            ThisFilename = ""
            GatesSelected = False
            ListBox_Gates.Items.Clear()
            ListBox_GatesToRate.Items.Clear()
            ListBox_FreeGatesToRate.Items.Clear()
            ThisCheck.Gates.Clear()


            RedrawStructureNeeded = True
            RedrawProfileNeeded = True
        End If
    End Sub

    Private Sub UpdateRecentFiles(ByVal filespec As String)
        Dim i As Integer
        Dim match As Boolean

        ' Comparisons ignore case. An empty name or one already first needs no change.
        If (StrComp(filespec, RecentFiles(1), CompareMethod.Text) = 0) Or filespec = "" Then
            ' if the filespec is already 1st in the list or is empty, exit the subroutine.
            Exit Sub
        End If

        i = 0
        ' Searches slots 1 to 10 for the name. If it is found at slot i, the entries above it each
        ' move down one, overwriting slot i. For example, A,B,C with C re-used become C,A,B.
        Do
            i = i + 1
            If StrComp(filespec, RecentFiles(i), CompareMethod.Text) = 0 Then match = True
        Loop Until i = 10 Or match = True

        ' A new name starts the shift at slot 10, so the oldest entry is dropped.
        If match = False Then i = 10

        ' now move all filenames in list down to make room for new ones at top
        Do
            RecentFiles(i) = RecentFiles(i - 1)
            i = i - 1
        Loop Until i = 1

        RecentFiles(1) = filespec

        ListRecentFiles()
    End Sub

    Private Sub ListRecentFiles()
        Dim i As Integer
        Dim mnuitem As MenuItem = Nothing
        Dim num As String

        ' The separator shows only when slot 1 holds a name.
        MenuRecentSeparator.Visible = Not RecentFiles(1) = ""
        For i = 1 To 10
            Select Case i
                Case 1 : mnuitem = MenuFile1
                Case 2 : mnuitem = MenuFile2
                Case 3 : mnuitem = MenuFile3
                Case 4 : mnuitem = MenuFile4
                Case 5 : mnuitem = MenuFile5
                Case 6 : mnuitem = MenuFile6
                Case 7 : mnuitem = MenuFile7
                Case 8 : mnuitem = MenuFile8
                Case 9 : mnuitem = MenuFile9
                Case 10 : mnuitem = MenuFile10
            End Select
            If RecentFiles(i) <> "" Then
                If i < 10 Then
                    ' Slots 1 to 9 use their digit as the access key. Slot 10 shows "10" with 0 as
                    ' the key.
                    num = "&" & i & " "
                Else
                    num = "1&0 "
                End If
                mnuitem.Text = num & RecentFiles(i)
                mnuitem.Visible = True
            Else
                mnuitem.Visible = False
            End If
        Next

    End Sub

    Private Sub MenuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveAs.Click
        Dim sFilename As String
        ' Edits are stored into ThisCheck before the dialog, so they are kept in memory even if
        ' the dialog is cancelled.
        StoreGateDims()
        SaveSectionDims()

        SaveFileDialog1.DefaultExt = ".gat"
        SaveFileDialog1.Filter = "WinGate gate files(*.gat)|*.gat|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        SaveFileDialog1.FileName = ThisFilename
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            sFilename = SaveFileDialog1.FileName
            If ThisCheck.Save(sFilename) Then
                ThisFilename = sFilename
                UpdateRecentFiles(ThisFilename)
                Me.Text = ThisFilename + " - " + ProgName
                ' Cleared only after a successful save. MenuClose reads this flag to decide
                ' whether the close may go ahead.
                FileNeedsSaved = False
            End If
        End If
    End Sub

End Class
