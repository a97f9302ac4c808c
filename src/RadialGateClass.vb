' Computes the hydraulics of one gate of a check structure, radial or slide: its free and
' submerged discharge, the tailwater depth at which it submerges, and the opening that passes a
' requested flow. Geometry and coefficients sit in validated properties, while H1, y2, ye, Q,
' beta2 and related values are mutable state that the solver properties read and overwrite as they
' iterate, so even a property Get changes what later calls see. Depths, widths, gate count, bed
' drop and temperature come from the owning MyCheck, and y3 reads and writes its downstream
' section. SubmergedFlow and ComputedGate balance InputMomentum against ExitMomentum through the
' Solve_M_for_y2 helpers, with FreeFlow supplying free discharge, while the 2011 properties solve
' the energy equation with QEnergy or WEnergy and balance InputMomentum2011 against
' ExitMomentum2011. Submerged solvers report flooding or runaway iteration as -1, and many calls
' increment counters on RGate.
Option Explicit On

Public Class RadialGateClass

    ''' <summary>
    ''' Gate kind compared against type_Radial and type_Slide; it decides whether TopElev, MaxElev,
    ''' GateHeight and GateLipAngle_Theta use the radial geometry or fall back to the upstream
    ''' section's MaxDepth and a 90 degree lip, whether GateOpening is range-checked, and which
    ''' branch CcSealAdjusted takes.
    ''' </summary>
    Dim cGateType As Integer
    Public IncludeInRating As Boolean = False

    Dim cContractionMethod As Integer
    Dim cCca As Single
    Dim cCcb As Single
    ''' <summary>
    ''' Radius and trunnion height of a radial gate, in the same length units as the depths;
    ''' GateLipAngle_Theta divides by the radius, so a zero radius on a radial gate gives a
    ''' non-numeric angle and contraction coefficient.
    ''' </summary>
    Dim cRadius As Single
    Dim cTrunnionHeight As Single
    ''' <summary>
    ''' Angular extent of the gate face in degrees; the Arc setter keeps it in (0, 180] and TopElev
    ''' and GateHeight convert it to radians.
    ''' </summary>
    Dim cArc As Single
    ''' <summary>
    ''' Vertical opening under the gate lip; the opening searches (WEnergy, ComputedGate and
    ''' relatives) overwrite it while iterating, and the ComputedGate properties put the caller's
    ''' value back before returning.
    ''' </summary>
    Dim cGateOpening As Single
    Dim cRelWidth As Single
    ''' <summary>
    ''' Requested discharge for the ComputedGate properties; the setter ignores negatives, and a
    ''' value of zero makes each of them return 0 without iterating.
    ''' </summary>
    Dim cSetQ As Single
    ''' <summary>
    ''' Seal code, limited by the setter to 0, 1 or 2, that picks the linear correction
    ''' CcSealAdjusted applies to the sharp-edge contraction coefficient of a radial gate.
    ''' </summary>
    Dim cSealType As Integer
    ''' <summary>
    ''' Sill height exposed as p1; p3 adds the check's bed drop, and the energy and momentum
    ''' balances measure most depths above these heights.
    ''' </summary>
    Dim cUpstreamSillHeight As Single
    ''' <summary>
    ''' Loss coefficient multiplied by the upstream velocity head in EntranceLoss, which in turn
    ''' lowers H1 in FreeFlow and the Solve_M_for_y2_Q_Ecorr solvers.
    ''' </summary>
    Dim cKentrance As Single
    Dim cGateWidth As Single
    ''' <summary>
    ''' Pier widths on either side; the momentum and wall-force calculations charge half their sum
    ''' to this gate unless it is the only gate or MyCheck.PiersExtendThruTailwater is set.
    ''' </summary>
    Dim cLeftPierWidth As Single
    Dim cRightPierWidth As Single

    ''' <summary>
    ''' Result labels written as side effects: FlowType by FreeFlow, SubmergedFlow and ComputedGate
    ''' (some values padded with trailing spaces), FlowModule ("Weir" or "Orifice"), which QEnergy,
    ''' VeEvreria and Solve_M_for_y2_Q_Ecorr2011 read back to choose formulas, and FlowRegime
    ''' ("Free" or "SUBM.") from the 2011 path, which WEnergy reads.
    ''' </summary>
    Public FlowType As String
    Public FlowModule As String
    Public FlowRegime As String
    ''' <summary>
    ''' Opening found by the last ComputedGate* call; ComputedGate and ComputedGateFree set it to 0
    ''' when they give up after 50 passes, and ComputedGate2011 sets it to 0 when 1.5 times the
    ''' opening exceeds y1 - p1 - EntranceLoss.
    ''' </summary>
    Public ComputedGateOpening As Single

    Dim cH1 As Single
    ''' <summary>
    ''' Upstream energy head above the sill used in every energy equation here; FreeFlow and both
    ''' Solve_M_for_y2_Q_Ecorr solvers overwrite it with MyCheck.H1check - p1 - EntranceLoss, so its
    ''' value depends on which computation ran last.
    ''' </summary>
    Public Property H1() As Single
        Set(ByVal Value As Single)
            cH1 = Value
        End Set
        Get
            H1 = cH1
        End Get
    End Property
    Dim cH1FF As Single

    Public Property H1FF() As Single
        Set(ByVal Value As Single)
            cH1FF = Value
        End Set
        Get
            H1FF = cH1FF
        End Get
    End Property
    ''' <summary>
    ''' Depth just downstream of the gate lip; the free computations set it to the jet depth yj or
    ''' two thirds of H1, and the submerged solvers iterate on it until input and exit momentum
    ''' balance.
    ''' </summary>
    Dim cy2 As Single
    Public Property y2() As Single
        Set(ByVal Value As Single)
            cy2 = Value

        End Set
        Get
            y2 = cy2
        End Get
    End Property
    Dim cy2result As Single
    Public Property y2result() As Single
        Set(ByVal Value As Single)
            cy2result = Value

        End Set
        Get
            y2result = cy2result
        End Get
    End Property
    Dim cy2corr As Single
    Public Property y2corr() As Single
        Set(ByVal Value As Single)
            cy2corr = Value

        End Set
        Get
            y2corr = cy2corr
        End Get
    End Property
    Dim cy2beta As Single
    Public Property y2beta() As Single
        Set(ByVal Value As Single)
            cy2beta = Value

        End Set
        Get
            y2beta = cy2beta
        End Get
    End Property
    ''' <summary>
    ''' Backs ye, the depth that sets the flow area in QEnergy (Q = ye * width * sqrt(...)); callers
    ''' set it to yj for orifice flow and to y2 for weir flow.
    ''' </summary>
    Dim cyc As Single
    Public Property ye() As Single
        Set(ByVal Value As Single)
            cyc = Value

        End Set
        Get
            ye = cyc
        End Get
    End Property
    ''' <summary>
    ''' Evreriay3 is plain storage, separate from y3, which reads and writes
    ''' MyCheck.DownstreamSection.Depth.
    ''' </summary>
    Dim cy3 As Single
    Public Property Evreriay3() As Single
        Set(ByVal Value As Single)
            cy3 = Value

        End Set
        Get
            Evreriay3 = cy3
        End Get
    End Property
    Dim cy3limit As Single
    Public Property y3limit() As Single
        Set(ByVal Value As Single)
            cy3limit = Value
        End Set
        Get
            y3limit = cy3limit
        End Get
    End Property
    Dim cyeZero As Single
    Public Property yeZero() As Single
        Set(ByVal Value As Single)
            cyeZero = Value
        End Set
        Get
            yeZero = cyeZero
        End Get
    End Property
    Dim cBetaZero As Single
    Public Property BetaZero() As Single
        Set(ByVal Value As Single)
            cBetaZero = Value
        End Set
        Get
            BetaZero = cBetaZero
        End Get
    End Property
    Dim cpwallzero As Single
    Public Property pwallzero() As Single
        Set(ByVal Value As Single)
            cpwallzero = Value
        End Set
        Get
            pwallzero = cpwallzero
        End Get
    End Property
    Dim cy2pwall As Single
    Public Property y2pwall() As Single
        Set(ByVal Value As Single)
            cy2pwall = Value
        End Set
        Get
            y2pwall = cy2pwall
        End Get
    End Property
    Dim cxipwall As Single
    Public Property xipwall() As Single
        Set(ByVal Value As Single)
            cxipwall = Value
        End Set
        Get
            xipwall = cxipwall
        End Get
    End Property

    Dim cxiplus1 As Single
    Public Property xiplus1() As Single
        Set(ByVal Value As Single)
            cxiplus1 = Value
        End Set
        Get
            xiplus1 = cxiplus1
        End Get
    End Property

    ''' <summary>
    ''' Backs LambdaE2, the multiplier on y2 in QEnergy's head term: 1 for weir flow,
    ''' PressureDistribution for orifice flow.
    ''' </summary>
    Dim cgamma2 As Single
    Public Property LambdaE2() As Single
        Set(ByVal Value As Single)
            cgamma2 = Value
        End Set
        Get
            LambdaE2 = cgamma2
        End Get
    End Property
    ''' <summary>
    ''' Momentum coefficient on the jet's Q * Vj term; InputMomentum and InputMomentum2011 both
    ''' reassign it from MomentumDistribution before using it.
    ''' </summary>
    Dim cbeta2 As Single
    Public Property beta2() As Single
        Set(ByVal Value As Single)
            cbeta2 = Value
        End Set
        Get
            beta2 = cbeta2
        End Get
    End Property

    ''' <summary>
    ''' Written by WallForce2011 from WallForceCoef, the weight given to tailwater depth in a wall's
    ''' resultant depth.
    ''' </summary>
    Dim cpwall As Single
    Public Property pwall() As Single
        Set(ByVal Value As Single)
            cpwall = Value
        End Set
        Get
            pwall = cpwall
        End Get
    End Property
    ''' <summary>
    ''' Exit momentum-flux coefficient; ExitMomentum2011 sets it to 1.015 each time it runs.
    ''' </summary>
    Dim cbeta3 As Single
    Public Property beta3() As Single
        Set(ByVal Value As Single)
            cbeta3 = Value
        End Set
        Get
            beta3 = cbeta3
        End Get
    End Property

    Dim cxicorr As Single
    Public Property xicorr() As Single
        Set(ByVal Value As Single)
            cxicorr = Value
        End Set
        Get
            xicorr = cxicorr
        End Get
    End Property

    Dim cxibeta As Single
    Public Property xibeta() As Single
        Set(ByVal Value As Single)
            cxibeta = Value
        End Set
        Get
            xibeta = cxibeta
        End Get
    End Property

    Dim cQresult As Single
    Public Property Qresult() As Single
        Set(ByVal Value As Single)
            cQresult = Value
        End Set
        Get
            Qresult = cQresult
        End Get
    End Property

    ''' <summary>
    ''' Working discharge shared by all solvers; FreeFlow, QEnergy and the submerged solvers
    ''' overwrite it, -1 marks a flooded result, and the ComputedGate properties save and restore it
    ''' around their searches.
    ''' </summary>
    Dim cQ As Single
    Public Property Q() As Single
        Set(ByVal Value As Single)
            cQ = Value
        End Set
        Get
            Q = cQ
        End Get
    End Property
    ''' <summary>
    ''' Free-flow discharge read as the starting guess of SubmergedFlow2011 and SubmergedWeir2011
    ''' (which fall back to FreeFlow when it is 0), as the Q of SubmergenceLimit, and as an upper
    ''' cap inside Solve_M_for_y2_Q_Ecorr2011.
    ''' </summary>
    Dim cQFF As Single
    Public Property QFF() As Single
        Set(ByVal Value As Single)
            cQFF = Value
        End Set
        Get
            QFF = cQFF
        End Get
    End Property

    Dim cQWF As Single
    Public Property QWF() As Single
        Set(ByVal Value As Single)
            cQWF = Value
        End Set
        Get
            QWF = cQWF
        End Get
    End Property

    Dim cQW As Single
    Public Property QW() As Single
        Set(ByVal Value As Single)
            cQW = Value
        End Set
        Get
            QW = cQW
        End Get
    End Property

    'Gate properties
    Dim cMyCheck As CheckStructureClass
    ''' <summary>
    ''' Owning check structure; nearly every hydraulic property dereferences it for section depths,
    ''' widths, gate count, bed drop and temperature, so it must be assigned before any computation.
    ''' </summary>
    Public Property MyCheck() As CheckStructureClass
        Set(ByVal Value As CheckStructureClass)
            cMyCheck = Value
        End Set
        Get
            MyCheck = cMyCheck
        End Get
    End Property

    ''' <summary>
    ''' Position of this gate within MyCheck.Gates; gate 1 and the last gate are treated as end
    ''' gates whose momentum and wall-force terms include the side walls of the downstream section.
    ''' </summary>
    Public Property GateNum() As Integer
        Set(ByVal Value As Integer)
            cGateNum = Value
        End Set
        Get
            GateNum = cGateNum
        End Get
    End Property
    Dim cGateNum As Integer

    Public Property GateType() As Integer
        Set(ByVal Value As Integer)
            cGateType = Value
        End Set
        Get
            GateType = cGateType
        End Get
    End Property

    Public Property ContractionMethod() As Integer
        Set(ByVal Value As Integer)
            cContractionMethod = Value
        End Set
        Get
            ContractionMethod = cContractionMethod
        End Get
    End Property

    Public Property Cca() As Single
        Set(ByVal Value As Single)
            cCca = Value
        End Set
        Get
            Cca = cCca
        End Get
    End Property

    Public Property Ccb() As Single
        Set(ByVal Value As Single)
            cCcb = Value
        End Set
        Get
            Ccb = cCcb
        End Get
    End Property

    Public Property Radius() As Single
        Set(ByVal Value As Single)
            cRadius = Value
        End Set
        Get
            Radius = cRadius
        End Get
    End Property

    Public Property TrunnionHeight() As Single
        Set(ByVal Value As Single)
            cTrunnionHeight = Value
        End Set
        Get
            TrunnionHeight = cTrunnionHeight
        End Get
    End Property

    ''' <summary>
    ''' Values outside (0, 180] are ignored silently, leaving the previous arc.
    ''' </summary>
    Public Property Arc() As Single
        Set(ByVal Value As Single)
            If Value > 0.0! And Value <= 180! Then
                cArc = Value
            End If
        End Set
        Get
            Arc = cArc
        End Get
    End Property

    ''' <summary>
    ''' Radial: trunnion height minus Radius * cos(lip angle + arc). Example: trunnion 2, radius 4,
    ''' opening 1 give a lip angle of 75.52 degrees; with a 30 degree arc cos(105.52 degrees) =
    ''' -0.2676, so TopElev = 2 + 1.07 = 3.07. Other gate types report the upstream section's
    ''' MaxDepth.
    ''' </summary>
    Public ReadOnly Property TopElev() As Single
        Get
            If cGateType = type_Radial Then
                TopElev = cTrunnionHeight - Math.Cos((GateLipAngle_Theta + cArc) * Math.PI / 180.0#) * cRadius
            Else
                TopElev = MyCheck.UpstreamSection.MaxDepth
            End If
        End Get
    End Property

    ''' <summary>
    ''' Trunnion height plus radius, the highest point the radial arc can reach; the GateOpening
    ''' setter rejects openings at or above it.
    ''' </summary>
    Public ReadOnly Property MaxElev() As Single
        Get
            If cGateType = type_Radial Then
                MaxElev = cTrunnionHeight + cRadius
            Else
                MaxElev = MyCheck.UpstreamSection.MaxDepth
            End If
        End Get
    End Property

    ''' <summary>
    ''' Radial: trunnion height plus Radius * sin(arc - asin(TrunnionHeight / Radius)) in radians.
    ''' Example: trunnion 2, radius 4, arc 90 degrees give asin(0.5) = 30 degrees, sin(60 degrees) *
    ''' 4 = 3.46, so 5.46. A trunnion higher than the radius makes the asin non-numeric.
    ''' </summary>
    Public ReadOnly Property GateHeight() As Single
        Get
            If cGateType = type_Radial Then
                GateHeight = cRadius * Math.Sin(cArc * Math.PI / 180 - Math.Asin(cTrunnionHeight / cRadius)) + cTrunnionHeight
            Else
                GateHeight = MyCheck.UpstreamSection.MaxDepth
            End If
        End Get
    End Property

    ''' <summary>
    ''' A slide gate accepts any value; a radial gate keeps only 0 &lt;= value &lt; TrunnionHeight +
    ''' Radius and silently keeps the old opening otherwise, which also applies to the openings the
    ''' iterative solvers push through this setter.
    ''' </summary>
    Public Property GateOpening() As Single
        Set(ByVal Value As Single)
            If GateType = type_Slide Then
                cGateOpening = Value
            ElseIf Value >= 0.0! And Value < cTrunnionHeight + cRadius Then
                cGateOpening = Value
            End If
        End Set
        Get
            GateOpening = cGateOpening
        End Get
    End Property

    Public Property RelWidth() As Single
        Set(ByVal Value As Single)
            cRelWidth = Value
        End Set
        Get
            RelWidth = cRelWidth
        End Get
    End Property
    Public Property SetQ() As Single
        Set(ByVal Value As Single)
            If Value >= 0 Then
                cSetQ = Value
            End If
        End Set
        Get
            SetQ = cSetQ
        End Get
    End Property

    ''' <summary>
    ''' Lip angle in degrees from acos((TrunnionHeight - opening) / Radius). Example: trunnion 2,
    ''' opening 1, radius 4 give acos(0.25) = 75.52 degrees; a slide gate is fixed at 90. An opening
    ''' that pushes the ratio outside [-1, 1] yields a non-numeric angle.
    ''' </summary>
    Public ReadOnly Property GateLipAngle_Theta() As Single
        Get
            If GateType = type_Radial Then
                GateLipAngle_Theta = Math.Acos((cTrunnionHeight - cGateOpening) / cRadius) * 180 / Math.PI
            Else
                GateLipAngle_Theta = 90
            End If
        End Get
    End Property

    ''' <summary>
    ''' The cSealType &lt;&gt; Value test only skips a redundant store; any code other than 0, 1 or
    ''' 2 is ignored.
    ''' </summary>
    Public Property SealType() As Integer
        Set(ByVal Value As Integer)
            If cSealType <> Value And (Value = 0 Or Value = 1 Or Value = 2) Then
                cSealType = Value
            End If
        End Set
        Get
            SealType = cSealType
        End Get
    End Property

    Public Property p1() As Single
        Set(ByVal Value As Single)
            If Value >= 0.0! Then
                cUpstreamSillHeight = Value
            End If
        End Set
        Get
            p1 = cUpstreamSillHeight
        End Get
    End Property
    Public Property Kentrance() As Single
        Set(ByVal Value As Single)
            cKentrance = Value
        End Set
        Get
            Kentrance = cKentrance
        End Get
    End Property

    Public ReadOnly Property BedDrop() As Single
        Get
            BedDrop = cMyCheck.BedDrop
        End Get
    End Property

    ''' <summary>
    ''' p3 adds the check's bed drop to p1; y3 - p3 is the tailwater depth the submergence tests
    ''' compare with the jet depth.
    ''' </summary>
    Public ReadOnly Property p3() As Single
        Get
            p3 = cUpstreamSillHeight + BedDrop
        End Get
    End Property

    ''' <summary>
    ''' Zero or negative widths are ignored; the width divides discharge in Vj, VeEvreria,
    ''' EntranceLoss and the relative-width ratios, so it has to be set before any flow is computed.
    ''' </summary>
    Public Property GateWidth() As Single
        Set(ByVal Value As Single)
            If Value > 0.0! Then
                cGateWidth = Value
            End If
        End Set
        Get
            GateWidth = cGateWidth
        End Get
    End Property

    '************************************************************
    Public Property LeftPierWidth() As Single
        Set(ByVal Value As Single)
            If Value >= 0.0! Then
                ' If gate is in embankment or pier width is zero, no flow change is needed
                '  If gate is not in embankment and pier width > 0.0, flow module and regime may need to be changed

                If Value = 0 Then
                    Value = Value
                End If
                cLeftPierWidth = Value
            End If
        End Set
        Get
            LeftPierWidth = cLeftPierWidth
        End Get

    End Property
    Public Property RightPierWidth() As Single
        Set(ByVal Value As Single)
            If Value >= 0.0! Then
                'If gate is in embankment or pier width is zero, no flow change is needed
                'If gate is not in embankment and pier width > 0.0, flow module and regime may need to be changed
                cRightPierWidth = Value
            End If
        End Set
        Get
            RightPierWidth = cRightPierWidth
        End Get
    End Property

    ''' <summary>
    ''' Length taken from MyCheck that multiplies the drag terms of ExitMomentum and
    ''' ExitMomentum2011.
    ''' </summary>
    Public ReadOnly Property L3() As Single
        Get
            Return MyCheck.L3
        End Get
    End Property
    Public ReadOnly Property WaterTemperature() As Single
        Get
            Return MyCheck.WaterTemperature
        End Get
    End Property

    ''' <summary>
    ''' Tailwater depth is not stored here: reads and writes go straight to
    ''' MyCheck.DownstreamSection.Depth, so SubmergenceLimit's trial depths change the check's own
    ''' tailwater until it puts the saved value back.
    ''' </summary>
    Public Property y3() As Single
        Set(ByVal Value As Single)
            MyCheck.DownstreamSection.Depth = Value
        End Set
        Get
            y3 = MyCheck.DownstreamSection.Depth
        End Get
    End Property

    ''' <summary>
    ''' Reciprocal of a cubic polynomial in MyCheck.WaterTemperature; ReynoldsGate divides by this
    ''' value.
    ''' </summary>
    Private ReadOnly Property KinematicViscosity() As Single
        Get
            Dim Temperature As Single
            Temperature = MyCheck.WaterTemperature
            KinematicViscosity = 1 / (558695.9254 + 19061.4851# * Temperature + 139.3290437# * (Temperature ^ 2) - 0.49179417# * (Temperature ^ 3))
        End Get
    End Property

    ''' <summary>
    ''' Free-jet contraction coefficient: a cubic in the lip angle (radians) gives the sharp-edge
    ''' value, CcSealAdjusted applies the seal correction, and a cubic in the opening ratio r trims
    ''' it. Example for a slide gate (90 degrees, 1.5708 rad): 0.98 - 0.3951 - 0.1207 + 0.1523 =
    ''' 0.6166; with r = 0.2 the trim is -0.0108, giving about 0.606.
    ''' </summary>
    Public ReadOnly Property CcFree() As Single
        Get
            Dim r As Single
            Dim theta As Single ' gate lip angle from horizontal
            Dim CcSharp As Single ' contraction coefficient sharp edge
            RGate.CcFreeCounter = RGate.CcFreeCounter + 1

            theta = GateLipAngle_Theta * Math.PI / 180.0# 'convert to radians
            ' When H1 is zero or negative, the ratio falls back to the opening over the upstream
            ' depth above the sill.
            If H1 > 0.0! Then
                r = cGateOpening / H1
            Else
                r = cGateOpening / (MyCheck.UpstreamSection.Depth - p1)
            End If

            'note: for Tainter Gate, Ccsharp will need to be changed
            CcSharp = 0.98 - 0.2515 * theta - 0.0489 * theta ^ 2 + 0.0393 * theta ^ 3
            ' Seal correction comes first and the opening-ratio trim is added to the corrected
            ' value, so the trim is not scaled by the seal fit.
            CcFree = CcSealAdjusted(CcSharp)
            CcFree = CcFree - 0.06 * r + 0.026 * r ^ 2 + 0.026 * r ^ 3
        End Get
    End Property

    ''' <summary>
    ''' Maps the sharp-edge coefficient through a seal-specific linear fit for radial gates; slide
    ''' gates use it unchanged. Example with CcSharp 0.70: hard rubber bar gives 0.7236, music note
    ''' 0.6806. A gate type matching neither case returns 0.
    ''' </summary>
    Private Function CcSealAdjusted(ByVal CCsharp As Single) As Single 'passed current Cc-Sharp
        Dim CC As Single
        Select Case cGateType
            Case type_Radial 'radial tainter gate
                Select Case SealType
                    Case seal_Sharp
                        CC = CCsharp
                    Case seal_HardRubberBar
                        CC = CCsharp * 1.449897 - 0.29133
                    Case seal_MusicNote
                        CC = CCsharp * 0.878166 + 0.0659
                End Select
            Case type_Slide
                'Armco gate(4)
                CC = CCsharp
        End Select
        CcSealAdjusted = CC
    End Function

    ''' <summary>
    ''' Contraction coefficient allowing for tailwater against the gate: y2 at or below the free jet
    ''' depth returns CcFree, y2 above the opening returns the submerged value r, and anything
    ''' between blends the two.
    ''' </summary>
    Public ReadOnly Property ContractionCoefficient() As Single
        Get
            RGate.ContractionCoefficientCounter = RGate.ContractionCoefficientCounter + 1
            Dim GateOpen_NO_R As Single 'GateOpen_NO_R
            Dim theta As Single 'gate lip angle from horizontal, in radians
            ' Local Q here is a polynomial factor, not the discharge; it shadows the class
            ' property Q inside this getter.
            Dim CcSharp, Q As Single
            Dim Q1, Q2, r As Single

            Q1 = CcFree

            ' CcFree is evaluated first because both the free test and the blend below need it.
            If y2 <= Q1 * cGateOpening Then
                ContractionCoefficient = Q1
                Exit Property
            End If

            theta = GateLipAngle_Theta * Math.PI / 180.0# 'convert to radians

            If H1 > 0.0! Then
                GateOpen_NO_R = GateOpening / H1
            Else
                GateOpen_NO_R = GateOpening / (MyCheck.UpstreamSection.Depth - p1)
            End If

            ' Sixth-degree polynomial in the opening ratio; at ratio 0 it equals 0.616607, which
            ' makes (1 - Q) / 0.383393 equal 1 and r equal the seal-adjusted sharp coefficient Q2.
            Q = 0.616607 - 0.092 * GateOpen_NO_R _
                + 1.515 * GateOpen_NO_R ^ 2 _
                - 7.86 * GateOpen_NO_R ^ 3 _
                + 20.03 * GateOpen_NO_R ^ 4 _
                - 22.98 * GateOpen_NO_R ^ 5 _
                + 9.77 * GateOpen_NO_R ^ 6
            CcSharp = 0.98 - 0.2515 * theta - 0.0489 * theta ^ 2 + 0.0393 * theta ^ 3
            Q2 = CcSealAdjusted(CcSharp)
            ' The shortfall of Q2 from 1 is scaled by (1 - Q) / 0.383393, so r moves toward 1 as
            ' the polynomial rises above 0.616607.
            r = 1 - (1 - Q) * (1 - Q2) / 0.383393
            If y2 > GateOpening Then
                ContractionCoefficient = r
                Exit Property
            End If

            Dim Cc, m As Single
            ' m places y2 between the free jet depth (m = 0) and the opening (m = 1), and the
            ' weight 1.63m - 0.5m^2, capped at 1, moves Cc from CcFree toward r. Example: m = 0.5
            ' gives weight 0.69; m = 1 gives 1.13, capped to 1. This branch divides by H1 with no
            ' fallback for H1 = 0.
            m = (y2 / H1 - GateOpen_NO_R * Q1) / (GateOpen_NO_R - GateOpen_NO_R * Q1)
            Cc = Q1 + (r - Q1) * Math.Min(1.0, 1.63 * m - 0.5 * m ^ 2)
            ContractionCoefficient = Cc
        End Get
    End Property
    ''' <summary>
    ''' Reynolds number from the mean velocity through the opening, Q / (opening * width), times the
    ''' hydraulic radius of a rectangle of upstream depth y1 and gate width (area over 2 * y1 +
    ''' width), divided by KinematicViscosity. Example: y1 2 and width 4 give a radius of 8 / 8 = 1.
    ''' </summary>
    Private ReadOnly Property ReynoldsGate() As Single
        Get
            Dim velocityhead As Single
            Dim y1Aeff As Single
            Dim PerimeterPrime As Single
            Dim y1_red As Single
            Dim reynolds As Single
            velocityhead = Q / GateOpening / GateWidth
            y1Aeff = MyCheck.UpstreamSection.Depth * cGateWidth
            PerimeterPrime = 2 * MyCheck.UpstreamSection.Depth + cGateWidth
            y1_red = y1Aeff / PerimeterPrime
            reynolds = velocityhead * y1_red / KinematicViscosity
            ReynoldsGate = reynolds
        End Get
    End Property
    ''' <summary>
    ''' Energy-loss factor: 1.04 at zero Reynolds number, otherwise 1.04 plus a term that grows as
    ''' the opening ratio shrinks and decays with Reynolds number, clamped at 1.04 from below.
    ''' </summary>
    Public ReadOnly Property UpstreamEnergyLossFactor() As Single
        Get
            Dim OpeningRatio As Single
            Dim reynolds As Single 'local dimensionless reynolds number
            reynolds = ReynoldsGate
            OpeningRatio = GateOpening / H1

            If reynolds = 0 Then
                UpstreamEnergyLossFactor = 1.04
            Else
                ' Example: opening ratio 0.5 and Reynolds 140000 give 1.04 + 0.22 * 0.75 * e^-1 =
                ' 1.1007; a ratio above 1 makes the added term negative, and Max returns 1.04.
                UpstreamEnergyLossFactor = Math.Max(1.04 + 0.22 * (1 - OpeningRatio ^ 2) * Math.Exp(-reynolds / 140000.0!), 1.04)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Head correction added to H1 - y2 in the Solve_M_for_y2_Q_Ecorr solver and ComputedGate; its
    ''' value is zero.
    ''' </summary>
    Public ReadOnly Property Ecorr() As Single
        Get
            Ecorr = 0.0!
        End Get
    End Property
    ''' <summary>
    ''' The value returned is 1.0, so LambdaE2 in QEnergy and la1 = 2 * PressureDistribution - 1 in
    ''' InputMomentum2011 both equal 1.
    ''' </summary>
    Public ReadOnly Property PressureDistribution() As Single
        Get
            Dim r As Single
            Dim GammaE As Single
            r = y2 / H1
            GammaE = 1.06 - 0.21 * r + 0.15 * r ^ 2
            GammaE = 1.0!
            PressureDistribution = GammaE
        End Get
    End Property


    ''' <summary>
    ''' The value returned is 0.643, used by WallForce2011 as the weight of tailwater depth y3
    ''' against y2 + p3 when forming a wall's resultant depth.
    ''' </summary>
    Public ReadOnly Property WallForceCoef() As Single
        Get
            Dim r As Single
            r = 1.0 - 1.56 * Math.Exp(-0.55 * RelWidth)
            r = 0.643!
            WallForceCoef = r
        End Get
    End Property
    ''' <summary>
    ''' Maps the energy-loss factor onto a momentum coefficient by dividing its excess over 1 by
    ''' 2.9. Example: 1.1007 gives 1 + 0.1007 / 2.9 = 1.0347; the floor 1.04 gives 1.0138.
    ''' </summary>
    Public ReadOnly Property MomentumDistribution() As Single
        Get
            MomentumDistribution = (UpstreamEnergyLossFactor - 1.0!) / 2.9 + 1
        End Get
    End Property

    ''' <summary>
    ''' Approach velocity Q / (width * y1) turned into a velocity head times Kentrance. Example: Q
    ''' 8, width 2, y1 2 give a velocity of 2, so the loss is Kentrance * 4 / (2 * Gravity). Solvers
    ''' subtract it from MyCheck.H1check to get H1.
    ''' </summary>
    Public ReadOnly Property EntranceLoss() As Single
        Get
            Dim VUS As Single
            VUS = Q / GateWidth / MyCheck.UpstreamSection.Depth
            EntranceLoss = Kentrance * VUS ^ 2 / 2 / Gravity
        End Get
    End Property

    ''' <summary>
    ''' Shared drag coefficient applied in both exit-momentum drag terms together with L3 and a
    ''' wetted-length sum.
    ''' </summary>
    Public Shared ReadOnly Property C_Drag() As Single
        Get
            C_Drag = 0.00235!
        End Get
    End Property

    ''' <summary>
    ''' Jet depth opening * Cc; ContractionCoefficient reads y2, so yj changes once y2 leaves the
    ''' free range, and each read increments the counters inside ContractionCoefficient and CcFree.
    ''' </summary>
    Public ReadOnly Property yj() As Single
        Get
            yj = cGateOpening * ContractionCoefficient
        End Get
    End Property
    ''' <summary>
    ''' Mean jet velocity Q / (yj * width); InputMomentum and InputMomentum2011 multiply it by beta2
    ''' * Q for the momentum flux.
    ''' </summary>
    Public ReadOnly Property Vj() As Single
        Get
            Vj = Q / yj / GateWidth
        End Get
    End Property

    Public ReadOnly Property Ve() As Single
        Get
            Ve = Vj ' use this calculation to check to see if Ve causes flooding
        End Get
    End Property
    ''' <summary>
    ''' Exit velocity using y2 as the flow depth for weir flow and ye for orifice flow.
    ''' </summary>
    Public ReadOnly Property VeEvreria() As Single
        Get
            If FlowModule = "Weir" Then
                VeEvreria = Q / y2 / GateWidth ' use this calculation to check to see if Ve causes flooding
            Else
                VeEvreria = Q / ye / GateWidth ' use this calculation to check to see if Ve causes flooding
            End If
        End Get
    End Property

    ''' <summary>
    ''' Free orifice discharge: sets ye and y2 to the jet depth, marks the module Orifice, solves
    ''' with QEnergy, then marks the regime Free. QEnergy leaves Q at its last iterate. A closed
    ''' gate returns 0 without touching any state.
    ''' </summary>
    Public ReadOnly Property FreeOrificeFlow() As Single

        Get
            Dim AssumeQEnergy As Single
            RGate.GateFreeOrificeFlowCounter = RGate.GateFreeOrificeFlowCounter + 1
            If GateOpening = 0.0! Then
                FreeOrificeFlow = 0.0!
            Else
                ye = yj
                y2 = yj
                FlowModule = "Orifice"
                AssumeQEnergy = QEnergy
                FlowRegime = "Free"
                FreeOrificeFlow = AssumeQEnergy
            End If


        End Get
    End Property
    ''' <summary>
    ''' Free weir discharge: y2 and ye become two thirds of H1 (H1 3 gives 2), and the Weir module
    ''' makes QEnergy use a loss factor of 1.04 and LambdaE2 of 1; the regime is marked Free after
    ''' the solve.
    ''' </summary>
    Public ReadOnly Property FreeWeir() As Single
        Get
            RGate.GateFreeWeirCounter = RGate.GateFreeWeirCounter + 1
            y2 = 2.0! * H1 / 3.0!
            ye = y2
            FlowModule = "Weir"
            FreeWeir = QEnergy
            FlowRegime = "Free"
        End Get
    End Property

    ''' <summary>
    ''' Solves Q = ye * width * sqrt(19.612 * (H1 - LambdaE2 * y2) / xi) for Q by secant iteration
    ''' on the residual Q - Q3, since xi depends on Q through the Reynolds number. It starts from
    ''' the current Q, or 0.0001 when Q is not positive, and stops when the relative change falls
    ''' below DynamicTolerance, when Q becomes 0, or after 100 passes, returning the last Q3.
    ''' </summary>
    Public ReadOnly Property QEnergy() As Single
        Get
            Dim Q1, Q2, Z2, d1, Q3, Q4, M, Slope As Single
            Dim j As Single
            Dim k, k_conv As Integer
            If Q > 0.0! Then
                Q3 = Q
            Else
                Q3 = 0.0001!
            End If
            Dim ThisGateOpen As Single
            ThisGateOpen = GateOpening

            Do
                ' The saved opening is re-applied through the setter on every pass, so each pass
                ' evaluates the loss and contraction terms at the caller's opening.
                GateOpening = ThisGateOpen
                k = k + 1
                k_conv = k_conv + 1
                Q = Q3
                ' Weir flow fixes the loss factor at 1.04 and LambdaE2 at 1; orifice flow
                ' recomputes the factor from the current Q and records it in xiplus1.
                If FlowModule = "Weir" Then
                    j = 1.04!
                    LambdaE2 = 1.0!
                Else
                    j = UpstreamEnergyLossFactor
                    xiplus1 = j
                    LambdaE2 = PressureDistribution
                End If
                ' Example: ye 0.6, width 2, H1 3, y2 0.6, LambdaE2 1, loss factor 1.1 give
                ' sqrt(19.612 * 2.4 / 1.1) = 6.54 and Q3 = 7.85. If H1 is below LambdaE2 * y2 the
                ' root is not a number.
                Q3 = ye * GateWidth * Math.Sqrt(19.612! * (H1 - LambdaE2 * y2) / j)

                RGate.QEnergyCounter = RGate.QEnergyCounter + 1
                ' First pass stores the residual Z2 at Q2; later passes draw the secant through
                ' that point and the new residual, step to its zero, then shift the new point into
                ' Z2 and Q2.
                If k_conv = 1 Then
                    Z2 = Q - Q3
                    Q2 = Q
                Else
                    Q1 = Q - Q3
                    Q4 = Q
                    Slope = (Q1 - Z2) / (Q4 - Q2)
                    Q3 = Q4 - Q1 / Slope
                    Q2 = Q4
                    Z2 = Q1
                End If


                If k_conv > 100 Then
                    QEnergy = Q3
                    Exit Property
                End If
                d1 = M
                ' Relative change between the new estimate and the Q that produced it, used as the
                ' convergence test; a Q3 of zero divides by zero here.
                M = (Q3 - Q) / Q3
                If Math.Abs(M) < Math.Abs(d1) Then k = k - 1
            Loop Until Math.Abs(M) < DynamicTolerance Or Q = 0.0!
            QEnergy = Q3
        End Get
    End Property

    ''' <summary>
    ''' Finds the opening that passes the current Q: each pass computes the opening the energy
    ''' equation needs with the current Cc and loss factor, and secant steps drive the gap between
    ''' assumed and computed opening to zero. The iterate Q1 holds an opening, not a discharge, and
    ''' GateOpening is left at the last opening tried.
    ''' </summary>
    Public ReadOnly Property WEnergy() As Single
        Get
            Dim Q1, Q2, kf2, kf1, delta1, delta2, Q3, Q4, d1 As Single
            Dim est_down, est_up, Err, ErrBest As Single
            Dim gateest_down_new As Integer, gateest_up_new As Integer
            Dim gateest_down_ver(2), gateest_up_ver(2) As Single
            Dim gateest_down(2), gateest_up(2) As Single
            Dim i, kk, k_conv As Integer

            ' ver is a series of best errors on each side of the root and gateest is the matching series of estimates.
            ' Initially no points are known to give low error, so the errors are set ultra high (99 and -99).
            ' When testing new points, if the error is lower than the best so far, the new point is chosen as best estimate;
            ' if it is only the second best, it replaces the second point.  Otherwise values are not changed.

            For i = 1 To 2
                gateest_down_ver(i) = 99.0!
                gateest_up_ver(i) = -99.0!
            Next i

            RGate.WEnergyCounter = RGate.WEnergyCounter + 1
            ' Starts from the current opening, or 0.001 when the gate is closed.
            If GateOpening > 0.0! Then
                Q1 = GateOpening
            Else
                Q1 = 0.001!
            End If
            Do
                kk = kk + 1
                k_conv = k_conv + 1
                ' Setting the opening changes Cc and the loss factor; for a radial gate an
                ' out-of-range value is rejected by the setter and the previous opening stays.
                GateOpening = Q1
                kf1 = UpstreamEnergyLossFactor
                xiplus1 = kf1

                kf2 = ContractionCoefficient
                ' In Free regime y2 tracks the jet depth; otherwise y2 stays where the caller's
                ' momentum solver put it.
                If FlowRegime = "Free" Then
                    y2 = kf2 * GateOpening
                End If
                LambdaE2 = PressureDistribution

                ' Opening implied by the energy equation: Q / (Cc * width * sqrt(19.612 * (H1 -
                ' LambdaE2 * y2) / loss factor)).
                Q1 = Q / (kf2 * GateWidth * Math.Sqrt(19.612! * (H1 - LambdaE2 * y2) / kf1))
                If k_conv = 1 Then
                    delta1 = GateOpening - Q1
                    Q3 = GateOpening
                Else
                    delta2 = GateOpening - Q1
                    Q4 = GateOpening
                    d1 = (delta2 - delta1) / (Q4 - Q3)
                    Q2 = Q4 - delta2 / d1
                    ' A secant step is accepted only if it lies strictly between 0 and the
                    ' upstream depth above the sill; otherwise the directly computed opening is
                    ' used for the next pass.
                    If Q2 > 0.0! And Q2 < MyCheck.UpstreamSection.Depth - p1 Then
                        Q1 = Q2
                    End If
                    Q3 = Q4
                    delta1 = delta2

                    ' Residuals are sorted by sign into the best two positive and best two
                    ' negative; the counters record how often each side improved, and the
                    ' averaged-root exit below needs two on each side.
                    Select Case delta2
                        Case Is > 0.0!
                            If delta2 < gateest_down_ver(1) Then
                                gateest_down_ver(2) = gateest_down_ver(1)
                                gateest_down(2) = gateest_down(1)
                                gateest_down_ver(1) = delta2
                                gateest_down(1) = Q4
                                gateest_down_new = gateest_down_new + 1
                            ElseIf delta2 < gateest_down_ver(2) Then
                                gateest_down_ver(2) = delta2
                                gateest_down(2) = Q4
                                gateest_down_new = gateest_down_new + 1
                            End If
                        Case Is < 0.0!
                            If delta2 > gateest_up_ver(1) Then
                                gateest_up_ver(2) = gateest_up_ver(1)
                                gateest_up(2) = gateest_up(1)
                                gateest_up_ver(1) = delta2
                                gateest_up(1) = Q4
                                gateest_up_new = gateest_up_new + 1
                            ElseIf delta2 > gateest_up_ver(2) Then
                                gateest_up_ver(2) = delta2
                                gateest_up(2) = Q4
                                gateest_up_new = gateest_up_new + 1
                            End If
                    End Select
                End If

                ' after 10 iterations, average the roots interpolated from the best estimates on each side
                If kk > 10 And gateest_up_new >= 2 And gateest_down_new >= 2 Then
                    ' Each side's two best points give a straight-line root. Example: residuals
                    ' 0.02 at 1.00 and 0.05 at 1.10 give a slope of 0.3 and a root of 1.00 - 0.02
                    ' / 0.3 = 0.933.
                    d1 = (gateest_down_ver(2) - gateest_down_ver(1)) / (gateest_down(2) - gateest_down(1))
                    est_down = gateest_down(1) - gateest_down_ver(1) / d1
                    d1 = (gateest_up_ver(2) - gateest_up_ver(1)) / (gateest_up(2) - gateest_up(1))
                    est_up = gateest_up(1) - gateest_up_ver(1) / d1
                    Q1 = (est_down + est_up) / 2.0!
                    WEnergy = Q1
                    Exit Property
                End If

                ErrBest = Math.Min(Math.Abs(ErrBest), Math.Abs(Err))
                ' Convergence is on the relative change of the opening, below 1e-5, and the search
                ' stops after 50 passes.
                Err = (Q1 - GateOpening) / Q1
                If Math.Abs(Err) < Math.Abs(ErrBest) Then
                    kk = kk - 1
                End If
            Loop Until Math.Abs(Err) < 0.00001! Or k_conv > 50
            WEnergy = Q1
        End Get
    End Property

    ''' <summary>
    ''' Orifice 2011 submerged discharge for the current opening and tailwater: Q from the energy
    ''' equation, y2 from the 2011 momentum balance; a closed gate returns 0.
    ''' </summary>
    Public ReadOnly Property SubmergedFlow2011() As Single
        Get
            '   SubmergedFlow2011 searches for Q given y2<GateOpening*CCfree , y3
            '   Returns -1 if not in subm range
            Dim ItLimit As Integer = 10
            Dim MaxIT As Integer = 100
            Dim Err As Single
            Dim Flood As Boolean

            RGate.GateSubmergedFlow2011Counter = RGate.GateSubmergedFlow2011Counter + 1
            If GateOpening = 0.0! Then
                SubmergedFlow2011 = 0.0!
                Exit Property
            End If

            ' Starting discharge is QFF, or FreeFlow when QFF is 0; FreeFlow also rewrites H1 and
            ' FlowType.
            Q = QFF 'use free flow as guess
            If Q = 0.0! Then Q = FreeFlow

            FlowModule = "Orifice"
            y2 = yj
            ye = yj
            beta2 = MomentumDistribution

            ' Treated as free when the jet carries at least the exit momentum or the tailwater
            ' above p3 is below the free jet depth; the value returned is then the starting
            ' discharge, not a fresh solve.
            If InputMomentum2011 >= ExitMomentum2011 Or y3 - p3 < GateOpening * CcFree Then
                FlowRegime = "Free"
            Else
                FlowRegime = "SUBM."

                Dim i As Integer, OldQ As Single, OldY2 As Single
                i = 0
                Flood = False
                ' First guess moves y2 a tenth of the way from the jet depth toward the tailwater
                ' above p3; example yj 0.6 and y3 - p3 1.6 give 0.7.
                If y2 = yj Then y2 = 0.9 * y2 + 0.1 * (y3 - p3)
                Do
                    i = i + 1
                    OldQ = Q
                    OldY2 = y2
                    'calc y2 and Q
                    ye = yj
                    beta2 = MomentumDistribution
                    Solve_M_for_y2_Q_Ecorr2011()
                    Err = Math.Abs(Q - OldQ) / Q

                    If Q = -1.0! Then Flood = True
                    ' After ten passes each new y2 is blended one third new, two thirds previous
                    ' to damp oscillation; after 100 passes the case is treated as flooded.
                    If i > ItLimit Then y2 = y2 / 3.0! + 2 / 3 * OldY2
                    If i > MaxIT Then Flood = True

                Loop Until Err < DynamicTolerance Or Flood
            End If
            ' -1 is returned for a flooded or unconverged case, so callers must test for it before
            ' using the value as a flow.
            If Flood Then Q = -1.0!
            SubmergedFlow2011 = Q
        End Get
    End Property
    ''' <summary>
    ''' Weir counterpart of SubmergedFlow2011: y2 starts at two thirds of H1, ye follows y2 on every
    ''' pass and beta2 stays 1; only the momentum comparison decides between free and submerged.
    ''' </summary>
    Public ReadOnly Property SubmergedWeir2011() As Single
        Get
            '   SubmergedWeir2011 searches for Q given weir flow and y3
            '   Returns -1 if not in subm range
            Dim ItLimit As Integer = 10
            Dim MaxIT As Integer = 100
            Dim Flood As Boolean

            RGate.GateSubmergedWeir2011Counter = RGate.GateSubmergedWeir2011Counter + 1
            If GateOpening = 0.0! Then
                SubmergedWeir2011 = 0.0!
                Exit Property
            End If

            Q = QFF 'use free flow as guess
            If Q = 0.0! Then Q = FreeFlow

            FlowModule = "Weir"
            y2 = 2.0! * H1 / 3.0!
            ye = y2
            beta2 = 1.0!

            If InputMomentum2011 >= ExitMomentum2011 Then
                FlowRegime = "Free"
            Else
                FlowRegime = "SUBM."

                Dim i As Integer, OldQ As Single, OldY2 As Single
                i = 0
                Flood = False
                Do
                    i = i + 1
                    OldQ = Q
                    OldY2 = y2
                    'calc y2 and Q
                    ye = y2
                    beta2 = 1.0!
                    Solve_M_for_y2_Q_Ecorr2011()
                    If Q = -1.0! Then Flood = True
                    If i > ItLimit Then y2 = y2 / 3.0! + 2 / 3 * OldY2
                    If i > MaxIT Then Flood = True

                Loop Until Math.Abs(Q - OldQ) / Q < DynamicTolerance Or Flood
            End If
            If Flood Then Q = -1.0! 'don't flood
            SubmergedWeir2011 = Q
        End Get
    End Property


    ''' <summary>
    ''' Finds the tailwater depth above p3 at which the free jet's momentum (held fixed as FreeMom)
    ''' equals ExitMomentum2011, searching between yj + 0.001 and y1 - 0.001. Q is set to QFF and y2
    ''' and ye to yj as side effects, and these are not restored.
    ''' </summary>
    Public ReadOnly Property SubmergenceLimit() As Single
        Get
            Dim FreeMom As Single
            Dim FloodFlag As Boolean
            Dim Large_it As Boolean = True
            Dim SavedY3 As Single, it As Integer
            Dim l_Lim As Single
            Dim m1, m2, m3, m4, m5 As Single
            Dim s_Sub_Lim, s_Sub_lim1, s_Sub_Lim_L As Single
            Dim s_pt1, s_pt2, s_pt3, s_pt4, s_pt5 As Single
            '********************************************************************************************
            it = 0
            SavedY3 = y3
            y2 = yj
            ye = yj
            Q = QFF
            ' Search interval for the submergence depth: just above the free jet depth to just
            ' below the upstream depth. Each trial depth is set as the tailwater above p3, and the
            ' tailwater is put back before the property returns.
            s_Sub_lim1 = MyCheck.UpstreamSection.Depth - 0.001
            s_Sub_Lim_L = yj + 0.001
            s_Sub_Lim = s_Sub_Lim_L
            beta2 = MomentumDistribution
            FreeMom = InputMomentum2011

            ' When the free jet already carries more momentum than the exit side, no search runs
            ' and the bisection below starts from the whole interval.
            If FreeMom < ExitMomentum2011 Then
                Large_it = False
                'Five bracket points before beginning bisection
                s_pt1 = s_Sub_Lim_L
                s_Sub_Lim = s_pt1
                y3 = s_Sub_Lim + p3
                m1 = FreeMom - ExitMomentum2011
                ' Example: yj 0.6 and y1 3 give the interval 0.601 to 2.999 and bracket points
                ' 0.601, 1.2005, 1.800, 2.3995 and 2.999.
                s_pt2 = 0.25 * s_Sub_lim1 + 0.75 * s_Sub_Lim_L
                s_Sub_Lim = s_pt2
                y3 = s_Sub_Lim + p3
                m2 = FreeMom - ExitMomentum2011
                s_pt3 = 0.5 * s_Sub_lim1 + 0.5 * s_Sub_Lim_L
                s_Sub_Lim = s_pt3
                y3 = s_Sub_Lim + p3
                m3 = FreeMom - ExitMomentum2011
                s_pt4 = 0.75 * s_Sub_lim1 + 0.25 * s_Sub_Lim_L
                s_Sub_Lim = s_pt4
                y3 = s_Sub_Lim + p3
                m4 = FreeMom - ExitMomentum2011
                s_pt5 = s_Sub_lim1
                s_Sub_Lim = s_pt5
                y3 = s_Sub_Lim + p3
                m5 = FreeMom - ExitMomentum2011

                ' Narrows the five points toward the largest FreeMom - ExitMomentum2011: a middle
                ' value below its left neighbour moves the window left, below its right neighbour
                ' moves it right, otherwise the window shrinks around the middle. It stops once a
                ' positive difference appears, when the peak flattens, or after 50 passes.
                Do
                    it = it + 1
                    If m3 < m2 Then
                        s_pt5 = s_pt3
                        m5 = m3
                        s_pt4 = (s_pt2 + s_pt3) / 2.0!
                        s_Sub_Lim = s_pt4
                        y3 = s_Sub_Lim + p3
                        m4 = FreeMom - ExitMomentum2011
                        s_pt3 = s_pt2
                        m3 = m2
                        s_pt2 = (s_pt1 + s_pt2) / 2.0!
                        s_Sub_Lim = s_pt2
                        y3 = s_Sub_Lim + p3
                        m2 = FreeMom - ExitMomentum2011
                    ElseIf m3 < m4 Then
                        s_pt1 = s_pt3
                        m1 = m3
                        s_pt2 = (s_pt3 + s_pt4) / 2.0!
                        s_Sub_Lim = s_pt2
                        y3 = s_Sub_Lim + p3
                        m2 = FreeMom - ExitMomentum2011
                        s_pt3 = s_pt4
                        m3 = m4
                        s_pt4 = (s_pt4 + s_pt5) / 2.0!
                        s_Sub_Lim = s_pt4
                        y3 = s_Sub_Lim + p3
                        m4 = FreeMom - ExitMomentum2011
                    Else
                        s_pt1 = s_pt2
                        m1 = m2
                        s_pt5 = s_pt4
                        m5 = m4
                        s_pt2 = (s_pt2 + s_pt3) / 2.0!
                        s_Sub_Lim = s_pt2
                        y3 = s_Sub_Lim + p3
                        m2 = FreeMom - ExitMomentum2011
                        s_pt4 = (s_pt3 + s_pt4) / 2.0!
                        s_Sub_Lim = s_pt4
                        y3 = s_Sub_Lim + p3
                        m4 = FreeMom - ExitMomentum2011
                    End If

                    ' A positive difference means the jet's momentum exceeds the exit value at
                    ' this depth, so the root lies above it; that depth becomes the lower bound of
                    ' the bisection.
                    If m3 > 0.0! Then
                        Large_it = True
                        s_Sub_Lim_L = s_pt3
                    End If
                    If it > 50.0! Then FloodFlag = True
                Loop Until Math.Abs(m3 - (m2 + m4) / 2.0!) < 0.0000001! Or FloodFlag Or Large_it
                ' Without a positive difference the result is the depth of the peak difference,
                ' and no bisection runs.
                s_Sub_Lim = s_pt3
                y3 = SavedY3
            End If

            If Large_it Then
                'Bisection to compute root of InputMomentum2011 - ExitMomentum2011
                s_Sub_Lim = (s_Sub_lim1 + s_Sub_Lim_L) / 2.0!
                Do
                    it = it + 1
                    l_Lim = s_Sub_Lim
                    y3 = s_Sub_Lim + p3
                    beta2 = MomentumDistribution
                    ' Input above exit means the tailwater can still rise, so the lower bound
                    ' moves up; otherwise the upper bound comes down. The pass counter carries
                    ' over from the bracketing loop, so both share the 50-pass limit.
                    If InputMomentum2011 > ExitMomentum2011 Then
                        s_Sub_Lim_L = s_Sub_Lim
                        s_Sub_Lim = (s_Sub_Lim + s_Sub_lim1) / 2.0!
                    Else
                        s_Sub_lim1 = s_Sub_Lim
                        s_Sub_Lim = (s_Sub_Lim + s_Sub_Lim_L) / 2.0!
                    End If
                    If it > 50.0! Then FloodFlag = True
                Loop Until Math.Abs(l_Lim - s_Sub_Lim) / s_Sub_Lim < 0.0000001! Or FloodFlag
                y3 = SavedY3
                ' When the limit is hit, Q is set to -1 and the property exits without assigning a
                ' result, so it returns 0.
                If FloodFlag Then
                    Q = -1.0!
                    Exit Property
                End If
            End If
            SubmergenceLimit = s_Sub_Lim
        End Get
    End Property

    ''' <summary>
    ''' Free discharge for the current opening, chosen by H1 over the opening: below 1 the weir
    ''' formula, below 1.5 the smaller of weir and orifice, otherwise the orifice formula iterated
    ''' for entrance loss. Q and FlowType are set as side effects; a closed gate returns 0 with
    ''' FlowType empty.
    ''' </summary>
    Public ReadOnly Property FreeFlow() As Single
        Get
            Dim L_Lim, Q1, P, Q2 As Single
            Dim i As Integer
            If GateOpening = 0.0! Then
                FlowType = ""
                FreeFlow = 0.0!
                Exit Property
            End If
            Q2 = UpstreamEnergyLossFactor
            P = CcFree
            If H1 < GateOpening Then
                ' free weir flow
                Q1 = 1.7114695439884404 * GateWidth * H1 ^ 1.5
                ' Example: width 2 and H1 1 give a weir flow of 1.7114695439884404 * 2 * 1 = 3.42.
                FlowType = "FREE WEIR"
                Q = Q1
                FreeFlow = Q1
            ElseIf H1 < 1.5 * GateOpening Then
                'compute free weir and orifice flows and compare to see which
                Q1 = 1.7114695439884404 * GateWidth * H1 ^ 1.5
                ' Orifice formula with P = CcFree and Q2 holding the loss factor: P * opening *
                ' width * sqrt(19.612 * (H1 - P * opening) / Q2).
                L_Lim = P * GateOpening * GateWidth * Math.Sqrt(19.612! * (H1 - P * GateOpening) / Q2)

                If Q1 < L_Lim Then
                    FlowType = "FREE WEIR"
                    Q = Q1
                    FreeFlow = Q1
                Else
                    ' FlowType values are compared as exact strings, so the trailing spaces are
                    ' part of the value.
                    FlowType = "FREE          "
                    Q = L_Lim
                    FreeFlow = L_Lim
                End If
            Else
                'use orifice flow unadjusted for submergence
                Q1 = P * GateOpening * GateWidth * Math.Sqrt(19.612! * (H1 - P * GateOpening) / Q2)
                Q = Q1
                i = 1
                ' Each pass recomputes H1 from MyCheck.H1check less p1 and the entrance loss at
                ' the current Q, floored at 0, refreshes the loss factor and the orifice
                ' discharge, and stops when the relative change is below DynamicTolerance or after
                ' 100 passes.
                Do
                    RGate.GateFreeFlowCounter = RGate.GateFreeFlowCounter + 1

                    'H1 is iteratively adjusted for entrance loss
                    H1 = Math.Max(0.0!, MyCheck.H1check - p1 - EntranceLoss)
                    L_Lim = Q1
                    Q2 = UpstreamEnergyLossFactor
                    Q1 = P * GateOpening * GateWidth * Math.Sqrt(19.612! * (H1 - P * GateOpening) / Q2)
                    FlowType = "FREE          "
                    i = i + 1
                    If i > 100 Then MsgBox("Stuck in RadialGateClass.FreeFlow loop")
                Loop Until Math.Abs(Q1 - L_Lim) / Q1 < DynamicTolerance Or i > 100

                Q = Q1

                FreeFlow = Q1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Submerged discharge for the current opening and tailwater using InputMomentum and
    ''' ExitMomentum. A free-weir case with tailwater not above the lip is scaled by an empirical
    ''' factor; otherwise the momentum test decides free or submerged and Solve_M_for_y2_Q_Ecorr
    ''' iterates y2 and Q. Zero Q and y2 are first filled from FreeFlow and yj.
    ''' </summary>
    Public ReadOnly Property SubmergedFlow() As Single
        Get
            Dim ItLimit As Integer = 15
            Dim MaxIt As Integer = 30

            Dim Err As Single
            Dim Flood As Boolean

            RGate.GateSubmergedFlowCounter = RGate.GateSubmergedFlowCounter + 1


            If GateOpening = 0.0! Then
                SubmergedFlow = 0.0!
                Exit Property
            End If
            If Q = 0.0! Then Q = FreeFlow
            If y2 = 0.0! Then y2 = yj

            Dim OldQ, OldY2, FreeDepthToGate, ARatio As Single
            If FlowType = "FREE WEIR" Then
                FreeDepthToGate = MyCheck.DownstreamSection.Depth - p3
                If FreeDepthToGate > GateOpening Then
                    ' tailwater above gate lip: continue with the submerged orifice computation
                Else
                    ARatio = FreeDepthToGate / H1
                    ' Factor ((1 - A^1.5)^0.385) / 0.786125 capped at 1, A being tailwater above
                    ' the sill over H1. Example: A 0.5 gives 1.075, capped to 1; A 0.8 gives
                    ' 0.784, so Q falls by about 22% and FlowType becomes SUBM WEIR.
                    Q = Q * Math.Min(1.0, ((1.0 - ARatio ^ 1.5) ^ 0.385) / 0.786125)
                    If ARatio > 0.6 Then
                        FlowType = "SUBM WEIR"
                    Else
                        FlowType = "FREE WEIR"
                    End If
                    SubmergedFlow = Q
                    Exit Property
                End If
            End If

            beta2 = MomentumDistribution
            ' Free when the jet momentum at least matches the exit momentum or the tailwater above
            ' p3 is below the free jet depth, provided y2 has not risen above yj.
            If (InputMomentum >= ExitMomentum Or y3 - p3 < GateOpening * CcFree) And y2 <= yj Then
                FlowType = "FREE          "
            Else
                'first guess
                If y2 = yj Then y2 = 0.9 * y2 + 0.1 * (y3 - p3)
                FlowType = "SUBM."

                Dim i As Integer
                i = 0
                Flood = False
                Do
                    i = i + 1
                    OldQ = Q
                    OldY2 = y2
                    beta2 = MomentumDistribution
                    Solve_M_for_y2_Q_Ecorr()
                    Err = (Q - OldQ) / Q
                    If Q = -1.0! Then Flood = True
                    ' Damping after 15 passes and a flood flag after 30; on convergence, a y2
                    ' still below the opening labels the case TRANSITION.
                    If i > ItLimit Then y2 = y2 / 3.0! + 2 / 3 * OldY2
                    If i > MaxIt Then
                        Flood = True
                    End If
                    If System.Math.Abs(Err) < DynamicTolerance Or Flood Then
                        If y2 < GateOpening Then FlowType = "TRANSITION"
                        Exit Do
                    End If
                Loop
            End If

            If Flood Then
                Q = -1.0!
            End If
            SubmergedFlow = Q 'returns -1.0 if flooded
        End Get
    End Property


    ''' <summary>
    ''' Finds the opening that passes SetQ at the current head and tailwater. WEnergy gives the free
    ''' opening; if the tailwater above p3 is below the jet or the jet's momentum exceeds the exit
    ''' momentum it is returned as free, else a secant loop alternates solving y2 with Q fixed and
    ''' recomputing the opening with WEnergy. The result is also stored in ComputedGateOpening.
    ''' </summary>
    Public ReadOnly Property ComputedGate2011() As Single
        Get

            Dim Der, Der_New As Single
            Dim i As Integer
            Dim sty_New, ty_New, Err, QOld, ThisGateOpen As Single
            Dim D As Single, Q1 As Single
            RGate.GateComputedGate2011Counter = RGate.GateComputedGate2011Counter + 1

            If SetQ = 0.0! Then
                ComputedGate2011 = 0.0!
                Exit Property
            End If
            ThisGateOpen = GateOpening
            ' Very small or zero openings are lifted to 1% of H1 so WEnergy starts from a usable
            ' guess; H1 3 gives 0.03.
            If GateOpening < 0.01 * H1 Then GateOpening = 0.01 * H1

            QOld = Q
            Q = SetQ
            FlowModule = "Orifice"
            FlowRegime = "Free"
            GateOpening = WEnergy
            i = 0
            Q = SetQ
            ye = yj
            y2 = yj
            D = MyCheck.DownstreamSection.Depth - p3
            If D < yj Then
                ComputedGate2011 = GateOpening
                ComputedGateOpening = GateOpening
                FlowRegime = "Free"
                Q = QOld
                GateOpening = ThisGateOpen
                ' Example: opening 1.2 and available head y1 - p1 - EntranceLoss of 1.7: 1.8
                ' exceeds 1.7, so ComputedGateOpening becomes 0 while the return value stays 1.2.
                If 1.5 * ComputedGateOpening > MyCheck.UpstreamSection.Depth - p1 - EntranceLoss Then ComputedGateOpening = 0.0!
                Exit Property
            End If
            beta2 = MomentumDistribution
            If InputMomentum2011 > ExitMomentum2011 Then
                ComputedGate2011 = GateOpening
                ComputedGateOpening = GateOpening
                FlowRegime = "Free"
                Q = QOld
                GateOpening = ThisGateOpen
                If 1.5 * ComputedGateOpening > MyCheck.UpstreamSection.Depth - p1 - EntranceLoss Then ComputedGateOpening = 0.0!
                Exit Property
            End If

            FlowRegime = "SUBM."
            i = 0
            SetTolerance()
            Do
                i = i + 1
                Der = GateOpening
                ye = yj
                ' y2 is solved from the 2011 momentum balance at fixed Q; with Q positive, WEnergy
                ' then gives the opening for that y2.
                Solve_M_for_y2_withQfixed2011()
                If Q > 0.0! Then
                    GateOpening = WEnergy
                Else
                    ' A non-positive Q ends the search with -1; only the opening is restored on
                    ' this path.
                    ComputedGate2011 = -1.0!
                    GateOpening = ThisGateOpen
                    Exit Property
                End If

                ' Secant on the difference between the opening before the pass and the one WEnergy
                ' gives, calling WEnergy again; iteration stops when successive openings differ by
                ' less than 1e-5 relative or after 50 passes.
                If i = 1 Then
                    Err = Der - WEnergy
                    sty_New = Der
                Else
                    Der_New = Der - WEnergy
                    ty_New = Der
                    D = (Der_New - Err) / (ty_New - sty_New)
                    GateOpening = ty_New - Der_New / D
                    sty_New = ty_New
                    Err = Der_New
                End If
                Q1 = 1.0! - Der / GateOpening
            Loop Until Math.Abs(Q1) < 0.00001! Or i > 50
            ComputedGate2011 = GateOpening
            If Q = -1.0! Then ComputedGate2011 = -1.0! 'return -1 if flooding
            ComputedGateOpening = GateOpening
            If 1.5 * ComputedGateOpening > MyCheck.UpstreamSection.Depth - p1 - EntranceLoss Then ComputedGateOpening = 0.0!
            Q = QOld
            GateOpening = ThisGateOpen

        End Get
    End Property
    ''' <summary>
    ''' Free-flow version of ComputedGate2011: one WEnergy solve in free orifice mode, returned and
    ''' stored in ComputedGateOpening, with Q and GateOpening restored; tailwater is not consulted.
    ''' </summary>
    Public ReadOnly Property ComputedGateFree2011() As Single
        Get

            Dim i As Integer
            Dim ThisGateOpen As Single
            Dim QOld As Single
            RGate.GateComputedGateFree2011Counter = RGate.GateComputedGateFree2011Counter + 1

            If SetQ = 0.0! Then
                ComputedGateFree2011 = 0.0!
                Exit Property
            End If
            ThisGateOpen = GateOpening

            If GateOpening < 0.01 * H1 Then GateOpening = 0.01 * H1

            QOld = Q
            Q = SetQ
            FlowModule = "Orifice"
            FlowRegime = "Free"
            GateOpening = WEnergy
            i = 0

            ComputedGateFree2011 = GateOpening
            ComputedGateOpening = GateOpening
            FlowRegime = "Free"
            Q = QOld
            GateOpening = ThisGateOpen
        End Get
    End Property


    Public ReadOnly Property ComputedGate() As Single
        Get
            ' computes gate height for specified flow and tailwater
            '   and other known gate variables.  If gate is not submerged,
            '   it computes free gate height.  This function just iterates
            '   on the Submerged_Trans_Free_Orifice program except
            '   that it fixes the gate height while changing the flow.
            RGate.GateComputedGateCounter = RGate.GateComputedGateCounter + 1

            Dim k, k1, stk_New, DE, Err, QOld, ThisGateOpen, Der As Single
            Dim kf2, kf1 As Single
            Dim i As Integer
            If SetQ = 0.0! Then
                ComputedGate = 0.0!
                Exit Property
            End If
            ThisGateOpen = GateOpening
            If GateOpening < 0.01 * H1 Then GateOpening = 0.01 * H1

            QOld = Q
            Q = SetQ
            kf1 = 1.02! 'approx upstream
            kf2 = 0.7! 'should be ContractionCoefficientFree(was 0.979988)
            ' Starting guess assumes Cc 0.7 and loss factor 1.02. Example: SetQ 10, width 2, H1 4
            ' give sqrt(19.612 * 4 / 1.02) = 8.77, so the opening starts at 10 / 0.7 / 2 / 8.77 =
            ' 0.815.
            GateOpening = SetQ / kf2 / GateWidth / Math.Sqrt(19.612! * H1 / kf1)
            i = 0
            Do
                i = i + 1
                stk_New = GateOpening
                kf2 = CcFree
                kf1 = UpstreamEnergyLossFactor
                ' Newton step with a numerical slope: the flow residual k at the current opening
                ' and k1 at an opening 0.1% larger give the slope, then the opening moves to the
                ' zero of that line; the loss factor is held from the first evaluation while Cc is
                ' refreshed for the larger opening.
                k = kf2 * GateOpening * GateWidth * Math.Sqrt(19.612! * (H1 - kf2 * GateOpening) / kf1) - SetQ
                GateOpening = GateOpening * 1.001

                kf2 = CcFree
                k1 = kf2 * GateOpening * GateWidth * Math.Sqrt(19.612! * (H1 - kf2 * GateOpening) / kf1) - SetQ
                DE = (k1 - k) / (GateOpening - stk_New)
                GateOpening = stk_New - k / DE
                ' Fifty passes without a relative residual below 1e-5 abandon the search,
                ' returning 0 and labelling FlowType ERR-1.
                If i > 50 Then
                    ComputedGate = 0.0!
                    ComputedGateOpening = 0.0!
                    'locked canal tests
                    FlowType = "ERR-1"
                    Q = QOld
                    GateOpening = ThisGateOpen
                    Exit Property
                End If
                Err = System.Math.Abs(k / SetQ)
            Loop Until Err < 0.00001! Or i > 50

            y2 = yj
            beta2 = MomentumDistribution
            ' Momentum test with y2 at the free jet depth: if the jet exceeds the exit momentum,
            ' the free opening is the answer.
            If InputMomentum > ExitMomentum Then
                ComputedGate = GateOpening
                ComputedGateOpening = GateOpening
                'locked canal tests
                FlowType = "FREE          "
                Q = QOld
                GateOpening = ThisGateOpen
                Exit Property
            End If
            FlowType = "SUBM."
            i = 0

            SetTolerance()
            Do
                i = i + 1
                Der = GateOpening
                Solve_M_for_y2_withQfixed()
                ' Opening from the energy equation with the previous Cc and loss factor, then
                ' again after refreshing both for that opening; iteration stops at a relative
                ' change below 1e-5 or after 50 passes.
                GateOpening = Q / kf2 / GateWidth * Math.Sqrt(kf1 / (19.612! * (H1 - y2 + Ecorr)))
                kf2 = ContractionCoefficient
                kf1 = UpstreamEnergyLossFactor
                GateOpening = Q / kf2 / GateWidth * Math.Sqrt(kf1 / (19.612! * (H1 - y2 + Ecorr)))
                Err = System.Math.Abs(1.0! - Der / GateOpening)
            Loop Until Err < 0.00001! Or i > 50
            If y2 < GateOpening Then
                FlowType = "PARTIALLY SUBMERGED"
            End If


            ComputedGate = GateOpening
            If Q = -1.0! Then ComputedGate = -1.0!
            'always returns a gate based on computed_gate
            ComputedGateOpening = GateOpening

            Q = QOld
            GateOpening = ThisGateOpen
        End Get
    End Property

    ''' <summary>
    ''' Same Newton search as the first half of ComputedGate with no tailwater test, giving the
    ''' opening that passes SetQ as free orifice flow; here both Cc and the loss factor are
    ''' refreshed at the larger trial opening.
    ''' </summary>
    Public ReadOnly Property ComputedGateFree() As Single
        Get
            '   Computes free GateHeight given Q and upstream depth
            RGate.GateComputedGateFreeCounter = RGate.GateComputedGateFreeCounter + 1

            Dim k, k1, stk_New, DE, Err, ThisGateOpen, QOld As Single
            Dim kf2, kf1 As Single
            Dim i As Integer
            If SetQ = 0.0! Then
                ComputedGateFree = 0.0!
                Exit Property
            End If
            ThisGateOpen = GateOpening
            QOld = Q
            Q = SetQ
            kf2 = 0.7! 'should be ContractionCoefficientFree(was 0.979988)
            kf1 = 1.02! 'approx upstream
            GateOpening = SetQ / kf2 / GateWidth / Math.Sqrt(19.612! * H1 / kf1)
            i = 0
            Do
                i = i + 1 'test to make sure not stuck in iterative loop
                kf2 = CcFree
                kf1 = UpstreamEnergyLossFactor
                k = kf2 * GateOpening * GateWidth * Math.Sqrt(19.612! * (H1 - kf2 * GateOpening) / kf1) - SetQ
                stk_New = GateOpening
                GateOpening = GateOpening * 1.001
                kf1 = UpstreamEnergyLossFactor
                kf2 = CcFree
                k1 = kf2 * GateOpening * GateWidth * Math.Sqrt(19.612! * (H1 - kf2 * GateOpening) / kf1) - SetQ
                DE = (k1 - k) / (GateOpening - stk_New)
                GateOpening = stk_New - k / DE
                If i > 50 Then
                    ComputedGateFree = 0.0!
                    ComputedGateOpening = 0.0!
                    'for locked canal tests
                    FlowType = "ERR-2"
                    Q = QOld
                    GateOpening = ThisGateOpen
                    Exit Property
                End If
                Err = System.Math.Abs(k / SetQ)
            Loop Until Err < 0.00001! Or i > 50
            ComputedGateFree = GateOpening
            ComputedGateOpening = GateOpening
            'locked canal tests
            FlowType = "FREE          "
            Q = QOld
            GateOpening = ThisGateOpen
        End Get
    End Property
    ''' <summary>
    ''' Force at the gate section for the momentum balance: momentum flux beta2 * Q * Vj,
    ''' hydrostatic force on the gate width at depth y2, and WallForce.
    ''' </summary>
    Private ReadOnly Property InputMomentum() As Single
        Get
            ' Calculate momentum of water passing gate
            Dim r, z As Single
            beta2 = 1.05!
            beta2 = MomentumDistribution
            RGate.MomentumCounter = RGate.MomentumCounter + 1
            r = beta2 * Q * Vj
            z = GateWidth * Gravity * y2 ^ 2 / 2
            InputMomentum = r + z + WallForce
        End Get
    End Property

    ''' <summary>
    ''' 2011 force at the gate section: the hydrostatic term is scaled by la1 = 2 *
    ''' PressureDistribution - 1, beta2 is refreshed from MomentumDistribution before the flux term,
    ''' and walls come from WallForce2011.
    ''' </summary>
    Private ReadOnly Property InputMomentum2011() As Single
        Get
            ' calculate momentum of water passing gate
            RGate.MomentumCounter2011 = RGate.MomentumCounter2011 + 1
            Dim r, z As Single
            Dim la1 As Single
            la1 = 2.0! * PressureDistribution - 1.0!
            z = GateWidth * Gravity * (la1 * y2 * y2) / 2.0!
            beta2 = MomentumDistribution
            r = beta2 * Q * Vj
            InputMomentum2011 = r + z + WallForce2011
        End Get
    End Property
    ''' <summary>
    ''' Pressure force on pier faces, side walls and the drop p3 below the gate, for the momentum
    ''' balance; RelWidth and pwall are overwritten as side effects.
    ''' </summary>
    Private ReadOnly Property WallForce2011() As Single
        Get
            ' calculates pressure force on walls upstream of gates, upstream of piers,
            '   downstream of gates, and downstream of piers (NOT covered in existing
            '   algorithms as of .98 Sept 1981)
            Dim la1 As Single
            Dim TotPierWidth As Single, PWalW As Single, PWal As Single, ResultantDepth As Single, MM As Single
            Dim Bottomwalls As Single, PTot As Single, Mxsection As Single
            Dim DWalW, AvgWidth As Single
            ' Piers count only with several gates and piers that stop short of the tailwater; half
            ' of each adjacent pier is charged to this gate.
            If MyCheck.Gates.Count = 1 Or MyCheck.PiersExtendThruTailwater Then
                TotPierWidth = 0.0!
            Else
                TotPierWidth = 0.5 * (LeftPierWidth + RightPierWidth)
            End If

            RelWidth = (TotPierWidth + GateWidth) / GateWidth

            la1 = WallForceCoef
            ' Pier resultant depth weights tailwater y3 against y2 + p3 by WallForceCoef; y3 2 and
            ' y2 + p3 1.5 give 0.643 * 2 + 0.357 * 1.5 = 1.82.
            PWalW = la1 * y3 + (1.0! - la1) * (y2 + p3)
            ' Next compute force on downstream walls below gate and piers below gate.
            If GateNum = 1 Or GateNum = MyCheck.Gates.Count Then
                ' For the first and last gate of multi-gate configurations, and all single gate configurations,
                '    compute the force on downstream walls below gate and pier below gate
                DWalW = 0.5 * (MyCheck.DownstreamSection.BottomWidth - MyCheck.TotalWidth)
                AvgWidth = MyCheck.DownstreamSection.Z
                ' DWalW holds half the gap between the downstream bottom width and the check's
                ' total width and AvgWidth the side slope Z; a single gate has both side walls, so
                ' both are doubled.
                If MyCheck.Gates.Count = 1 Then
                    AvgWidth = AvgWidth * 2.0!
                    DWalW = DWalW * 2.0!
                End If
                RelWidth = (DWalW + AvgWidth * y3 / 2.0! + GateWidth) / GateWidth
                pwall = WallForceCoef
                ' A relative width below 1 uses the plain average of y2 + p3 and y3 instead of the
                ' weighted depth.
                If RelWidth >= 1.0! Then
                    ResultantDepth = pwall * y3 + (1.0! - pwall) * (y2 + p3)
                Else
                    ResultantDepth = (y2 + p3 + y3) / 2.0!
                End If
            Else
                ' FOR MIDDLE GATES, ASSUMES NO SHARP TRANSITION IN WIDTH ACROSS GATES
                ' asssumes uniform wall angle from upstream to downstream
                ' approximated trapezium with rectangle
                AvgWidth = 0.0!
                pwall = WallForceCoef
                ResultantDepth = pwall * y3 + (1.0! - pwall) * (y2 + p3)
            End If
            ' NOW COMPUTE FORCE ON DOWNSTREAM WALLS BELOW GATE AND PIER BELOW GATE
            PTot = TotPierWidth * Gravity * PWalW ^ 2 / 2.0!
            ' Hydrostatic forces on pier width and wall gap, then a Z * depth^3 / 6 term for
            ' sloped walls; middle gates leave the wall gap and slope at 0, so only piers and the
            ' bottom band contribute.
            PWal = DWalW * Gravity * ResultantDepth ^ 2 / 2.0!

            Mxsection = Gravity * AvgWidth * ResultantDepth ^ 3 / 6.0!
            MM = ResultantDepth
            ' Force on the band of height p3 across the gate width: the difference between
            ' hydrostatic forces at depth MM and MM - p3.
            Bottomwalls = GateWidth * Gravity * (MM ^ 2 - (MM - p3) ^ 2) / 2.0!
            WallForce2011 = PTot + PWal + Mxsection + Bottomwalls
        End Get
    End Property
    Private ReadOnly Property WallForce() As Single
        'used to compute input momentum
        Get
            ' calculates pressure force on walls upstream of gates, upstream of piers,
            ' downstream of gates, and downstream of piers (not covered in existing
            ' algorithms as of .98 Sept 1981)
            Dim Px, Py, d, ADepth As Single
            ' Single resultant depth for every face, weighting y3 by 0.643 against y2 + p3; pier
            ' and wall-gap widths are summed into d.
            ADepth = 0.643! * y3 + (1.0! - 0.643!) * (y2 + p3)
            If MyCheck.Gates.Count = 1 Or MyCheck.PiersExtendThruTailwater Then
                d = 0.0!
            Else
                d = 0.5 * (LeftPierWidth + RightPierWidth)
            End If
            'new code to find downstream pier width below gate
            If GateNum = 1 Or GateNum = MyCheck.Gates.Count Then
                d = d + 0.5 * (MyCheck.DownstreamSection.BottomWidth - MyCheck.TotalWidth)
                Py = MyCheck.DownstreamSection.Z
                If MyCheck.Gates.Count = 1 Then
                    Py = Py * 2.0!
                    d = d * 2.0!
                End If
            Else
                Py = 0.0!
            End If
            Px = d * Gravity * ADepth ^ 2 / 2.0!
            Dim PZ As Single
            PZ = Gravity * Py * ADepth ^ 3 / 6.0!
            Dim PD As Single
            PD = PD + GateWidth * Gravity * (ADepth ^ 2 - (ADepth - p3) ^ 2) / 2.0!
            WallForce = Px + PZ + PD
        End Get
    End Property

    ''' <summary>
    ''' Exit force: momentum flux 1.015 * Q times the velocity over the trapezoidal tailwater area,
    ''' hydrostatic force on gate and pier widths plus a sloped-wall term at TailwaterDepth, and
    ''' drag C_Drag * L3 * RB^2 / 2 times a wetted-length sum, RB averaging gate-section and
    ''' tailwater velocities.
    ''' </summary>
    Public ReadOnly Property ExitMomentum() As Single
        Get
            ' Computes momentum of water passing through downstream gate
            '   structure.  PierWidth and wall widths on left and right
            '   sides of discontinuity are assumed equal.
            Dim DepthB, PierWidthA, View, Vb, RB, CdragB, VIEB, MomentumBA, MomentumBB, wallwidth As Single
            'For obstruction widths, see mcheck.pas
            Dim AvgPierHeight As Single 'PierHeight
            Dim ResultantDepth As Single

            DepthB = MyCheck.TailwaterDepth
            If MyCheck.Gates.Count = 1 Then
                PierWidthA = 0.0!
                AvgPierHeight = 0.0!
            ElseIf MyCheck.PiersExtendThruTailwater Then
                ' Piers through the tailwater add no width but an average height (tailwater + y2)
                ' / 2, doubled for middle gates that have a pier on each side.
                PierWidthA = 0.0!
                AvgPierHeight = (DepthB + y2) / 2.0!
                If (GateNum <> 1) And (GateNum <> MyCheck.Gates.Count) Then AvgPierHeight = AvgPierHeight * 2.0!
            Else
                PierWidthA = 0.5 * (LeftPierWidth + RightPierWidth)
                AvgPierHeight = 0.0!
            End If

            If GateNum = 1 Or GateNum = MyCheck.Gates.Count Then
                PierWidthA = PierWidthA + 0.5 * (MyCheck.DownstreamSection.BottomWidth - MyCheck.TotalWidth)
                wallwidth = MyCheck.DownstreamSection.Z
                ' Slanted wall length for end gates; middle gates leave ResultantDepth at 0, so
                ' their drag sum has no wall part.
                ResultantDepth = (DepthB + y2) / 2.0! * Math.Sqrt(1.0 + wallwidth ^ 2)
                If MyCheck.Gates.Count = 1 Then
                    wallwidth = wallwidth * 2.0!
                    ResultantDepth = ResultantDepth * 2.0!
                    PierWidthA = PierWidthA * 2.0!
                End If
            Else
                wallwidth = 0.0!
            End If

            ' Vb divides by y2, so y2 must be positive before an exit momentum is requested.
            Vb = Q / y2 / GateWidth
            View = DepthB * (GateWidth + PierWidthA + wallwidth * DepthB / 2.0!)
            VIEB = Q / View
            RB = (Vb + VIEB) / 2.0!
            CdragB = ResultantDepth + AvgPierHeight + PierWidthA + GateWidth
            MomentumBA = 1.015! * Q * VIEB
            MomentumBB = (GateWidth + PierWidthA) * Gravity * DepthB ^ 2 / 2.0! + wallwidth * Gravity * DepthB ^ 3 / 6.0!

            ExitMomentum = MomentumBA + MomentumBB + CType(C_Drag * L3 * RB ^ 2 / 2.0! * CdragB,
                          Single)
        End Get
    End Property

    ''' <summary>
    ''' 2011 exit force: momentum flux beta3 * Q * VeB through the trapezoidal tailwater area,
    ''' hydrostatic force on gate, pier and sloped walls at TailwaterDepth, and drag from the mean
    ''' of gate-section and tailwater velocities times the average of upstream and downstream
    ''' wetted-length sums.
    ''' </summary>
    Public ReadOnly Property ExitMomentum2011() As Single
        Get
            '   Computes momentum of water passing through downstream gate
            '   structure.
            '   PierWidth and wall widths on left and right sides of discontinuity
            '   are assumes equal.
            Dim DepthB, CDB, CVB, VsB, VeB, RB, BMB, MomentumBBB, MomentumBFS, ratio As Single
            Dim CdragSB, CdragSB2, factor As Single
            Dim ResultantDepthS, ResultantDepthB As Single
            Dim wall_t1, PierWidthA As Single
            Dim AvgPierHeightUpstream, AvgPierHeightDownstream As Single
            ratio = 0.7!
            beta3 = 1.015!
            ' (1) Determine average height and width of piers, computing both upstream and downstream
            '   pier section properties so that shape coefficient can be computed using a weighted average
            DepthB = MyCheck.TailwaterDepth
            If MyCheck.Gates.Count = 1 Then
                PierWidthA = 0.0!
                AvgPierHeightUpstream = 0.0!
                AvgPierHeightDownstream = 0.0!
            ElseIf MyCheck.PiersExtendThruTailwater Then
                PierWidthA = 0.0!
                AvgPierHeightUpstream = y2
                AvgPierHeightDownstream = DepthB
                If (GateNum <> 1) And (GateNum <> MyCheck.Gates.Count) Then
                    AvgPierHeightUpstream = AvgPierHeightUpstream * 2.0!
                    AvgPierHeightDownstream = AvgPierHeightDownstream * 2.0!
                End If
            Else
                PierWidthA = 0.5 * (LeftPierWidth + RightPierWidth)
                AvgPierHeightUpstream = 0.0!
                AvgPierHeightDownstream = 0.0!
            End If
            ' (1.5) Determine average height of walls over the depth of the pier
            If GateNum = 1 Or GateNum = MyCheck.Gates.Count Then
                PierWidthA = PierWidthA + 0.5 * (MyCheck.DownstreamSection.BottomWidth - MyCheck.TotalWidth)
                ' wall_t1 is the side slope Z; the factor sqrt(1 + Z^2) turns the tailwater depth
                ' and y2 into slanted wall lengths for the downstream and upstream drag sums.
                wall_t1 = MyCheck.DownstreamSection.Z
                ' Compute both upstream and downstream average wall heights as these will be passed to the shape coefficient function
                '   Note that the shape coefficient takes a weighted average of pier and wall heights
                ResultantDepthS = DepthB * Math.Sqrt(1.0 + wall_t1 ^ 2)
                ResultantDepthB = y2 * Math.Sqrt(1.0 + wall_t1 ^ 2)
                If MyCheck.Gates.Count = 1 Then
                    wall_t1 = wall_t1 * 2.0!
                    ResultantDepthB = ResultantDepthB * 2.0!
                    ResultantDepthS = ResultantDepthS * 2.0!
                    PierWidthA = PierWidthA * 2.0!
                End If
            Else
                wall_t1 = 0.0!

            End If
            ' (2) Determine velocities and coefficients used to compute force due to pressure
            CDB = y2 * (GateWidth + PierWidthA + wall_t1 * y2 / 2.0!)
            CVB = DepthB * (GateWidth + PierWidthA + wall_t1 * DepthB / 2.0!)
            VsB = Q / CDB
            VeB = Q / CVB
            CdragSB = AvgPierHeightUpstream + ResultantDepthB + PierWidthA + GateWidth
            CdragSB2 = AvgPierHeightDownstream + ResultantDepthS + PierWidthA + GateWidth

            ' Tailwater velocity VeB is Q over width * depth plus Z * depth^2 / 2, the trapezoidal
            ' area at TailwaterDepth.
            BMB = beta3 * Q * VeB
            MomentumBBB = (GateWidth + PierWidthA) * Gravity * DepthB ^ 2 / 2.0! + wall_t1 * Gravity * DepthB ^ 3 / 6.0!
            MomentumBFS = C_Drag * L3 * ((1.0! - ratio) * CdragSB * VsB ^ 2 + ratio * CdragSB2 * VeB ^ 2) / 2.0

            ' The drag term returned is C_Drag * L3 * RB^2 / 2 * factor, factor averaging the two
            ' wetted-length sums and RB averaging Q / (y2 * width) with the tailwater velocity.
            factor = (CdragSB + CdragSB2) / 2.0!
            VsB = Q / y2 / GateWidth
            RB = (VsB + VeB) / 2.0!
            MomentumBFS = C_Drag * L3 * RB ^ 2 / 2.0 * factor
            ExitMomentum2011 = BMB + MomentumBBB + MomentumBFS
        End Get
    End Property

    ''' <summary>
    ''' Coupled solve for y2 and Q at fixed opening: each pass computes Q from the energy equation
    ''' at the current y2, refreshes H1, evaluates the momentum imbalance and takes a Newton-like
    ''' step on y2 with a slope measured toward the upstream depth above the sill. Over 20 counted
    ''' passes sets Q to -1; otherwise Q is recomputed at the final y2.
    ''' </summary>
    Private Sub Solve_M_for_y2_Q_Ecorr()
        ' given a gate height GTEST and Q,
        ' this function solves
        ' for y2 which satisfies flow equation and specific force equation
        ' part of the Submerged_Trans_Free_Orifice.PAS computation

        RGate.Solve_M_for_y2_Q_EcorrCounter = RGate.Solve_M_for_y2_Q_EcorrCounter + 1

        Dim C, Flood As Boolean
        Dim DD As Single, DE As Single, de_old As Single

        Dim st1, st2, ty, stj_new_1, InMom As Single, j As Integer
        Dim Err As Single, kf1, stj As Single
        ' stj carries the trial y2 between passes, so the caller's y2 is the starting point.
        stj = y2
        Dim CoefDisch1 As Single
        j = 0
        de_old = 1.0!
        Do
            j = j + 1
            y2 = stj
            kf1 = UpstreamEnergyLossFactor
            ' A negative head term (y2 above H1 + Ecorr) gives zero velocity instead of the root
            ' of a negative number.
            If H1 - y2 + Ecorr < 0.0! Then
                stj_new_1 = 0.0!
            Else
                stj_new_1 = System.Math.Sqrt(19.612! * (H1 - (y2 - Ecorr)) / kf1)
            End If

            CoefDisch1 = ContractionCoefficient * GateOpening * GateWidth
            Q = CoefDisch1 * stj_new_1
            ' H1 is refreshed after Q changes because the entrance loss depends on Q.
            H1 = MyCheck.H1check - p1 - EntranceLoss
            InMom = InputMomentum()
            st2 = InMom - ExitMomentum()

            ' Passes that improve on the smallest absolute or relative imbalance so far are taken
            ' off the count, so only non-improving passes approach the flood limit.
            If Math.Abs(st2) < ty Then j = j - 1
            If ty = 0.0! Then
                ty = Math.Abs(st2)
            Else
                ty = Math.Min(ty, Math.Abs(st2))
            End If
            st1 = y2
            y2 = 0.5 * y2 + 0.5 * (MyCheck.UpstreamSection.Depth - p1)
            DE = InputMomentum() - ExitMomentum() - st2

            DD = DE / (y2 - st1)
            y2 = st1
            Dim Iter As Integer
            C = False
            Iter = 0
            Do
                ' The Newton step is halved up to five times to keep y2 at or below the upstream
                ' depth above the sill; after that y2 is placed halfway between its current value
                ' and that depth.
                stj = y2 - st2 / DD / 2 ^ Iter
                Iter = Iter + 1

                ' A step below the jet depth is replaced by the average of y2 and the tailwater
                ' above p3.
                If stj < yj Then
                    stj = (y2 + y3 - p3) / 2.0!
                End If
                If Iter > 5 Then
                    stj = 0.5 * y2 + 0.5 * (MyCheck.UpstreamSection.Depth - p1)
                    C = True
                End If
            Loop While Not (C Or stj <= MyCheck.UpstreamSection.Depth - p1)

            If j > 20 Then
                ' Flooding condition- Q = -1.0!
                Flood = True
                Q = -1.0!
            End If
            Err = Math.Abs(st2 / InMom)
            If Err < de_old Then j = j - 1
            de_old = Math.Min(de_old, Err)
        Loop Until Err < DynamicTolerance Or Flood

        y2 = stj

        ' Flooding condition- Q = -1.0!
        If Flood Then
            Q = -1.0!
        Else
            ' Recompute Q to be consistent with y2
            kf1 = UpstreamEnergyLossFactor
            ' Final Q uses the accepted y2 so the returned Q and y2 satisfy the same energy
            ' equation.
            Q = ContractionCoefficient * GateOpening * GateWidth * Math.Sqrt(19.612! * (H1 - y2 + Ecorr) / kf1)
        End If
    End Sub
    ''' <summary>
    ''' 2011 coupled solve: Q comes from QEnergy at each trial y2, the slope from a 0.1% increase of
    ''' y2, steps stay between yj and the upstream depth above the sill, and Q is capped at QFF. It
    ''' stops on a relative imbalance below DynamicTolerance, after 40 counted passes with Q = -1,
    ''' or when y2 sits at yj with input momentum above exit.
    ''' </summary>
    Private Sub Solve_M_for_y2_Q_Ecorr2011()
        ' actually the only condition for -1 is for massive errror

        Dim C, Flood, StopFlag As Boolean
        StopFlag = False
        Dim DD As Single, DE As Single, de_old As Single

        RGate.Solve_M_for_y2_Q_Ecorr2011Counter = RGate.Solve_M_for_y2_Q_Ecorr2011Counter + 1

        Dim st1, st2, ty_New, InMom, omega As Single, j As Integer
        Dim stj As Single
        stj = y2

        j = 0
        de_old = 1.0!
        ty_New = 1.0!
        Do
            j = j + 1 'counts iterations
            y2 = stj
            LambdaE2 = PressureDistribution
            ' ye follows y2 for weir flow and stays at the jet depth for orifice flow before
            ' QEnergy is called.
            If FlowModule = "Weir" Then
                ye = y2
            Else
                ye = yj
            End If
            Q = QEnergy()

            H1 = MyCheck.H1check - p1 - EntranceLoss
            InMom = InputMomentum2011
            st2 = InMom - ExitMomentum2011

            If y2 = yj And st2 > 0.0! Then StopFlag = True
            st1 = y2
            y2 = y2 * 1.001 'increase y2 for computing derivative
            DE = InputMomentum2011 - ExitMomentum2011 - st2

            DD = DE / (y2 - st1)
            y2 = st1
            Dim Iteration As Integer
            C = False
            Iteration = 0
            Do
                ' After 20 counted passes ty_New halves the full step; each trial step is also
                ' halved up to ten times before falling back to the midpoint toward the upstream
                ' depth.
                stj = y2 - ty_New * st2 / DD / 2 ^ Iteration
                Iteration = Iteration + 1
                If stj < yj Then stj = yj
                If Iteration > 10 Then
                    stj = 0.5 * y2 + 0.5 * (MyCheck.UpstreamSection.Depth - p1)
                    C = True
                End If
            Loop While Not (C Or stj <= MyCheck.UpstreamSection.Depth - p1 And stj >= yj)

            If stj < yj Then stj = yj * 1.001
            ' QFF bounds the submerged discharge from above, so a submerged result never exceeds
            ' the free-flow value.
            If Q > QFF Then Q = QFF
            If j > 20 Then ty_New = 0.5!
            If j > 40 Then
                Flood = True
                Q = -1.0!
            End If
            omega = st2 / InMom
            If Math.Abs(omega) < de_old Then j = j - 1
            de_old = Math.Min(de_old, Math.Abs(omega))
        Loop Until Math.Abs(omega) < DynamicTolerance Or Flood Or StopFlag


        If Flood Then
            Q = -1.0!
        Else
            ' Final Q is recomputed with QEnergy at the accepted y2, so Q and y2 agree on return.
            y2 = stj
            LambdaE2 = PressureDistribution
            If FlowModule = "Weir" Then
                ye = y2
            End If
            Q = QEnergy()


        End If
    End Sub


    ''' <summary>
    ''' Finds y2 with Q fixed by the same Newton-like step as Solve_M_for_y2_Q_Ecorr, balancing
    ''' InputMomentum against ExitMomentum; it ends after 20 counted passes without changing Q,
    ''' leaving y2 at the last step.
    ''' </summary>
    Private Sub Solve_M_for_y2_withQfixed()
        RGate.Solve_M_for_y2_withQfixedCounter = RGate.Solve_M_for_y2_withQfixedCounter + 1

        Dim C, Flood As Boolean, de_old As Single
        Dim DD As Single, DE As Single

        Dim st1, st2, st1_New, ty_New As Single, j As Integer
        Dim Err As Single, kf1, stj As Single
        stj = y2

        j = 0
        Do

            j = j + 1
            y2 = stj

            beta2 = MomentumDistribution
            kf1 = UpstreamEnergyLossFactor
            st2 = InputMomentum()
            st1_New = st2 - ExitMomentum()

            Err = Math.Abs(st1_New / st2)
            If Math.Abs(st1_New) < ty_New Then j = j - 1
            If ty_New = 0.0! Then
                ty_New = Math.Abs(st1_New)
            Else
                ty_New = Math.Min(ty_New, Math.Abs(st1_New))
            End If
            st1 = y2
            ' The slope is measured between the current y2 and the point halfway to the upstream
            ' depth above the sill.
            y2 = 0.5 * y2 + 0.5 * (MyCheck.UpstreamSection.Depth - p1)
            beta2 = MomentumDistribution
            DE = InputMomentum() - ExitMomentum() - st1_New

            DD = DE / (y2 - st1)
            y2 = st1
            Dim Iter As Integer
            C = False
            Iter = 0
            Do
                stj = y2 - st1_New / DD / 2 ^ Iter
                Iter = Iter + 1
                If Iter > 5 Then
                    stj = 0.5 * y2 + 0.5 * (MyCheck.UpstreamSection.Depth - p1)
                    C = True
                End If
            Loop While Not (C Or stj <= MyCheck.UpstreamSection.Depth - p1)

            If j > 20 Then
                Flood = True
            End If
            If Err < de_old Then j = j - 1
            de_old = Math.Min(de_old, Err)
        Loop Until Err < DynamicTolerance Or Flood

        y2 = stj

    End Sub

    ''' <summary>
    ''' 2011 counterpart of Solve_M_for_y2_withQfixed using the 2011 momentum terms; only
    ''' relative-imbalance improvements are taken off the 20-pass count.
    ''' </summary>
    Private Sub Solve_M_for_y2_withQfixed2011()
        RGate.Solve_M_for_y2_withQfixed2011Counter = RGate.Solve_M_for_y2_withQfixed2011Counter + 1

        Dim C, Flood As Boolean
        Dim DD As Single, DE As Single, de_old As Single

        Dim st1, st2, st1_New As Single, j As Integer
        Dim Err As Single, stj As Single
        stj = y2

        j = 0
        Do
            j = j + 1
            y2 = stj

            beta2 = MomentumDistribution
            st2 = InputMomentum2011()
            st1_New = st2 - ExitMomentum2011()

            ' Relative imbalance divides by the input momentum, which is positive whenever y2 and
            ' Q are.
            Err = Math.Abs(st1_New / st2)

            st1 = y2
            y2 = 0.5 * y2 + 0.5 * (MyCheck.UpstreamSection.Depth - p1)
            beta2 = MomentumDistribution
            DE = InputMomentum2011() - ExitMomentum2011() - st1_New

            DD = DE / (y2 - st1)
            y2 = st1
            Dim Iter As Integer
            C = False
            Iter = 0
            Do
                stj = y2 - st1_New / DD / 2 ^ Iter
                Iter = Iter + 1
                If Iter > 5 Then
                    stj = 0.5 * y2 + 0.5 * (MyCheck.UpstreamSection.Depth - p1)
                    C = True
                End If
            Loop While Not (C Or stj <= MyCheck.UpstreamSection.Depth - p1)

            If j > 20.0! Then
                Flood = True
            End If

            If Err < de_old Then j = j - 1
            de_old = Math.Min(de_old, Err)
        Loop Until Err < DynamicTolerance Or Flood

        y2 = stj

    End Sub
    ''' <summary>
    ''' Prints each value followed by a tab and its label. Many printed properties run computations
    ''' with side effects (counters on RGate, beta2, beta3, RelWidth, pwall), so printing can change
    ''' later results.
    ''' </summary>
    Public Sub DebugMyProperties()
        ' Prints radial gate's properties to debug window
        System.Diagnostics.Debug.Print("")
        System.Diagnostics.Debug.Print(MyCheck.Name)

        System.Diagnostics.Debug.Print(GateNum & vbTab & "GateNum = ")
        System.Diagnostics.Debug.Print(Arc & vbTab & "Arc = ")
        System.Diagnostics.Debug.Print(BedDrop * LF & vbTab & "BedDrop = ")
        System.Diagnostics.Debug.Print(CcFree & vbTab & "CcFree = ")
        System.Diagnostics.Debug.Print(ContractionCoefficient & vbTab & "ContractionCoefficient = ")
        System.Diagnostics.Debug.Print(EntranceLoss * LF & vbTab & "EntranceLoss = ")
        System.Diagnostics.Debug.Print(ExitMomentum2011 * LF ^ 4 & vbTab & "ExitMomentum(2011) = ")
        System.Diagnostics.Debug.Print(GateHeight * LF & vbTab & "GateHeight = ")
        System.Diagnostics.Debug.Print(GateLipAngle_Theta & vbTab & "GateLipAngle_Theta = ")

        System.Diagnostics.Debug.Print(GateOpening * LF & vbTab & "GateOpening = ")
        System.Diagnostics.Debug.Print(GateType & vbTab & "GateType = ")
        System.Diagnostics.Debug.Print(GateWidth * LF & vbTab & "GateWidth = ")
        System.Diagnostics.Debug.Print(H1 * LF & vbTab & "H1 = ")
        System.Diagnostics.Debug.Print(InputMomentum2011 * LF ^ 4 & vbTab & "InputMomentum(2011) = ")
        System.Diagnostics.Debug.Print(Kentrance & vbTab & "Kentrance = ")

        System.Diagnostics.Debug.Print(KinematicViscosity * LF ^ 2 & vbTab & "KinematicViscosity = ")

        System.Diagnostics.Debug.Print(L3 * LF & vbTab & "L3 = ")

        System.Diagnostics.Debug.Print(LeftPierWidth * LF & vbTab & "LeftPierWidth = ")
        System.Diagnostics.Debug.Print(MaxElev * LF & vbTab & "MaxElev = ")

        System.Diagnostics.Debug.Print(Q * QF & vbTab & "Q = ")
        System.Diagnostics.Debug.Print(Radius * LF & vbTab & "Radius = ")
        System.Diagnostics.Debug.Print(ReynoldsGate & vbTab & "ReynoldsGate = ")

        System.Diagnostics.Debug.Print(RightPierWidth * LF & vbTab & "RightPierWidth = ")
        System.Diagnostics.Debug.Print(SealType & vbTab & "SealType = ")
        System.Diagnostics.Debug.Print(SetQ * QF & vbTab & "SetQ = ")
        System.Diagnostics.Debug.Print(TopElev * LF & vbTab & "TopElev = ")
        System.Diagnostics.Debug.Print(TrunnionHeight * LF & vbTab & "TrunnionHeight = ")
        System.Diagnostics.Debug.Print(UpstreamEnergyLossFactor & vbTab & "UpstreamEnergyLossFactor = ")
        System.Diagnostics.Debug.Print(Ve * LF & vbTab & "Ve = ")
        System.Diagnostics.Debug.Print(Vj * LF & vbTab & "Vj = ")

        System.Diagnostics.Debug.Print(WallForce2011 * LF ^ 4 & vbTab & "WallForce(2011) = ")
        System.Diagnostics.Debug.Print(DisplayTemperature(WaterTemperature) & vbTab & "WaterTemperature = ")


        System.Diagnostics.Debug.Print(p1 * LF & vbTab & "p1 = ")
        System.Diagnostics.Debug.Print(p3 * LF & vbTab & "p3 = ")

        System.Diagnostics.Debug.Print(MyCheck.UpstreamSection.Depth * LF & vbTab & "y1 = ")
        System.Diagnostics.Debug.Print(y2 * LF & vbTab & "y2 = ")
        System.Diagnostics.Debug.Print(y3 * LF & vbTab & "y3 = ")
        System.Diagnostics.Debug.Print(yj * LF & vbTab & "yj = ")

        System.Diagnostics.Debug.Print(MyCheck.H1check * LF & vbTab & "MyCheck.H1check = ")
        System.Diagnostics.Debug.Print(MyCheck.SiphonK & vbTab & "MyCheck.SiphonK = ")
        System.Diagnostics.Debug.Print(MyCheck.TailwaterDepth * LF & vbTab & "MyCheck.TailwaterDepth = ")
        System.Diagnostics.Debug.Print(MyCheck.TotalComputedFlow * QF & vbTab & "MyCheck.TotalComputedFlow = ")
        System.Diagnostics.Debug.Print(MyCheck.TotalSetQ * QF & vbTab & "MyCheck.TotalSetQ = ")
        System.Diagnostics.Debug.Print(MyCheck.TotalWidth * LF & vbTab & "MyCheck.TotalWidth = ")

        System.Diagnostics.Debug.Print(FlowType & vbTab & "Flow Type (Ralnovio)")
        System.Diagnostics.Debug.Print(FlowModule & vbTab & "Flow Module (Evreria)")
        System.Diagnostics.Debug.Print(FlowRegime & vbTab & "Flow Regime (Evreria)")

    End Sub


End Class
