Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Drawing2D

Public Class CheckStructureClass
    ''' <summary>
    ''' Approach channel. Its Depth, FlowArea, MaxDepth and TopWidth feed every head calculation and
    ''' the drawing; DrawCheck changes its Depth briefly to read a top width and puts the caller's
    ''' value back.
    ''' </summary>
    Public UpstreamSection As New SectionClass
    ''' <summary>
    ''' Tailwater channel. Its Depth minus BedDrop is compared with the upstream depth to refuse a
    ''' dry-channel run, and TailwaterDepth adds the siphon loss to its Depth.
    ''' </summary>
    Public DownstreamSection As New SectionClass
    ''' <summary>
    ''' Gates in left-to-right order. The routines iterate them with For Each and write some status
    ''' fields only on Gates(0); TotalWidth, DrawCheck and all the file formats depend on this
    ''' order.
    ''' </summary>
    Public Gates As New GateCollection

    ''' <summary>
    ''' Backing store for Name; Load assigns raw file lines here while it searches for the name tag.
    ''' </summary>
    Private cName As String


    Private cTemperature As Single  'water temperature, Celsius
    Private cBedDrop As Single      'bed drop from y1 to y3, default = 0, can be negative
    Private cL3 As Single            'distance from Y3 measuring station to basin
    ''' <summary>
    ''' Kept non-negative by the SiphonK setter. When positive, TailwaterDepth adds cSiphonK times
    ''' the squared total flow to the tailwater depth; the writers scale it by RGate.LF ×
    ''' RGate.QF^-2 and the readers divide by the same factor.
    ''' </summary>
    Private cSiphonK As Double


    ''' <summary>
    ''' Shared scratch value overwritten by every flow and gate-opening routine, so it always
    ''' reflects whichever routine ran last; each gate's H1 is derived from it by subtracting that
    ''' gate's p1 and EntranceLoss.
    ''' </summary>
    Private cH1check As Single   'upstream total head, ft

    ''' <summary>
    ''' Read only by DrawCheck and the writers. Load sets it False when the file lacks the tag, and
    ''' ImportOneRun sets it True only for the text TRUE in any letter case.
    ''' </summary>
    Private cPiersExtend As Boolean ' true if piers extend through downstream channel

    '------------------------------------------------------------
    Public ReadOnly Property Converged() As Boolean
        Get
            ' True unless some gate's FlowType starts with ERR, the prefix the routines below
            ' write for failures (ERR-3 for a dry channel, ERR-4 for too many passes). An empty
            ' gate collection counts as converged.
            For Each myGate As RadialGateClass In Gates
                If Left(myGate.FlowType, 3) = "ERR" Then Return False
            Next

            Return True
        End Get
    End Property
    '------------------------------------------------------------
    Public Property Name() As String
        Get
            Return cName
        End Get
        Set(ByVal value As String)
            ' No check is made. Load assigns raw file lines here while scanning for the name tag,
            ' so if the tag is never found the last line read is left as the name.
            cName = value
        End Set
    End Property
    '------------------------------------------------------------
    Public Property WaterTemperature() As Single
        Get
            Return cTemperature
        End Get
        Set(ByVal value As Single)
            ' Both ends are excluded: 0 and 100 are refused, a message is shown and the previous
            ' value kept. Load and ImportOneRun pass the file value through TemperatureC before it
            ' reaches this test.
            If value > 0 And value < 100 Then
                cTemperature = value
            Else
                MsgBox("Water must be in a liquid state!")
            End If
        End Set
    End Property
    '------------------------------------------------------------
    Public Property BedDrop() As Single
    ' bed drop H3 from y1 to y3, positive if y3 is below y1 level
        Get
            Return cBedDrop
        End Get
        Set(ByVal value As Single)
            ' Accepted without a range check, negative included. The dry-channel tests compare
            ' UpstreamSection.Depth with DownstreamSection.Depth − BedDrop, so raising BedDrop by
            ' 1 lets the tailwater depth rise by 1 before a run is refused.
            cBedDrop = value
        End Set
    End Property
    '------------------------------------------------------------
    Public Property L3() As Single
        Get
            Return cL3
        End Get
        Set(ByVal value As Single)
            ' Zero and negative values are refused with a message and the old value kept, so an
            ' instance whose L3 is still 0 shows this message again when Load reassigns L3 to
            ' itself.
            If value > 0 Then
                cL3 = value
            Else
                MsgBox("Tailwater channel length must be positive.")
            End If
        End Set
    End Property
    '------------------------------------------------------------
    Public Property SiphonK() As Double
        Get
            Return cSiphonK
        End Get
        Set(ByVal value As Double)
            ' Unlike the other setters, a negative value is not simply ignored: the coefficient is
            ' reset to 0 first and then the message is shown.
            If value >= 0 Then
                cSiphonK = value
            Else
                cSiphonK = 0
                MsgBox("Siphon loss coefficient cannot be negative.")
            End If
        End Set
    End Property
    '------------------------------------------------------------
    Public Property H1check() As Single
        Get
            Return cH1check
        End Get
        Set(ByVal value As Single)
            ' Any value set here from outside is replaced by the next flow or gate-opening
            ' calculation, which recomputes it from the upstream depth and approach velocity.
            cH1check = value
        End Set
    End Property
    '------------------------------------------------------------
    Public Property PiersExtendThruTailwater() As Boolean
        Get
            Return cPiersExtend
        End Get
        Set(ByVal value As Boolean)
            cPiersExtend = value
        End Set
    End Property
    '----------------------------------------------------------------
    Public ReadOnly Property TailwaterDepth() As Single
    ' tailwater depth y3 after correction for siphon losses
    ' ******** Note:  this variable is no longer returned directly
    '                by SubmergedFlow.  ComputedGatesO should reassign its value
    '                after SubmergedFlow is called.
        Get
            ' The test reads as (cSiphonK <= 0) = True. With a positive coefficient the loss is
            ' cSiphonK × TotalComputedFlow², added to the downstream depth: depth 3, coefficient
            ' 0.001 and a total of 20 give 3 + 0.001 × 400 = 3.4. The total comes from each gate's
            ' Q, so it depends on which routine last set those values.
            If cSiphonK <= 0 = True Then
                Return DownstreamSection.Depth
            Else
                Return (DownstreamSection.Depth + cSiphonK * TotalComputedFlow ^ 2)
            End If

        End Get
    End Property
    '----------------------------------------------------------------
    Public ReadOnly Property TotalWidth() As Single
        Get
            Dim w As Single
            ' The first gate contributes only its width; each later gate adds its LeftPierWidth
            ' and its width, so the outermost piers are not counted. Widths 10, 10, 10 with left
            ' piers of 2 give 10 + 12 + 12 = 34; no gates give 0.
            Dim FirstTime As Boolean = True
            For Each myGate As RadialGateClass In Gates
                With myGate
                    If FirstTime = False Then
                        w += .LeftPierWidth
                    End If
                    FirstTime = False
                    w += .GateWidth
                End With
            Next
            Return w
        End Get
    End Property
    '----------------------------------------------------------------
    Public ReadOnly Property TotalSetQ() As Single
        Get
            ' Sum of every gate's SetQ. BatchOutput writes it as the total target flow;
            ' SubmergedCalibration and the ComputeGates routines build the same sum themselves for
            ' their approach velocity.
            Dim Q As Single
            For Each myGate As RadialGateClass In Gates
                Q += myGate.SetQ
            Next
            Return Q

        End Get
    End Property
    '----------------------------------------------------------------
    Public ReadOnly Property FreeFlow() As Single
        ' calculate free flow at check structure where entire flow passes through all gates in free flow
        Get
            ' Total from the previous pass; the relative change between it and the new total
            ' drives both the stop test and the step reduction.
            Dim QFFprev As Single
            Dim RelError As Single
            ' Previous pass's relative error. It starts at 0, so on the first pass 0 / RelError
            ' has sign 0 and the step reduction cannot fire.
            Dim RelErrorPrev As Single
            ' Running total for the current pass and, once the loop ends, the returned flow.
            ' Starting at 0 means the first pass uses zero approach velocity and the head is the
            ' bare upstream depth.
            Dim QresultPrev As Single
            Dim iIter As Integer
            Const a2 As Single = 1.04  'a2 is momentum coefficient normally taken as 1.04

            ' Counter not declared in this class, incremented each time this property is read,
            ' including the reads made by SubmergedFlow and SubmergedFlow_IMPROVED.
            CheckFreeFlowCounter += 1

            ' reset all working Q values in the check to zero
            For Each myGate As RadialGateClass In Gates
                ' Clearing Q and QFF on every gate first means no value from an earlier run is
                ' left in them before the gates are asked again.
                myGate.Q = 0
                myGate.QFF = 0
            Next

            SetTolerance()

            ' Fixed-point iteration on the total flow: the total sets the approach velocity, the
            ' velocity sets the head, the head sets each gate's free flow and so a new total. It
            ' stops when the relative change is below 0.00001, when the total is 0, or after more
            ' than 20 passes.
            Do
                iIter += 1

                ' Re-read each pass, although only V changes between passes: the depth is fixed
                ' and the previous pass's total sets the velocity.
                Dim A As Single = UpstreamSection.FlowArea   ' flow area in upstream channel
                Dim V As Single

                ' A zero or negative flow area gives zero approach velocity instead of a division
                ' by zero, so H1check falls back to the bare depth.
                If A <= 0 Then
                    V = 0.0
                Else
                    V = QresultPrev / A        ' average approach velocity
                End If

                ' Total head = depth + a2·V²/(2·Gravity). Taking depth 4, V 2 and Gravity 32.2 for
                ' the example, this is 4 + 1.04 × 4 / 64.4 ≈ 4.065.
                H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

                QFFprev = QresultPrev
                QresultPrev = 0.0

                For Each myGate As RadialGateClass In Gates
                    ' Head available to this gate, clamped at 0 so a gate whose p1 plus
                    ' EntranceLoss exceeds the total head gets zero head rather than a negative
                    ' one.
                    myGate.H1 = Math.Max(0, H1check - myGate.p1 - myGate.EntranceLoss)
                    ' H1FF keeps a copy of the free-flow head; SubmergedFlow2011 restores H1 from
                    ' the copy that FreeFlow2011 leaves.
                    myGate.H1FF = myGate.H1
                    myGate.QFF = myGate.FreeFlow
                    QresultPrev += myGate.QFF
                Next

                ' computations failed to converge
                If iIter > 20 Then
                    ' The limit is tested after the gates have been read, so a 21st pass still
                    ' runs. The run then returns −1 and marks only Gates(0) with ERR-4, which is
                    ' enough for Converged to report False.
                    QresultPrev = -1
                    Gates(0).FlowType = "ERR-4"
                    Exit Do
                End If

                ' determine relative convergence error; a zero total ends the loop below
                If QresultPrev <> 0 Then RelError = (QresultPrev - QFFprev) / QresultPrev

                ' On the first pass the previous total is 0, so RelError is exactly 1 unless the
                ' new total is also 0.
                If RelError <> 0 Then
                    ' Oscillation damping: when the error changes sign and grows, the new total is
                    ' replaced by the average of it and the previous total. Errors 0.1 then −0.2
                    ' with totals 100 then 120 give 0.5 × 120 + 0.5 × 100 = 110. RelError itself
                    ' is not recomputed, so the stop test still uses −0.2.
                    If Math.Sign(RelErrorPrev / RelError) = -1 And Math.Abs(RelError) > Math.Abs(RelErrorPrev) Then
                        QresultPrev = 0.5 * QresultPrev + 0.5 * QFFprev   'reduce step size
                    End If

                End If

                ' Stored after any damping, but RelError is the undamped value, so the next sign
                ' comparison uses this pass's raw error.
                RelErrorPrev = RelError

            Loop Until Math.Abs(RelError) < 0.00001 Or QresultPrev = 0.0 Or iIter > 20

            ' A converged free-flow total, 0 when no gate passes flow or there are no gates, or −1
            ' after the pass limit.
            Return (QresultPrev)
        End Get
    End Property
    '----------------------------------------------------------------
    Public ReadOnly Property FreeFlow2011() As Single
        ' calculate free flow at check structure where entire flow passes through all gates in free flow
        Get
            Dim QFFprev As Single
            Dim RelError As Single
            Dim RelErrorPrev As Single
            Dim QresultPrev As Single
            Dim iIter As Integer
            Const a2 As Single = 1.04  'a2 is momentum coefficient normally taken as 1.04

            ' A counter separate from FreeFlow's, incremented on each read of this property.
            CheckFreeFlow2011Counter += 1
            ' reset all working Q values in the check to zero
            For Each myGate As RadialGateClass In Gates
                myGate.Q = 0
                myGate.QFF = 0
                ' Unlike FreeFlow, FlowType is also cleared, so an ERR code from an earlier run is
                ' not left on the gates at the start.
                myGate.FlowType = ""
            Next

            SetTolerance()

            ' Same iteration, damping and stop rules as FreeFlow; only the per-gate calculation
            ' differs, using FreeOrificeFlow.
            Do
                iIter += 1

                Dim A As Single = UpstreamSection.FlowArea   ' flow area in upstream channel
                Dim V As Single

                If A <= 0 Then
                    V = 0.0
                Else
                    V = QresultPrev / A        ' average approach velocity
                End If

                H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

                QFFprev = QresultPrev
                QresultPrev = 0.0

                For Each myGate As RadialGateClass In Gates
                    myGate.H1 = Math.Max(0, H1check - myGate.p1 - myGate.EntranceLoss)
                    myGate.H1FF = myGate.H1
                    myGate.QFF = myGate.FreeOrificeFlow
                    QresultPrev += myGate.QFF
                Next

                ' computations failed to converge
                If iIter > 20 Then
                    ' Returning here skips the weir step after the loop, so a non-converged run
                    ' leaves QWF untouched and Gates(0) carries ERR-4.
                    QresultPrev = -1
                    Gates(0).FlowType = "ERR-4"
                    Return (QresultPrev)
                End If

                ' determine relative convergence error; a zero total ends the loop below
                If QresultPrev <> 0 Then RelError = (QresultPrev - QFFprev) / QresultPrev

                If RelError <> 0 Then
                    If Math.Sign(RelErrorPrev / RelError) = -1 And Math.Abs(RelError) > Math.Abs(RelErrorPrev) Then
                        QresultPrev = 0.5 * QresultPrev + 0.5 * QFFprev   'reduce step size
                    End If

                End If

                RelErrorPrev = RelError

            Loop Until Math.Abs(RelError) < 0.00001 Or QresultPrev = 0.0 Or iIter > 20

            ' DynamicTolerance is overwritten with 0.00001 once the iteration has finished, so
            ' later calculations that read it see that value regardless of what was there before.
            DynamicTolerance = 0.00001
            For Each myGate As RadialGateClass In Gates
                ' Gates whose head is under 1.5 gate openings also get a free-weir flow in QWF,
                ' kept apart from QFF and from the returned total. H1 2.4 with opening 2 gives
                ' 1.2, so QWF is computed; H1 3.2 gives 1.6 and it is not. The FlowModule label is
                ' written on Gates(0), not on the gate being tested.
                If myGate.H1 / myGate.GateOpening < 1.5 Then
                    myGate.QWF = myGate.FreeWeir
                    Gates(0).FlowModule = "Orifice"
                End If

            Next

            ' Total of the FreeOrificeFlow values from the last pass; the QWF values do not change
            ' it.
            Return (QresultPrev)
        End Get
    End Property
    '----------------------------------------------------------------
    Public ReadOnly Property SubmergedFlow() As Single
        ' compute flow given d/s stage for all gates in submerged flow
        ' modify H3 if siphon loss coefficient Ksiphon > 0
        ' Note: SubmergedFlow no longer corrects H3 value for siphon losses!
        Get

            Dim RelError As Single
            Dim Qprev As Single
            Dim y2resultPrev As Single
            Dim Q As Single
            Dim iIter As Integer
            Const a2 As Single = 1.04
            Dim Qcandidate As Single

            ResetCounters() 'should be only call to ResetCounters()

            CheckSubmergedFlowCounter += 1 ' one more pass through this algorithm

            ' check for dry downstream channel
            If UpstreamSection.Depth <= DownstreamSection.Depth - BedDrop Then
                ' Dry-channel refusal: upstream depth 5, downstream depth 6 and BedDrop 1 give 5 ≤
                ' 5, so every gate gets ERR-3 and −1 is returned before any flow is computed.
                For Each myGate As RadialGateClass In Gates
                    myGate.FlowType = "ERR-3"
                Next
                Return (-1)
            End If

            ' compute approximate free flow to help control iteration

            Q = FreeFlow
            ' FreeFlow has just run, leaving QFF, H1 and H1check from its last pass and giving the
            ' starting total; Y2 is then cleared on every gate so no Y2 from an earlier run is
            ' left.
            For Each myGate As RadialGateClass In Gates
                myGate.Y2 = 0.0
            Next

            ' set tolerance
            SetTolerance()

            ' Same fixed-point loop as FreeFlow, but each gate computes its submerged flow, and
            ' the pass limit is 30 with improving passes not counted.
            Do
                iIter += 1
                ' The approach velocity uses the previous pass's total, which on the first pass is
                ' the free-flow total.
                Dim V As Single = Q / UpstreamSection.FlowArea

                H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

                Qprev = Q
                Q = 0.0

                For Each myGate As RadialGateClass In Gates
                    ' Not clamped at 0 as in FreeFlow, so here a gate whose p1 plus EntranceLoss
                    ' exceeds H1check receives a negative H1.
                    myGate.H1 = H1check - myGate.p1 - myGate.EntranceLoss

                    ' Each gate's result is recorded three ways: added to the total, stored as Q
                    ' (read by TotalComputedFlow and so by TailwaterDepth) and as Qresult, with
                    ' y2result copying the gate's Y2; BatchOutput writes Qresult and y2result.
                    Qcandidate = myGate.SubmergedFlow

                    Q += Qcandidate

                    myGate.Q = Qcandidate

                    myGate.Qresult = Qcandidate
                    myGate.y2result = myGate.Y2

                    'compute flow
                    ' if subroutine SubmergedFlow returns a value of -1, then there is an error
                    ' exit the For loop and the DO-Until loop in the SubmergedFlow property
                    If Qcandidate = -1 Then
                        ' A gate returning −1 stops the gate loop and sets the total to −1, which
                        ' ends the iteration; gates after the failing one keep their values from
                        ' the previous pass.
                        Q = -1
                        Exit For
                    End If
                Next

                ' determine relative convergence error
                RelError = Math.Abs(Q - Qprev) / Q

                ' y2resultPrev holds the smallest relative error seen so far, not a depth. A pass
                ' that beats it takes one back off the counter, so only non-improving passes count
                ' toward the 30-pass limit: errors 0.5, 0.2, 0.3 leave the counter at 1, 1, 2.
                If y2resultPrev = 0 Then y2resultPrev = RelError
                If RelError < y2resultPrev Then iIter -= 1
                y2resultPrev = Math.Min(y2resultPrev, RelError)

            Loop Until RelError < 0.00001 Or Q = -1 Or iIter > 30

            ' handle convergence errors
            If iIter > 30 Then
                ' Running out of counted passes is reported as −1, the same value a gate error
                ' produces.
                Q = -1
            End If

            ' The converged total, or −1 for a gate error or the pass limit; the dry-channel case
            ' has already returned −1.
            Return Q
        End Get
    End Property
    '----------------------------------------------------------------
    Public ReadOnly Property SubmergedFlow_IMPROVED() As Single
        ' compute flow given d/s stage for all gates in submerged flow
        ' modify H3 if siphon loss coefficient Ksiphon > 0
        ' Note: SubmergedFlow no longer corrects H3 value for siphon losses!
        Get

            Dim RelError As Single
            Dim Qprev As Single
            Dim y2resultPrev As Single
            Dim Q As Single
            Dim iIter As Integer
            Dim nPass As Integer
            Const a2 As Single = 1.04
            Dim Qcandidate As Single
            Dim Kline As Single
            ' Stop threshold for the relative error, ten times tighter than the 0.00001 used by
            ' SubmergedFlow.
            Const FloatingNumberTolerance As Single = 0.000001
            ' Previous guess, paired with Kline to form the secant slope on the next pass.
            Dim Qminus1 As Single
            ' Next guess for the total flow; each pass starts from it, and it is the value
            ' returned on success.
            Dim Qresult As Single

            ResetCounters() 'should be only call to ResetCounters()

            CheckSubmergedFlowCounter += 1 ' one more pass through this algorithm

            ' check for dry downstream channel
            If UpstreamSection.Depth <= DownstreamSection.Depth - BedDrop Then
                For Each myGate As RadialGateClass In Gates
                    myGate.FlowType = "ERR-3"
                Next
                Return (-1)
            End If

            ' compute approximate free flow to help control iteration

            Q = FreeFlow
            For Each myGate As RadialGateClass In Gates
                myGate.Y2 = 0.0
            Next

            ' set tolerance
            SetTolerance()
            ' The free-flow total is the first guess.
            Qresult = Q
            ' Secant-accelerated form of SubmergedFlow: each pass evaluates the gates at a guess,
            ' and the residual (the gates' total minus the guess) is driven toward zero.
            Do
                nPass += 1
                ' Q is set to the current guess and then copied to Qprev, so within a pass Qprev
                ' is the guess and Q becomes the gates' total for it.
                Q = Qresult
                iIter += 1

                Dim V As Single = Q / UpstreamSection.FlowArea

                H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

                Qprev = Q
                Q = 0.0

                For Each myGate As RadialGateClass In Gates
                    myGate.H1 = H1check - myGate.p1 - myGate.EntranceLoss

                    Qcandidate = myGate.SubmergedFlow

                    Q += Qcandidate

                    myGate.Q = Qcandidate

                    myGate.Qresult = Qcandidate
                    myGate.y2result = myGate.Y2

                    'compute flow
                    ' if subroutine SubmergedFlow returns a value of -1, then there is an error
                    ' exit the For loop and the DO-Until loop in the SubmergedFlow property
                    If Qcandidate = -1 Then
                        Q = -1
                        Exit For
                    End If
                Next



                ' First pass: with no slope yet, the next guess is simply the gates' total, the
                ' same step SubmergedFlow takes.
                If nPass = 1 Then
                    Kline = Q - Qprev
                    Qminus1 = Qprev
                    Qresult = Q


                Else
                    ' Later passes take a secant step on residual = total − guess. Guess 100
                    ' giving 110 (residual 10), then guess 110 giving 115 (residual 5), gives m =
                    ' (5 − 10)/(110 − 100) = −0.5 and next guess 110 − 5/(−0.5) = 120, where the
                    ' line through both residuals crosses zero.
                    Dim KlineNew As Single = Q - Qprev
                    Dim Qprev_minus1 As Single = Qprev
                    Dim m As Single = (KlineNew - Kline) / (Qprev_minus1 - Qminus1)
                    Qresult = Qprev_minus1 - KlineNew / m
                    Qminus1 = Qprev_minus1
                    Kline = KlineNew

                End If

                ' A secant step to zero or below is discarded in favour of the plain fixed-point
                ' total.
                If Qresult <= 0 Then
                    Qresult = Q
                End If


                ' determine relative convergence error
                RelError = Math.Abs(Q - Qprev) / Q


                ' Same improving-pass rule as SubmergedFlow: a pass that reaches a new smallest
                ' error is not counted toward the 30-pass limit.
                If y2resultPrev = 0 Then y2resultPrev = RelError
                If RelError < y2resultPrev Then iIter -= 1
                y2resultPrev = Math.Min(y2resultPrev, RelError)
                ' A next guess equal to the current guess means the step no longer changes
                ' anything, so the pass is treated as converged even if RelError is above the
                ' threshold.
                If Qresult = Qprev Then RelError = 0
            Loop Until RelError < FloatingNumberTolerance Or Q = -1 Or iIter > 30

            ' handle convergence errors
            If iIter > 30 Then
                ' Pass limit reached: reported as −1, the same value as a gate error.
                Q = -1
            End If

            ' A gate error or the pass limit returns -1. Otherwise the value returned is Qresult, the
            ' next guess, not the gates' last total Q.
            If Q = -1 Then Return Q
            Return Qresult
        End Get
    End Property

    '----------------------------------------------------------------
    Public ReadOnly Property SubmergedFlow2011() As Single
        ' compute flow given d/s stage for all gates in submerged flow
        ' modify H3 if siphon loss coefficient Ksiphon > 0
        ' Note: SubmergedFlow corrects for siphon losses!
        Get

            Dim RelError As Single
            Dim Qprev As Single
            Dim y2resultPrev As Single
            Dim Q As Single
            Dim iIter As Integer
            Dim nPass As Integer
            Const a2 As Single = 1.04
            Dim Qcandidate As Single
            ' Approach velocity, used once for the head before the loop and again on every pass.
            Dim V As Single
            Dim Kline As Single
            ' The gates' total from the previous pass, the partner of the current total in the
            ' secant slope's denominator.
            Dim QLast As Single

            ResetCounters() 'should be only call to ResetCounters()

            CheckSubmergedFlow2011Counter += 1 ' one more pass through this algorithm
            ' check for dry downstream channel
            If UpstreamSection.Depth <= DownstreamSection.Depth - BedDrop Then
                For Each myGate As RadialGateClass In Gates
                    myGate.FlowType = "ERR-3"
                Next
                Return (-1)
            End If

            ' The starting point is the FreeFlow2011 total, and H1check is recomputed from it once
            ' before the per-gate setup.
            Q = FreeFlow2011
            V = Q / UpstreamSection.FlowArea
            H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity


            ' Each gate is labelled Orifice, has H1 restored from the free-flow head saved in
            ' H1FF, and gets y3limit from its SubmergenceLimit; SubmergedCalibration tests y3limit
            ' and BatchOutput writes it.
            For Each myGate As RadialGateClass In Gates
                myGate.FlowModule = "Orifice"
                myGate.H1 = myGate.H1FF
                myGate.y3limit = myGate.SubmergenceLimit

            Next


            ' Y2 is cleared on every gate so no value from an earlier run is left before the
            ' submerged passes.
            For Each myGate As RadialGateClass In Gates
                myGate.Y2 = 0.0
            Next

            ' set tolerance
            SetTolerance()

            ' In this routine Qminus1 carries the next guess; the first guess is the free-flow
            ' total.
            Dim Qminus1 As Single = Q

            ' Secant-accelerated like SubmergedFlow_IMPROVED but with different roles: Qn_minus1
            ' is this pass's guess, Qprev is rebuilt as the gates' total for it, and Qminus1
            ' becomes the next guess.
            Do
                nPass += 1
                Qprev = Qminus1
                iIter += 1

                ' The velocity, and so the head for every gate in this pass, comes from this
                ' pass's guess.
                V = Qprev / UpstreamSection.FlowArea

                H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

                Dim Qn_minus1 As Single
                Qn_minus1 = Qprev
                Qprev = 0.0

                For Each myGate As RadialGateClass In Gates
                    myGate.H1 = H1check - myGate.p1 - myGate.EntranceLoss

                    ' The gate's SubmergedFlow2011 gives its flow; the same Q, Qresult and
                    ' y2result bookkeeping as SubmergedFlow follows.
                    Qcandidate = myGate.SubmergedFlow2011

                    Qprev += Qcandidate

                    myGate.Q = Qcandidate

                    myGate.Qresult = Qcandidate
                    myGate.y2result = myGate.Y2

                    'compute flow
                    ' if subroutine SubmergedFlow returns a value of -1, then there is an error
                    ' exit the For loop and the DO-Until loop in the SubmergedFlow property
                    If Qcandidate = -1 Then
                        Qprev = -1
                        Exit For
                    End If
                Next

                ' First pass: the next guess is the gates' total itself, and that total is kept in
                ' QLast for the slope on the next pass.
                If nPass = 1 Then
                    Kline = Qprev - Qn_minus1
                    QLast = Qprev
                    Qminus1 = Qprev
                Else
                    ' The slope here is the change in residual over the change in the gates' total
                    ' between passes. Guess 100 with total 110 (residual 10), then guess 110 with
                    ' total 115 (residual 5), gives m = (5 − 10)/(115 − 110) = −1 and next guess
                    ' 115 − 5/(−1) = 120.
                    Dim KlineNew As Single = Qprev - Qn_minus1
                    Dim Qprev_minus1 As Single = Qprev
                    Dim m As Single = (KlineNew - Kline) / (Qprev_minus1 - QLast)
                    Qminus1 = Qprev_minus1 - KlineNew / m
                    QLast = Qprev_minus1
                    Kline = KlineNew
                End If

                ' A step to zero or below falls back to the gates' total for this pass.
                If Qminus1 <= 0 Then
                    Qminus1 = Qprev
                End If

                ' determine relative convergence error
                RelError = Math.Abs(Qprev - Qn_minus1) / Qprev

                ' Same improving-pass rule as SubmergedFlow, against a limit of 30 counted passes.
                If y2resultPrev = 0 Then y2resultPrev = RelError
                If RelError < y2resultPrev Then iIter -= 1
                y2resultPrev = Math.Min(y2resultPrev, RelError)
                ' A next guess equal to this pass's guess counts as converged.
                If Qminus1 = Qn_minus1 Then RelError = 0

            Loop Until RelError < 0.00001 Or Qprev = -1 Or iIter > 30

            ' handle convergence errors
            If iIter > 30 Then
                ' Pass limit: the returned total becomes −1, and unlike FreeFlow2011's limit the
                ' weir step below still runs.
                Qprev = -1
            End If

            ' Low-head weir check: H1/GateOpening under 1.5 and Y3 − p3 strictly between
            ' GateOpening × ContractionCoefficient and GateOpening. For opening 2 and coefficient
            ' 0.6 the band is 1.2 to 2. Such gates get QW from SubmergedWeir2011; the FlowModule
            ' label is again written on Gates(0) only.
            For Each myGate As RadialGateClass In Gates
                If myGate.H1 / myGate.GateOpening < 1.5 And (myGate.Y3 - myGate.p3 < myGate.GateOpening) And (myGate.Y3 - myGate.p3 > myGate.GateOpening * myGate.ContractionCoefficient) Then
                    myGate.QW = myGate.SubmergedWeir2011
                    Gates(0).FlowModule = "Orifice"
                End If

            Next

            ' The gates' total from the last pass, or −1; the QW values do not change it.
            Return (Qprev)
        End Get
    End Property
    '----------------------------------------------------------------
    Public ReadOnly Property SubmergedCalibration() As Single
        Get
            Dim H3 As Single
            Dim Q As Single
            Const a2 As Single = 1.04    'momentum coefficient
            Dim V As Single
            Dim Q1 As Single
            Dim myGate1 As RadialGateClass


            ' Set before the dry-channel test, so Gates(0) is labelled Orifice even when the run
            ' is refused.
            Gates(0).FlowModule = "Orifice"

            ' On a dry downstream channel only Gates(0) is marked, and in FlowRegime rather than
            ' FlowType as the other routines do, so Converged does not report it.
            If UpstreamSection.Depth <= DownstreamSection.Depth - BedDrop Then
                H3 = 0
                Gates(0).FlowRegime = "ERR-3"
                Return H3
            End If

            ' The approach velocity comes from the sum of SetQ rather than an iteration, so the
            ' head is computed once.
            For Each myGate1 In Gates

                Q1 = myGate1.SetQ
                Q += Q1
            Next

            V = Q / UpstreamSection.FlowArea

            H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

            ' Nine correction fields are cleared on every gate, so BatchOutput's correction
            ' columns read zero unless set below. pwallzero here and pwallZero in BatchOutput are
            ' the same member, since Visual Basic names ignore case.
            For Each myGate1 In Gates

                myGate1.yeZero = 0.0
                myGate1.y2corr = 0.0
                myGate1.xicorr = 0.0

                myGate1.BetaZero = 0.0
                myGate1.y2beta = 0.0
                myGate1.xibeta = 0.0

                myGate1.pwallzero = 0.0
                myGate1.y2Pwall = 0.0
                myGate1.xipwall = 0.0
                ' Only gates with DownstreamSection.Depth − p3 above their y3limit get an H1 and
                ' copy y2 into y2beta and xiplus1 into xibeta; y2beta is read right after H1 is
                ' set.
                If DownstreamSection.Depth - myGate1.p3 > myGate1.y3limit Then
                    myGate1.H1 = H1check - myGate1.p1 - myGate1.EntranceLoss
                    myGate1.y2beta = myGate1.y2
                    myGate1.xibeta = myGate1.xiplus1
                End If
            Next

            ' H3 is only ever 0 in this property, so the result is always 0; the useful output is
            ' the per-gate fields set above.
            Return H3
        End Get
    End Property
    '-------------------------------------------------------
    Public ReadOnly Property TotalComputedFlow() As Single
        Get
            Dim Q As Single

            ' Sum of each gate's Q as the last routine left it: the SubmergedFlow variants store
            ' each gate's result there, the ComputeGatesSubmerged routines store SetQ, and
            ' FreeFlow and FreeFlow2011 clear it at their start.
            For Each myGate As RadialGateClass In Gates
                Q += myGate.Q
            Next

            Return Q
        End Get
    End Property
    '-------------------------------------------------------
    Public ReadOnly Property ComputeGatesSubmerged() As Single
        ' computes gate opening for each of several gates given H1, H3, and a target flow
        ' with the total flow being apportioned by set discharge values
        ' Returns total gate Q
        Get

            Const a2 As Single = 1.04
            Dim Q As Single


            ' Unlike ComputeGatesSubmerged2011, ResetCounters is not called here.
            CheckComputeGatesSubmergedCounter += 1

            ' check for dry downstream channel
            If UpstreamSection.Depth <= DownstreamSection.Depth - BedDrop Then
                ' Same dry-channel refusal as SubmergedFlow: every gate gets ERR-3 and −1 is
                ' returned before any opening is computed.
                For Each myGate As RadialGateClass In Gates
                    myGate.FlowType = "ERR-3"
                Next
                Return (-1)
            End If

            ' start the ball rolling
            For Each myGate As RadialGateClass In Gates
                ' Each gate's Q is set to its target, so TotalComputedFlow and TailwaterDepth
                ' afterwards see the targets.
                myGate.Q = myGate.SetQ
                Q += myGate.SetQ
            Next

            ' Single pass: the head comes from the target total, with no iteration.
            Dim V As Single = Q / UpstreamSection.FlowArea

            H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

            Dim W As Single
            For Each myGate As RadialGateClass In Gates
                myGate.H1 = H1check - myGate.p1 - myGate.EntranceLoss

                ' The gate's ComputedGate result is stored as ComputedGateOpening, which
                ' BatchOutput writes in its computed-gate column.
                W = myGate.ComputedGate()
                myGate.ComputedGateOpening = W

            Next

            ' Returns the sum of the targets, not a computed flow.
            Return Q
        End Get
    End Property

    '-------------------------------------------------------
    Public ReadOnly Property ComputeGatesSubmerged2011() As Single
        ' computes gate opening for each of several gates given H1, H3, and a target flow
        ' with the total flow being apportioned by set discharge values
        ' Returns total gate Q
        Get

            Const a2 As Single = 1.04
            Dim Q As Single

            ' Called here before the dry-channel test, so it runs even when the run is refused.
            ResetCounters()
            CheckComputeGatesSubmerged2011Counter += 1

            ' check for dry downstream channel
            If UpstreamSection.Depth <= DownstreamSection.Depth - BedDrop Then
                For Each myGate As RadialGateClass In Gates
                    myGate.FlowType = "ERR-3"
                Next
                Return (-1)
            End If

            ' start the ball rolling
            For Each myGate As RadialGateClass In Gates
                myGate.Q = myGate.SetQ
                Q += myGate.SetQ
            Next

            Dim V As Single = Q / UpstreamSection.FlowArea

            H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

            Dim W As Single
            For Each myGate As RadialGateClass In Gates
                myGate.H1 = H1check - myGate.p1 - myGate.EntranceLoss

                ' Same bookkeeping as ComputeGatesSubmerged, with ComputedGate2011 supplying the
                ' opening.
                W = myGate.ComputedGate2011()
                myGate.ComputedGateOpening = W

            Next

            Return Q
        End Get
    End Property

    ''' <summary>
    ''' Free-flow counterpart of ComputeGatesSubmerged: there is no dry-channel test and gate Q
    ''' values are left as they were; each gate gets its H1 from the target total's head before its
    ''' ComputedGateFree is read.
    ''' </summary>
    Public ReadOnly Property ComputeGatesFree() As Single
        ' computes gate opening for each of several gates given H1 and a target flow
        ' with the total flow being apportioned by set discharge values
        ' Returns total gate Q
        Get

            Const a2 As Single = 1.04
            Dim Q As Single

            CheckComputeGatesFreeCounter += 1

            ' start the ball rolling
            For Each myGate As RadialGateClass In Gates
                ' Only the targets are summed; unlike the submerged forms the gates' Q is not set.
                Q += myGate.SetQ
            Next

            Dim V As Single = Q / UpstreamSection.FlowArea

            H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

            Dim W As Single
            For Each myGate As RadialGateClass In Gates
                myGate.H1 = H1check - myGate.p1 - myGate.EntranceLoss

                W = myGate.ComputedGateFree

            Next

            ' Returns the sum of SetQ.
            Return Q
        End Get
    End Property
    '-------------------------------------------------------
    Public ReadOnly Property ComputeGatesFree2011() As Single
        ' computes gate opening for each of several gates given H1 and a target flow
        ' with the total flow being apportioned by set discharge values
        ' Returns total gate Q
        Get

            Const a2 As Single = 1.04
            Dim Q As Single

            CheckComputeGatesFree2011Counter += 1

            ' start the ball rolling
            For Each myGate As RadialGateClass In Gates
                Q += myGate.SetQ
            Next

            Dim V As Single = Q / UpstreamSection.FlowArea

            H1check = UpstreamSection.Depth + a2 * V ^ 2 / 2 / Gravity

            Dim W As Single
            For Each myGate As RadialGateClass In Gates
                myGate.H1 = H1check - myGate.p1 - myGate.EntranceLoss

                ' Identical to ComputeGatesFree except that ComputedGateFree2011 supplies each
                ' gate's result.
                W = myGate.ComputedGateFree2011

            Next

            ' Returns the sum of SetQ.
            Return Q
        End Get
    End Property
    '----------------------------------------------------------------
    Public Sub DrawCheck(ByVal pb As PictureBox, ByVal flgApproach As Boolean, _
    ByVal flgGates As Boolean, ByVal flgTailwater As Boolean)

        ' Canvas mapping section coordinates onto the PictureBox; with the settings below, x = 0
        ' is the centreline and the upstream bed lies at y = 0.
        Dim c1 As New CanvasClass
        Dim bPen As New Pen(Color.Black)
        ' Set to width 2 below; used for the opening line and radial gate tops.
        Dim b3Pen As New Pen(Color.Blue)
        ' Dashed light-grey line with arrow caps, used for the slide-gate stem.
        Dim ydashpen As Pen = New Pen(Color.LightGray)
        Dim gsPen As Pen = New Pen(Color.LightGray)
        Dim gdPen As Pen = New Pen(Color.LightGray)
        ' Given a long-and-short dash pattern below, used for the radial trunnion axis line.
        Dim g2Pen As Pen = New Pen(Color.LightGray)
        Dim grPen As Pen = New Pen(Color.Green)
        Dim gPen As Pen = New Pen(Color.Gray)
        Dim graphWidth As Single
        Dim graphDepth As Single
        Dim sf As StringFormat ' centers labels
        Dim labelfont As Font
        Dim x1, x2 As Single
        Dim ddline As Single
        Dim dx, dx1, dx2 As Single

        Dim ymax, y2max, y1max, x3 As Single
        Dim FirstGate As Boolean
        Dim myGate As RadialGateClass
        Dim itmp As Single
        Dim TopWidth As Single
        Dim TopWidth3 As Single

        labelfont = New Font("Arial", 8)
        sf = New StringFormat()
        sf.Alignment = StringAlignment.Center
        bPen.Width = 1
        b3Pen.Width = 2
        gsPen.Width = 1
        gdPen.Width = 1
        gdPen.DashStyle = DashStyle.Dot
        g2Pen.DashCap = DashCap.Round
        g2Pen.DashPattern = New Single() {40, 4, 8, 4}
        grPen.Width = 2
        gPen.Width = 1
        ydashpen.StartCap = LineCap.ArrowAnchor
        ydashpen.EndCap = LineCap.ArrowAnchor
        ydashpen.Width = 3
        ydashpen.Color = Color.LightGray
        ydashpen.DashStyle = DashStyle.Dash

        ' Nothing is drawn when drawing is suppressed, the PictureBox is hidden, or
        ' RedrawStructureNeeded is already False; that flag is cleared only at the end of a full
        ' draw, so it must be set again before the next drawing happens.
        If RGate.SuppressDrawing Then Exit Sub
        If pb.Visible = False Then Exit Sub
        If Not RedrawStructureNeeded Then Exit Sub

        ' Start from the structure width and the depth that gives the PictureBox's aspect ratio:
        ' width 30 on a 301 × 151 box gives 30 × 150 / 300 = 15.
        graphWidth = Me.TotalWidth
        graphDepth = graphWidth * (pb.Height - 1) / (pb.Width - 1)

        ymax = 0
        y2max = 0


        For Each myGate In Gates
            ' ymax is the largest max(p1, p3) + MaxElev over the gates, and y2max the largest p1 +
            ' MaxElev.
            ymax = Math.Max(ymax, Math.Max(myGate.p1, myGate.p3) + myGate.MaxElev)
            y2max = Math.Max(y2max, myGate.p1 + myGate.MaxElev)
        Next

        ' With no gates, or none reaching above zero, the height falls back to 10% of the wider
        ' bottom width so the view still has a height.
        If ymax = 0 Then
            ymax = 0.1 * Math.Max(UpstreamSection.bottomwidth, DownstreamSection.bottomwidth)
            y2max = ymax
        End If

        '  add 10% margin
        graphDepth = Math.Max(1.1 * Math.Max(ymax, ThisCheck.UpstreamSection.MaxDepth), graphDepth)
        ' y1max is used later to centre the picture vertically; the width is widened if the depth
        ' grew so the aspect ratio stays fixed.
        y1max = Math.Max(ymax, ThisCheck.UpstreamSection.MaxDepth)
        graphWidth = Math.Max(graphDepth * (pb.Width - 1) / (pb.Height - 1), graphWidth)

        ' see if the top width of either channel is larger than the width of the check
        itmp = UpstreamSection.Depth
        ' The upstream depth is set temporarily to the lower of its maximum and y2max to read the
        ' matching top width, falling back to the larger of the two when that is 0; the caller's
        ' depth is restored right after.
        UpstreamSection.Depth = Math.Min(UpstreamSection.MaxDepth, y2max)
        If UpstreamSection.Depth = 0 Then UpstreamSection.Depth = Math.Max(UpstreamSection.MaxDepth, y2max)
        TopWidth = UpstreamSection.TopWidth
        UpstreamSection.Depth = itmp

        graphWidth = Math.Max(graphWidth, TopWidth)


        itmp = DownstreamSection.Depth

        DownstreamSection.Depth = Math.Min(DownstreamSection.MaxDepth, y2max) + BedDrop
        ' The downstream top width is read at MaxDepth, and the caller's depth is restored
        ' straight after.
        DownstreamSection.Depth = DownstreamSection.MaxDepth

        TopWidth3 = DownstreamSection.TopWidth
        DownstreamSection.Depth = itmp

        graphWidth = Math.Max(graphWidth, TopWidth3)

        ' A 2% margin on the widest of structure and channel tops, then the depth is recomputed
        ' for the aspect ratio.
        graphWidth = graphWidth * 1.02

        graphDepth = graphWidth * (pb.Height - 1) / (pb.Width - 1)

        With c1
            .picbox = pb
            .xMin = -graphWidth / 2
            ' The bottom of the view sits a positive BedDrop below zero and then half the spare
            ' height: depth 20, y1max 10 and BedDrop 2 give yMin = −2 − 5 = −7, a view from −7 to
            ' 13. A negative BedDrop counts as 0 here.
            .yMin = -Math.Max(0, BedDrop) - 0.5 * (graphDepth - y1max)
            .ScaleHeight = graphDepth
            .ScaleWidth = graphWidth
            .Clear()
        End With

        'Draw approach and departure channels
        With UpstreamSection

            ' Bottom corners at ±bottomwidth/2 on y = 0, with sides out to ±TopWidth/2 at
            ' MaxDepth; drawn only when flgApproach is set.
            x1 = -.bottomwidth / 2
            x2 = -TopWidth / 2
            If flgApproach Then

                c1.DrawLine(grPen, x1, 0, x2, UpstreamSection.MaxDepth)
                c1.DrawLine(grPen, -x1, 0, -x2, UpstreamSection.MaxDepth)
                c1.DrawLine(grPen, x1, 0, -x1, 0)

            End If

        End With
        With DownstreamSection
            x1 = -.bottomwidth / 2
            x2 = -TopWidth3 / 2
            ' The tailwater bed is drawn at y = −BedDrop, its sides rising to MaxDepth − BedDrop.
            ddline = -BedDrop

            If flgTailwater Then
                c1.DrawLine(gPen, x1, ddline, x2, DownstreamSection.MaxDepth - BedDrop)
                c1.DrawLine(gPen, -x1, ddline, -x2, DownstreamSection.MaxDepth - BedDrop)
                c1.DrawLine(gPen, x1, ddline, -x1, ddline)

                ' Pier walls and hatching through the tailwater, drawn only when the piers extend
                ' and there are at least two gates.
                If PiersExtendThruTailwater And Gates.Count > 1 Then
                    x2 = -TotalWidth / 2

                    x3 = DownstreamSection.MaxDepth - ThisCheck.BedDrop

                    'draw upstream edge of piers
                    FirstGate = True

                    ' One-based position, so the last gate draws no right-side wall.
                    Dim iGate As Integer = 1

                    For Each myGate In Gates
                        With myGate
                            If FirstGate = False Then
                                ' From the second gate on, x1 is the previous gate's right edge
                                ' and x2 the far side of the pier after it; this wall runs from p1
                                ' − p3 up to the tailwater top x3.
                                c1.DrawLine(bPen, x2, .p1 - .p3, x2, x3)

                                If PiersExtendThruTailwater = True Then
                                    bPen.Width = 1
                                End If

                                dx = 0.04 * (x3 + .LeftPierWidth - .p1 - ThisCheck.BedDrop)
                                ' Hatch spacing of 0.375 × LeftPierWidth, half the 0.75 ×
                                ' LeftPierWidth spacing used for the upstream piers.
                                dx = 0.375 * .LeftPierWidth


                                ' y walks the upper end of each hatch line; the hatching's floor
                                ' is −BedDrop, since 0 × p1 is 0.
                                Dim y As Single
                                'y is current elev of piers

                                Dim iRound As Integer = Math.Abs(CInt(PiersExtendThruTailwater))

                                ' CInt(True) is -1 in Visual Basic, so iRound is 1 inside this
                                ' branch. The hatching is drawn twice, the second pass offset by
                                ' 0.35 × dx.
                                ' A pier of zero width has no hatching.
                                If dx > 0 Then
                                    For j As Integer = 0 To iRound   '0 or 1
                                        For y = 0 * .p1 - ThisCheck.BedDrop + j * dx * 0.35 To x3 + .LeftPierWidth + j * dx * 0.35 Step dx
                                            ' Each line drops LeftPierWidth across the pier; dx1
                                            ' moves its start right by however far its upper end
                                            ' is above x3, and dx2 moves its end left by however
                                            ' far its lower end would fall below −BedDrop, so
                                            ' lines stop at the pier's top and floor.
                                            dx1 = Math.Max(y - x3, 0)
                                            dx2 = Math.Max(0 * .p1 - ThisCheck.BedDrop - (y - .LeftPierWidth), 0)
                                            c1.DrawLine(bPen, x1 + dx1, Math.Min(y, x3), x2 - dx2, Math.Max(y - .LeftPierWidth, 0 * .p1 - ThisCheck.BedDrop))
                                            ' left pier is shaded
                                            c1.DrawLine(bPen, x2 - dx1, Math.Min(y, x3), x1 + dx2, Math.Max(y - .LeftPierWidth, 0 * .p1 - ThisCheck.BedDrop))
                                        Next
                                    Next
                                End If

                                bPen.Width = 1
                            End If
                            ' Step past this gate; x1 keeps its right edge as the left side of the
                            ' next pier.
                            x2 += .GateWidth
                            x1 = x2

                            ' Every gate but the last draws its right-side wall and adds its
                            ' RightPierWidth, so the next gate's pier spans x1 to x2.
                            If iGate < Gates.Count Then
                                c1.DrawLine(bPen, x2, .p1 - .p3, x2, x3)
                                x2 += .RightPierWidth
                            End If
                        End With

                        iGate += 1

                        FirstGate = False
                    Next ' next pier segment

                End If


            End If
        End With


        ' With flgGates False only the channels are drawn, and RedrawStructureNeeded stays set.
        If Not (flgGates) Then
            c1.Dispose()
            Exit Sub
        End If

        ' With no gates the canvas is rescaled to a 100 × 100 view centred on 0 and a message is
        ' drawn in the middle.
        If Gates.Count = 0 Then
            With c1
                .xMin = -50
                .yMin = -50
                .ScaleHeight = 100
                .ScaleWidth = 100
                Dim sfNoGates As StringFormat = New StringFormat()
                sfNoGates.Alignment = StringAlignment.Center
                .DrawTextFormatted("No gates defined yet...", New Font("Arial", 9), Color.Black, 0, 0, sfNoGates)
            End With

            c1.Dispose()
            Exit Sub
        End If

        'Draw gates
        x2 = -TotalWidth * 1.1 / 2
        x2 = x2 + 0.05 * TotalWidth


        ' Gates are laid out from −TotalWidth/2, so the structure is centred like the channels.
        x2 = -TotalWidth / 2

        FirstGate = True

        For Each myGate In Gates

            With myGate

                If FirstGate = False Then
                    ' From the second gate on, the left pier is stepped over and hatched between
                    ' x1, the previous gate's right edge, and x2.
                    x2 += .LeftPierWidth

                    dx = 0.025 * (x3 + .LeftPierWidth - .p1)
                    ' Spacing is 0.75 × LeftPierWidth: a pier of width 2 gets lines every 1.5
                    ' units.
                    dx = 0.75 * .LeftPierWidth

                    'Crosshatch left pier from ts to bed

                    ' A pier of zero width has no hatching.
                    If dx > 0 Then
                        ' Same clipping as the tailwater hatching, but between the gate's p1 and
                        ' x3, which by now is UpstreamSection.MaxDepth set on the previous gate.
                        For y As Single = .p1 To x3 + .LeftPierWidth Step dx
                            dx1 = Math.Max(y - x3, 0)
                            dx2 = Math.Max(.p1 - (y - .LeftPierWidth), 0)
                            c1.DrawLine(bPen, x1 + dx1, Math.Min(y, x3), x2 - dx2, Math.Max(y - .LeftPierWidth, .p1))
                        Next
                    End If
                End If

                FirstGate = False


                ' Walls and hatching for every gate reach up to the upstream MaxDepth.
                x3 = UpstreamSection.MaxDepth
                c1.DrawLine(bPen, x2, .p1, x2, x3)

                x1 = x2 + .GateWidth
                c1.DrawLine(bPen, x2, .p1, x1, .p1)

                ' Radial gates get a trunnion axis line between the 10% and 90% points of the bay,
                ' with small circles sized at 2% of Radius at its ends.
                If .GateType = RGate.type_Radial Then
                    Call c1.DrawLine(g2Pen, 0.1 * x2 + 0.9 * x1, .p1 + .TrunnionHeight, 0.9 * x2 + 0.1 * x1, .p1 + .TrunnionHeight)
                    Call c1.DrawEllipse(gsPen, 0.1 * x2 + 0.9 * x1, .p1 + .TrunnionHeight, 0.02 * .Radius, 0.02 * .Radius)
                    Call c1.DrawEllipse(gsPen, 0.1 * x1 + 0.9 * x2, .p1 + .TrunnionHeight, 0.02 * .Radius, 0.02 * .Radius)
                End If
                ' Bay width label at the sill, multiplied by RGate.LF and shown with up to three
                ' decimals.
                c1.DrawTextFormatted(Format(.GateWidth * RGate.LF, "#####0.###"), _
                                labelfont, Color.Black, (x2 + x1) / 2, .p1, sf)

                c1.DrawLine(bPen, x1, .p1, x1, x3)

                ' Heavy blue line across the bay at p1 + GateOpening marks the opening height.
                c1.DrawLine(b3Pen, x2, .p1 + .GateOpening, x1, .p1 + .GateOpening)

                If .GateType = type_Radial Then
                    c1.DrawLine(b3Pen, x2, .p1 + .TopElev, x1, .p1 + .TopElev)


                    ' Type labels are written only for bays wider than 2% of the view, so narrow
                    ' bays stay unlabelled.
                    If .GateWidth > 0.02 * graphWidth Then
                        c1.DrawTextFormatted("radial", labelfont, Color.Black, (x2 + x1) / 2, UpstreamSection.MaxDepth, sf)
                    End If

                Else

                    ' Slide-gate stem: an arrowed line from the opening up 90% of the way to the
                    ' upstream MaxDepth.
                    Call c1.DrawLine(ydashpen, (x2 + x1) / 2, .p1 + .GateOpening, (x2 + x1) / 2, (.p1 + .GateOpening) * 0.1 + UpstreamSection.MaxDepth * 0.9)

                    If .GateWidth > 0.02 * graphWidth Then
                        c1.DrawTextFormatted("slide", labelfont, Color.Black, (x2 + x1) / 2, UpstreamSection.MaxDepth, sf)
                    End If

                End If

                If .GateType = type_Radial Then
                    ' Four dotted radius lines run from the two trunnion points to the opening and
                    ' top heights on each wall.
                    Call c1.DrawLine(gdPen, 0.9 * x2 + 0.1 * x1, .p1 + .TrunnionHeight, x2, .p1 + .GateOpening) 'lower left radius line
                    Call c1.DrawLine(gdPen, 0.9 * x2 + 0.1 * x1, .p1 + .TrunnionHeight, x2, .p1 + .TopElev) 'upper left radius line
                    Call c1.DrawLine(gdPen, 0.1 * x2 + 0.9 * x1, .p1 + .TrunnionHeight, x1, .p1 + .GateOpening) 'lower right radius line
                    Call c1.DrawLine(gdPen, 0.1 * x2 + 0.9 * x1, .p1 + .TrunnionHeight, x1, .p1 + .TopElev) 'upper right radius line
                Else
                    ' Slide gates get a dotted cross over the bay, from the opening height to x3.
                    c1.DrawLine(gdPen, x2, .p1 + .GateOpening, x1, x3)
                    c1.DrawLine(gdPen, x2, x3, x1, .p1 + .GateOpening)
                End If
                ' The next bay starts at this bay's right edge; its left pier is added at the top
                ' of the loop.
                x2 = x1

            End With
        Next


        ' Cleared only after a complete draw with gates, so the early exits leave a redraw
        ' pending.
        RedrawStructureNeeded = False

        c1.Dispose()

    End Sub

    ''' <summary>
    ''' Writes a labelled, tab-separated file that Load reads back. Labels are padded for reading by
    ''' eye, but Load trims and lowercases them, so only the words must match its Select Case
    ''' strings.
    ''' </summary>
    Public Function Save(ByVal outputfile As String) As Boolean

        ' FreeFile supplies an unused file number; opening for Output replaces any existing file.
        Dim FileNumber As Integer = FreeFile()

        FileOpen(FileNumber, outputfile, OpenMode.Output)

        PrintLine(FileNumber, "RADIAL GATE CHECK STRUCTURE INPUT FILE")
        PrintLine(FileNumber)
        PrintLine(FileNumber, "This data file is tab-delimited to enable easy examination")
        PrintLine(FileNumber, "and modification using text editors and spreadsheets.")
        PrintLine(FileNumber, "The top section documents unit definitions and program")
        PrintLine(FileNumber, "options.")
        PrintLine(FileNumber)
        ' None of the definition lines contains the phrases Load searches for (Length units,
        ' Discharge units, Temperature units), so Load skips past them.
        PrintLine(FileNumber, "DEFINITIONS")

        ' define length units
        PrintLine(FileNumber, "Length Unit Definitions")
        PrintLine(FileNumber, "-----------------------")
        ' Entries 0–4 are listed; Load compares against every entry from LBound to UBound of the
        ' same array.
        For i As Integer = 0 To 4
            PrintLine(FileNumber, RGate.LengthUnitstr(i) & " = " & RGate.LongLengthUnitstr(i))
        Next

        ' define discharge units
        PrintLine(FileNumber)
        PrintLine(FileNumber, "Discharge Unit Definitions")
        PrintLine(FileNumber, "--------------------------")
        For i As Integer = 0 To 10
            PrintLine(FileNumber, RGate.FlowAbbrev(i) & " = " & RGate.FlowUnitstr(i))
        Next

        ' define temperature units
        PrintLine(FileNumber)
        PrintLine(FileNumber, "Water Temperature Unit Definitions")
        PrintLine(FileNumber, "----------------------------------")
        PrintLine(FileNumber, "C = Celsius")
        PrintLine(FileNumber, "F = Fahrenheit")

        ' define gate types
        PrintLine(FileNumber)
        PrintLine(FileNumber, "Gate Types")
        PrintLine(FileNumber, "--------------")
        PrintLine(FileNumber, "0 = Radial gate")
        PrintLine(FileNumber, "1 = Vertical slide gate")
        PrintLine(FileNumber, "2 = Overflow weir")

        ' define seal types
        PrintLine(FileNumber)
        PrintLine(FileNumber, "Gate Lip Seals")
        PrintLine(FileNumber, "--------------")
        PrintLine(FileNumber, "0 = Sharp-edged (no seal)")
        PrintLine(FileNumber, "1 = Hard rubber bar seal")
        PrintLine(FileNumber, "2 = Music note (J-bulb) seal")

        ' define channel shape
        PrintLine(FileNumber)
        PrintLine(FileNumber, "Channel Shapes")
        PrintLine(FileNumber, "--------------")
        PrintLine(FileNumber, "0 = Rectangle")
        PrintLine(FileNumber, "1 = Trapezoid")

        ' record units
        PrintLine(FileNumber)
        PrintLine(FileNumber, "UNITS CONFIGURATION")
        ' Load reads these three values first to set the unit indexes and conversion factors,
        ' before any number is converted, so this block must precede the data.
        PrintLine(FileNumber, "       Length units" & Chr(9) & LengthUnitstr(LengthUnits))
        PrintLine(FileNumber, "    Discharge units" & Chr(9) & FlowAbbrev(FlowUnits))
        ' Only the last character of the temperature unit text is written; Load accepts just F or
        ' C.
        PrintLine(FileNumber, "  Temperature units" & Chr(9) & Right(TemperatureUnitstr(TemperatureUnits), 1))
        PrintLine(FileNumber)

        ' record check name
        PrintLine(FileNumber, "CHECK STRUCTURE NAME=" & Name)
        ' Load keeps everything after the first = on the name line above.
        PrintLine(FileNumber, "             Water temperature" & Chr(9) & RGate.DisplayTemperature(WaterTemperature))
        ' Lengths are multiplied by RGate.LF on the way out; Load divides by LF on the way in.
        PrintLine(FileNumber, "         Bed drop across check" & Chr(9) & BedDrop * RGate.LF)
        PrintLine(FileNumber, "       Distance to y3 location" & Chr(9) & L3 * RGate.LF)


        ' Coefficient in file units is K × LF × QF^-2. A non-zero value below 0.000001 is written
        ' in scientific notation, such as 5.000e-08; anything else goes through TrimmedFormat with
        ' up to eight decimals.
        If SiphonK * (RGate.LF * RGate.QF ^ (-2)) < 0.000001 And SiphonK <> 0 Then
            PrintLine(FileNumber, "  Siphon head loss coefficient" & Chr(9) & Format(SiphonK * (RGate.LF * RGate.QF ^ (-2)), "0.000e+00"))
        Else
            PrintLine(FileNumber, "  Siphon head loss coefficient" & Chr(9) & RGate.TrimmedFormat(SiphonK * (RGate.LF * RGate.QF ^ (-2)), "###0.00000000"))
        End If
        ' The Boolean prints as text; Load's ReadParam maps TRUE and FALSE, in any case, to 1 and
        ' 0.
        PrintLine(FileNumber, "Piers extend through tailwater" & Chr(9) & PiersExtendThruTailwater)

        ' upstream channel
        PrintLine(FileNumber)
        PrintLine(FileNumber, "UPSTREAM CHANNEL")
        PrintLine(FileNumber, "          Upstream channel shape" & Chr(9) & UpstreamSection.Shape)
        PrintLine(FileNumber, "           Upstream bottom width" & Chr(9) & UpstreamSection.bottomwidth * RGate.LF)
        ' Boolean flag written as text and read back through the same TRUE/FALSE mapping.
        PrintLine(FileNumber, "  Match to check width, upstream" & Chr(9) & UpstreamSection.MatchWidthFlag)
        PrintLine(FileNumber, "          Upstream side slope, Z" & Chr(9) & UpstreamSection.Z)
        PrintLine(FileNumber, "         Upstream flow depth, y1" & Chr(9) & UpstreamSection.Depth * RGate.LF)
        PrintLine(FileNumber, "   Maximum upstream depth, y1max" & Chr(9) & UpstreamSection.MaxDepth * RGate.LF)

        ' downstream channel
        PrintLine(FileNumber)
        PrintLine(FileNumber, "DOWNSTREAM CHANNEL")
        PrintLine(FileNumber, "        Downstream channel shape" & Chr(9) & DownstreamSection.Shape)
        PrintLine(FileNumber, "         Downstream bottom width" & Chr(9) & DownstreamSection.bottomwidth * RGate.LF)
        PrintLine(FileNumber, "Match to check width, downstream" & Chr(9) & DownstreamSection.MatchWidthFlag)
        PrintLine(FileNumber, "        Downstream side slope, Z" & Chr(9) & DownstreamSection.Z)
        PrintLine(FileNumber, "       Downstream flow depth, y3" & Chr(9) & DownstreamSection.Depth * RGate.LF)
        PrintLine(FileNumber, " Maximum downstream depth, y3max" & Chr(9) & DownstreamSection.MaxDepth * RGate.LF)

        ' gate data
        PrintLine(FileNumber)
        PrintLine(FileNumber, "GATE DATA")
        ' Load reads this count before the gate rows and sizes its row buffer from it.
        PrintLine(FileNumber, "                 Number of gates" & Chr(9) & Gates.Count)

        ' Each gate row is its label followed by one tab-prefixed value per gate in collection
        ' order; ReadGateParams splits the row at the tabs into one slot per gate.
        Print(FileNumber, "               GATE")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.GateNum)
        Next
        PrintLine(FileNumber)

        Print(FileNumber, "          Gate type")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.GateType)
        Next
        PrintLine(FileNumber)
        ' These row labels must match Load's gate Select Case strings word for word once trimmed
        ' and lowercased.
        Print(FileNumber, "Arc length, degrees")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.Arc)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "         Gate width")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.GateWidth * RGate.LF)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "    Left pier width")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.LeftPierWidth * RGate.LF)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "   Right pier width")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.RightPierWidth * RGate.LF)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "        Sill height")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.p1 * RGate.LF)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "    Entrance loss K")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.Kentrance)
        Next
        PrintLine(FileNumber)
        ' The radius row comes before the trunnion row; Load adjusts each against the other as
        ' they arrive, so this order affects what is loaded.
        Print(FileNumber, "        Gate radius")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.Radius * RGate.LF)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "          Seal type")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.SealType)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "Trunnion pin height")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.TrunnionHeight * RGate.LF)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "       Gate opening")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.GateOpening * RGate.LF)
        Next
        PrintLine(FileNumber)
        Print(FileNumber, "  Discharge setting")
        For Each myGate As RadialGateClass In Gates
            Print(FileNumber, Chr(9) & myGate.SetQ * RGate.QF)
        Next
        PrintLine(FileNumber)
        PrintLine(FileNumber)
        ' Load reads these settings between this heading and either the FREE-FLOW heading or
        ' SELECTED GATES.
        PrintLine(FileNumber, "SUBMERGED RATING TABLE SETTINGS")
        PrintLine(FileNumber, "Rating Type" & Chr(9) & RatingType)
        PrintLine(FileNumber, "Gate Setting" & Chr(9) & RGate.Rating_Gate * RGate.LF)
        PrintLine(FileNumber, "Set Discharge" & Chr(9) & RGate.Rating_Q * RGate.QF)
        PrintLine(FileNumber, "y1_min" & Chr(9) & RGate.y1_min * RGate.LF)
        PrintLine(FileNumber, "y1_max" & Chr(9) & RGate.y1_max * RGate.LF)
        PrintLine(FileNumber, "y3_min" & Chr(9) & RGate.y3_min * RGate.LF)
        PrintLine(FileNumber, "y3_max" & Chr(9) & RGate.y3_max * RGate.LF)
        PrintLine(FileNumber, "y_inc" & Chr(9) & RGate.y_increment)
        ' Written as held; Load treats 0 or a value above 1 as an index and converts it, and keeps
        ' values in (0, 1] as they are.
        PrintLine(FileNumber, "QPrecision" & Chr(9) & RGate.FlowPrecision)
        PrintLine(FileNumber, "GatePrecision" & Chr(9) & RGate.GateOpeningPrecision)
        PrintLine(FileNumber)
        PrintLine(FileNumber, "FREE-FLOW RATING TABLE SETTINGS")
        PrintLine(FileNumber, "Free-Flow Rating Type" & Chr(9) & RGate.FreeRatingType)
        PrintLine(FileNumber, "Free-Flow y1_min" & Chr(9) & RGate.Freey1_min * RGate.LF)
        PrintLine(FileNumber, "Free-Flow y1_max" & Chr(9) & RGate.Freey1_max * RGate.LF)
        PrintLine(FileNumber, "Free-Flow y1_inc" & Chr(9) & RGate.Freey1_increment)
        PrintLine(FileNumber, "Free-Flow w_min" & Chr(9) & RGate.FreeGate_min * RGate.LF)
        PrintLine(FileNumber, "Free-Flow w_max" & Chr(9) & RGate.FreeGate_max * RGate.LF)
        PrintLine(FileNumber, "Free-Flow w_inc" & Chr(9) & RGate.FreeGate_increment)
        PrintLine(FileNumber, "Free-Flow Q_min" & Chr(9) & RGate.FreeFlow_min * RGate.QF)
        PrintLine(FileNumber, "Free-Flow Q_max" & Chr(9) & RGate.FreeFlow_max * RGate.QF)
        PrintLine(FileNumber, "Free-Flow Q_inc" & Chr(9) & RGate.FreeFlow_increment)
        PrintLine(FileNumber, "Free-Flow QPrecision" & Chr(9) & RGate.FreeFlowPrecision)
        PrintLine(FileNumber, "Free-Flow GatePrecision" & Chr(9) & RGate.FreeGateOpeningPrecision)
        PrintLine(FileNumber)
        ' Either the single line ALL or one GateNum per included gate, taken from
        ' RGate.ThisCheck's gates; Load reads each later line as a 1-based gate position.
        PrintLine(FileNumber, "SELECTED GATES")
        If RGate.RateAllGates = True Then
            PrintLine(FileNumber, "ALL")
        Else
            For Each myGate As RadialGateClass In RGate.ThisCheck.Gates
                If myGate.IncludeInRating = True Then
                    PrintLine(FileNumber, myGate.GateNum)
                End If
            Next
        End If

        FileClose(FileNumber)
        ' True once the file is closed; nothing here catches an error from opening or writing.
        Return True

    End Function



    ''' <summary>
    ''' Appends one data row describing this check to a batch input file, writing the explanatory
    ''' text and four header rows only when the file does not exist yet; ImportOneRun reads rows in
    ''' this column order.
    ''' </summary>
    Public Function ExportInBatchFormat(ByVal exportfile As String) As Boolean

        Dim FileNumber As Integer = FreeFile()
        Dim i As Integer
        Dim pn, pv, pu, pb As String

        ' An existing file is appended to without a header, so its columns must already follow
        ' this layout.
        If Exists(exportfile) Then
            FileOpen(FileNumber, exportfile, OpenMode.Append)
        Else

            FileOpen(FileNumber, exportfile, OpenMode.Output)

            PrintLine(FileNumber, "WinGate - BATCH INPUT RADIAL GATE CHECK STRUCTURE INPUT FILE")
            PrintLine(FileNumber)
            PrintLine(FileNumber, "This data file is tab-delimited to enable easy examination")
            PrintLine(FileNumber, "and modification using text editors and spreadsheets.")
            PrintLine(FileNumber)
            PrintLine(FileNumber, "To create batch input files containing multiple conditions to be analyzed,")
            PrintLine(FileNumber, "follow the format of this file.  Data should begin on the first line")
            PrintLine(FileNumber, "after the column headings and border (===...)")
            PrintLine(FileNumber)
            PrintLine(FileNumber, "To use batch input files to compare predictions with experimental or field")
            PrintLine(FileNumber, "data, enter the experimental data into the GATE SETTING and TARGET FLOW")
            PrintLine(FileNumber, "columns of each gate.")
            PrintLine(FileNumber)
            PrintLine(FileNumber, "DEFINITIONS")

            ' define length units
            PrintLine(FileNumber, "Length Unit Definitions")
            PrintLine(FileNumber, "-----------------------")
            For i = 0 To 4
                PrintLine(FileNumber, RGate.LengthUnitstr(i) & " = " & RGate.LongLengthUnitstr(i))
            Next

            ' define discharge units
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Discharge Unit Definitions")
            PrintLine(FileNumber, "--------------------------")
            For i = 0 To 10
                PrintLine(FileNumber, RGate.FlowAbbrev(i) & " = " & RGate.FlowUnitstr(i))
            Next

            ' define temperature units
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Water Temperature Unit Definitions")
            PrintLine(FileNumber, "----------------------------------")
            PrintLine(FileNumber, "C = Celsius")
            PrintLine(FileNumber, "F = Fahrenheit")

            ' define gate types
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Gate Types")
            PrintLine(FileNumber, "--------------")
            PrintLine(FileNumber, "0 = Radial gate")
            PrintLine(FileNumber, "1 = Vertical slide gate")
            PrintLine(FileNumber, "2 = Overflow weir")

            ' define seal types
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Gate Lip Seals")
            PrintLine(FileNumber, "--------------")
            PrintLine(FileNumber, "0 = Sharp-edged (no seal)")
            PrintLine(FileNumber, "1 = Hard rubber bar seal")
            PrintLine(FileNumber, "2 = Music note (J-bulb) seal")

            ' define channel shape
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Channel Shapes")
            PrintLine(FileNumber, "--------------")
            PrintLine(FileNumber, "0 = Rectangle")
            PrintLine(FileNumber, "1 = Trapezoid")

            PrintLine(FileNumber)
            PrintLine(FileNumber)
            ' The header is four parallel rows built column by column: pn, pu and pb add one
            ' tab-terminated cell per column so stacked cells read as a title, while pv adds eight
            ' = signs per column as an underline.
            pn = Chr(9)
            pu = "RUN" & Chr(9)
            pb = "ID" & Chr(9)
            pv = "========"

            ' length units
            pn = pn & Chr(9)
            pu = pu & "LENGTH" & Chr(9)
            pb = pb & "UNITS" & Chr(9)
            pv = pv & "========"

            ' flow units
            pn = pn & Chr(9)
            pu = pu & "FLOW" & Chr(9)
            pb = pb & "UNITS" & Chr(9)
            pv = pv & "========"

            ' temperature units
            pn = pn & Chr(9)
            pu = pu & "TEMP." & Chr(9)
            pb = pb & "UNITS" & Chr(9)
            pv = pv & "========"

            ' water Temperature
            pn = pn & Chr(9)
            pu = pu & "WATER" & Chr(9)
            pb = pb & "TEMP." & Chr(9)
            pv = pv & "========"

            ' bed drop
            pn = pn & Chr(9)
            pu = pu & "BED" & Chr(9)
            pb = pb & "DROP" & Chr(9)
            pv = pv & "========"

            ' L3
            pn = pn & Chr(9)
            pu = pu & Chr(9)
            pb = pb & "L3" & Chr(9)
            pv = pv & "========"

            ' SiphonK
            pn = pn & Chr(9)
            pu = pu & Chr(9)
            pb = pb & "SIPHONK" & Chr(9)
            pv = pv & "========"

            ' piers extend
            pn = pn & "PIERS" & Chr(9)
            pu = pu & "EXTEND" & Chr(9)
            pb = pb & "TO Y3" & Chr(9)
            pv = pv & "========"


            ' upstream channel shape
            pn = pn & "|<---" & Chr(9)
            pu = pu & "|" & Chr(9)
            pb = pb & "|SHAPE" & Chr(9)
            pv = pv & "========"

            ' upstream channel width
            pn = pn & "UPSTRM" & Chr(9)
            pu = pu & "BOTTOM" & Chr(9)
            pb = pb & "WIDTH" & Chr(9)
            pv = pv & "========"

            ' upstream channel side slope
            pn = pn & "CHANNEL" & Chr(9)
            pu = pu & "SLOPE" & Chr(9)
            pb = pb & "Z:1" & Chr(9)
            pv = pv & "========"

            ' upstream y1
            pn = pn & "-------" & Chr(9)
            pu = pu & Chr(9)
            pb = pb & "Y1" & Chr(9)
            pv = pv & "========"

            ' upstream y1max
            pn = pn & "--->  |" & Chr(9)
            pu = pu & "      |" & Chr(9)
            pb = pb & "Y1max |" & Chr(9)
            pv = pv & "========"

            ' downstream channel shape
            pn = pn & "|<---" & Chr(9)
            pu = pu & "|" & Chr(9)
            pb = pb & "|SHAPE" & Chr(9)
            pv = pv & "========"

            ' downstream channel bed width
            pn = pn & "DWNSTRM" & Chr(9)
            pu = pu & "BOTTOM" & Chr(9)
            pb = pb & "WIDTH" & Chr(9)
            pv = pv & "========"

            ' downstream channel side slope
            pn = pn & "CHANNEL" & Chr(9)
            pu = pu & "SLOPE" & Chr(9)
            pb = pb & "Z:1" & Chr(9)
            pv = pv & "========"

            ' downstream y3
            pn = pn & "-------" & Chr(9)
            pu = pu & Chr(9)
            pb = pb & "Y3" & Chr(9)
            pv = pv & "========"

            ' downstream y3max
            pn = pn & "--->  |" & Chr(9)
            pu = pu & "      |" & Chr(9)
            pb = pb & "Y3max |" & Chr(9)
            pv = pv & "========"

            ' number of gates
            pn = pn & Chr(9)
            pu = pu & "NO. OF" & Chr(9)
            pb = pb & "GATES" & Chr(9)
            pv = pv & "========"


            ' gate type
            pn = pn & "|GATE 1" & Chr(9)
            pu = pu & "|Gate" & Chr(9)
            pb = pb & "|Type" & Chr(9)
            pv = pv & "========"

            ' arc length
            pn = pn & "---->" & Chr(9)
            pu = pu & "ARC" & Chr(9)
            pb = pb & "(°)" & Chr(9)
            pv = pv & "========"

            ' gate width
            pn = pn & Chr(9)
            pu = pu & "GATE" & Chr(9)
            pb = pb & "WIDTH" & Chr(9)
            pv = pv & "========"

            ' left pier
            pn = pn & Chr(9)
            pu = pu & "LEFT" & Chr(9)
            pb = pb & "PIER" & Chr(9)
            pv = pv & "========"

            ' right pier
            pn = pn & Chr(9)
            pu = pu & "RIGHT" & Chr(9)
            pb = pb & "PIER" & Chr(9)
            pv = pv & "========"

            ' crest
            pn = pn & Chr(9)
            pu = pu & "SILL" & Chr(9)
            pb = pb & "HEIGHT" & Chr(9)
            pv = pv & "========"

            ' entrance loss
            pn = pn & Chr(9)
            pu = pu & "ENTRNCE" & Chr(9)
            pb = pb & "LOSS K" & Chr(9)
            pv = pv & "========"

            ' radius
            pn = pn & Chr(9)
            pu = pu & "GATE" & Chr(9)
            pb = pb & "RADIUS" & Chr(9)
            pv = pv & "========"

            ' seal
            pn = pn & Chr(9)
            pu = pu & "SEAL" & Chr(9)
            pb = pb & "TYPE" & Chr(9)
            pv = pv & "========"

            ' trunnion pin height
            pn = pn & Chr(9)
            pu = pu & "TRUNN'N" & Chr(9)
            pb = pb & "HEIGHT" & Chr(9)
            pv = pv & "========"

            ' gate setting
            pn = pn & Chr(9)
            pu = pu & "GATE" & Chr(9)
            pb = pb & "SETTING" & Chr(9)
            pv = pv & "========"

            ' target flow
            pn = pn & Chr(9)
            pu = pu & "TARGET" & Chr(9)
            pb = pb & "FLOW" & Chr(9)
            pv = pv & "========"

            ' After gate 1's twelve columns the header only notes that the same set repeats for
            ' each further gate.
            pn = pn & "|GATE 2" & Chr(9) & "---->" & Chr(9) & "repeated for additional gates"
            pu = pu & "|Gate" & Chr(9) & "..."
            pb = pb & "|Type" & Chr(9) & "..."
            pv = pv & "========" & "..."

            PrintLine(FileNumber, pn)
            PrintLine(FileNumber, pu)
            PrintLine(FileNumber, pb)
            PrintLine(FileNumber, pv)

        End If

        ' run number
        ExportNum(FileNumber, 1)

        ' length units
        Print(FileNumber, LengthUnitstr(LengthUnits) & Chr(9))

        ' flow units
        Print(FileNumber, FlowAbbrev(FlowUnits) & Chr(9))

        ' temperature units
        Print(FileNumber, Right(TemperatureUnitstr(TemperatureUnits), 1) & Chr(9))

        ' water temperature
        ExportNum(FileNumber, RGate.DisplayTemperature(WaterTemperature))

        ' bed drop
        ExportNum(FileNumber, BedDrop * RGate.LF)

        ' L3
        ExportNum(FileNumber, L3 * RGate.LF)

        ' SiphonK
        ExportNum(FileNumber, SiphonK * (RGate.LF * RGate.QF ^ (-2)))

        ' pier extension
        If PiersExtendThruTailwater Then
            ' Written as TRUE or FALSE; ImportOneRun sets the flag only for TRUE. The row began
            ' with a run ID of 1, which ImportOneRun takes as the Name.
            Print(FileNumber, "TRUE" & Chr(9))
        Else
            Print(FileNumber, "FALSE" & Chr(9))
        End If

        ' upstream channel shape
        ExportNum(FileNumber, UpstreamSection.Shape)

        ' upstream channel width
        ExportNum(FileNumber, UpstreamSection.bottomwidth * RGate.LF)

        '  upstream channel side slope
        ExportNum(FileNumber, UpstreamSection.Z)

        ' upstream y1
        ExportNum(FileNumber, UpstreamSection.Depth * RGate.LF)

        ' upstream y1max
        ExportNum(FileNumber, UpstreamSection.MaxDepth * RGate.LF)

        '  downstream channel shape
        ExportNum(FileNumber, DownstreamSection.Shape)

        ' downstream channel width
        ExportNum(FileNumber, DownstreamSection.bottomwidth * RGate.LF)

        ' downstream channel side slope
        ExportNum(FileNumber, DownstreamSection.Z)

        ' downstream y3
        ExportNum(FileNumber, DownstreamSection.Depth * RGate.LF)

        ' downstream y3max
        ExportNum(FileNumber, DownstreamSection.MaxDepth * RGate.LF)

        ' number of gates
        ExportNum(FileNumber, Gates.Count)

        ' Twelve values per gate in this order, the order ImportOneRun reads them; gate numbers
        ' are not written, and ImportOneRun numbers gates by position.
        For Each myGate As RadialGateClass In Gates

            ' gate type
            ExportNum(FileNumber, myGate.GateType)

            ' gate arc
            ExportNum(FileNumber, myGate.Arc)

            ' gate width
            ExportNum(FileNumber, myGate.GateWidth * RGate.LF)

            ' left pier width
            ExportNum(FileNumber, myGate.LeftPierWidth * RGate.LF)

            ' right pier width
            ExportNum(FileNumber, myGate.RightPierWidth * RGate.LF)

            ' sill height
            ExportNum(FileNumber, myGate.p1 * RGate.LF)

            ' entrance loss coefficient
            ExportNum(FileNumber, myGate.Kentrance)

            ' gate radius
            ExportNum(FileNumber, myGate.Radius * RGate.LF)

            ' gate seal designation
            ExportNum(FileNumber, myGate.SealType)

            ' trunnion pin height
            ExportNum(FileNumber, myGate.TrunnionHeight * RGate.LF)

            ' gate opening
            ExportNum(FileNumber, myGate.GateOpening * RGate.LF)

            ' set discharge
            ExportNum(FileNumber, myGate.SetQ * RGate.QF)

        Next


        ' Every value before this was followed by a tab, so the row ends with a tab and then the
        ' line break; OneParam skips that empty line end and continues with the next row.
        Print(FileNumber, vbNewLine)
        FileClose(FileNumber)
        Return True

    End Function

    '--------------------------------------------------
    Private Sub ExportNum(ByVal n As Integer, ByVal var As Single)
        ' Each call writes one value followed by a tab, making one column; Integer arguments such
        ' as GateType and Gates.Count arrive converted to Single through the ByVal parameter.
        Dim S As String

        ' Text longer than seven characters is written with seven significant digits instead. So
        ' 123.456789 is written as 123.4568, 12345678 as 1.234568E+07 and 0.0000025 as 2.5E-06.
        S = RGate.TrimmedFormat(var, "#######0.00000000")
        If Len(S) > 7 Then S = CStr(var)
        Print(n, S & Chr(9))
    End Sub

    ''' <summary>
    ''' Appends one result row per call, with a header the first time. It omits the maximum depths,
    ''' starts with Name instead of a run ID, and adds totals and per-gate results, so its rows do
    ''' not follow the column order ImportOneRun reads.
    ''' </summary>
    Public Function BatchOutput(ByVal exportfile As String) As Boolean

        Dim FileNumber As Integer = FreeFile()
        Dim i As Integer
        Dim pn, pv, pu, pb As String

        If Exists(exportfile) Then
            FileOpen(FileNumber, exportfile, OpenMode.Append)
        Else

            FileOpen(FileNumber, exportfile, OpenMode.Output)

            PrintLine(FileNumber, "WinGate - RADIAL GATE CHECK STRUCTURE - BATCH OUTPUT FILE")
            PrintLine(FileNumber)
            PrintLine(FileNumber, "This file is tab-delimited to enable easy examination")
            PrintLine(FileNumber, "and modification using text editors and spreadsheets.")
            PrintLine(FileNumber, "The top section documents unit definitions and program")
            PrintLine(FileNumber, "options that apply to the results shown below.")
            PrintLine(FileNumber)
            PrintLine(FileNumber, "DEFINITIONS")

            ' define length units
            PrintLine(FileNumber, "Length Unit Definitions")
            PrintLine(FileNumber, "-----------------------")
            For i = 0 To 4
                PrintLine(FileNumber, RGate.LengthUnitstr(i) & " = " & RGate.LongLengthUnitstr(i))
            Next

            ' define discharge units
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Discharge Unit Definitions")
            PrintLine(FileNumber, "--------------------------")
            For i = 0 To 10
                PrintLine(FileNumber, RGate.FlowAbbrev(i) & " = " & RGate.FlowUnitstr(i))
            Next

            ' define temperature units
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Water Temperature Unit Definitions")
            PrintLine(FileNumber, "----------------------------------")
            PrintLine(FileNumber, "C = Celsius")
            PrintLine(FileNumber, "F = Fahrenheit")

            ' define gate types
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Gate Types")
            PrintLine(FileNumber, "--------------")
            PrintLine(FileNumber, "0 = Radial gate")
            PrintLine(FileNumber, "1 = Vertical slide gate")
            PrintLine(FileNumber, "2 = Overflow weir")

            ' define seal types
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Gate Lip Seals")
            PrintLine(FileNumber, "--------------")
            PrintLine(FileNumber, "0 = Sharp-edged (no seal)")
            PrintLine(FileNumber, "1 = Hard rubber bar seal")
            PrintLine(FileNumber, "2 = Music note (J-bulb) seal")

            ' define channel shape
            PrintLine(FileNumber)
            PrintLine(FileNumber, "Channel Shapes")
            PrintLine(FileNumber, "--------------")
            PrintLine(FileNumber, "0 = Rectangle")
            PrintLine(FileNumber, "1 = Trapezoid")

            PrintLine(FileNumber)
            PrintLine(FileNumber)
            pn = Chr(9)
            pu = "RUN" & Chr(9)
            pb = "ID" & Chr(9)
            pv = "========"

            ' length units
            pn = pn & Chr(9)
            pu = pu & "LENGTH" & Chr(9)
            pb = pb & "UNITS" & Chr(9)
            pv = pv & "========"

            ' flow units
            pn = pn & Chr(9)
            pu = pu & "FLOW" & Chr(9)
            pb = pb & "UNITS" & Chr(9)
            pv = pv & "========"

            ' temperature units
            pn = pn & Chr(9)
            pu = pu & "TEMP." & Chr(9)
            pb = pb & "UNITS" & Chr(9)
            pv = pv & "========"

            ' water Temperature
            pn = pn & Chr(9)
            pu = pu & "WATER" & Chr(9)
            pb = pb & "TEMP." & Chr(9)
            pv = pv & "========"

            ' bed drop
            pn = pn & Chr(9)
            pu = pu & "BED" & Chr(9)
            pb = pb & "DROP" & Chr(9)
            pv = pv & "========"

            ' L3
            pn = pn & Chr(9)
            pu = pu & Chr(9)
            pb = pb & "L3" & Chr(9)
            pv = pv & "========"

            ' SiphonK
            pn = pn & Chr(9)
            pu = pu & Chr(9)
            pb = pb & "SIPHONK" & Chr(9)
            pv = pv & "========"

            ' piers extend
            pn = pn & "PIERS" & Chr(9)
            pu = pu & "EXTEND" & Chr(9)
            pb = pb & "TO Y3" & Chr(9)
            pv = pv & "========"

            ' upstream channel shape
            pn = pn & "|<---" & Chr(9)
            pu = pu & "|" & Chr(9)
            pb = pb & "|SHAPE" & Chr(9)
            pv = pv & "========"

            ' upstream channel width
            pn = pn & "UPSTRM" & Chr(9)
            pu = pu & "BOTTOM" & Chr(9)
            pb = pb & "WIDTH" & Chr(9)
            pv = pv & "========"

            ' upstream channel side slope
            pn = pn & "CHANNEL" & Chr(9)
            pu = pu & "SLOPE" & Chr(9)
            pb = pb & "Z:1" & Chr(9)
            pv = pv & "========"

            ' upstream y1
            pn = pn & "--->  |" & Chr(9)
            pu = pu & "      |" & Chr(9)
            pb = pb & "Y1    |" & Chr(9)
            pv = pv & "========"

            ' downstream channel shape
            pn = pn & "|<---" & Chr(9)
            pu = pu & "|" & Chr(9)
            pb = pb & "|SHAPE" & Chr(9)
            pv = pv & "========"

            ' downstream channel bed width
            pn = pn & "DWNSTRM" & Chr(9)
            pu = pu & "BOTTOM" & Chr(9)
            pb = pb & "WIDTH" & Chr(9)
            pv = pv & "========"

            ' downstream channel side slope
            pn = pn & "CHANNEL" & Chr(9)
            pu = pu & "SLOPE" & Chr(9)
            pb = pb & "Z:1" & Chr(9)
            pv = pv & "========"

            ' downstream y3
            pn = pn & "--->  |" & Chr(9)
            pu = pu & "      |" & Chr(9)
            pb = pb & "Y3    |" & Chr(9)
            pv = pv & "========"

            ' number of gates
            pn = pn & Chr(9)
            pu = pu & "NO. OF" & Chr(9)
            pb = pb & "GATES" & Chr(9)
            pv = pv & "========"

            ' total gate setting
            pn = pn & "TOTAL" & Chr(9)
            ' The two total columns are TotalSetQ and TotalComputedFlow, in that order in the data
            ' row.
            pu = pu & "TARGET" & Chr(9)
            pb = pb & "FLOW" & Chr(9)
            pv = pv & "========"

            ' total computed flow
            pn = pn & "TOTAL" & Chr(9)
            pu = pu & "CMPUT'D" & Chr(9)
            pb = pb & "FLOW" & Chr(9)
            pv = pv & "========"

            ' gate type
            pn = pn & "|GATE 1" & Chr(9)
            pu = pu & "|GATE" & Chr(9)
            pb = pb & "|TYPE" & Chr(9)
            pv = pv & "========"

            ' arc length
            pn = pn & "----->" & Chr(9)
            pu = pu & "ARC" & Chr(9)
            pb = pb & "(°)" & Chr(9)
            pv = pv & "========"

            ' gate width
            pn = pn & Chr(9)
            pu = pu & "GATE" & Chr(9)
            pb = pb & "WIDTH" & Chr(9)
            pv = pv & "========"

            ' left pier
            pn = pn & Chr(9)
            pu = pu & "LEFT" & Chr(9)
            pb = pb & "PIER" & Chr(9)
            pv = pv & "========"

            ' right pier
            pn = pn & Chr(9)
            pu = pu & "RIGHT" & Chr(9)
            pb = pb & "PIER" & Chr(9)
            pv = pv & "========"

            ' sill height
            pn = pn & Chr(9)
            pu = pu & "SILL" & Chr(9)
            pb = pb & "HEIGHT" & Chr(9)
            pv = pv & "========"

            ' entrance loss coefficient
            pn = pn & Chr(9)
            pu = pu & "ENTRNCE" & Chr(9)
            pb = pb & "LOSS K" & Chr(9)
            pv = pv & "========"

            ' gate radius
            pn = pn & Chr(9)
            pu = pu & "GATE" & Chr(9)
            pb = pb & "RADIUS" & Chr(9)
            pv = pv & "========"

            ' gate seal designation
            pn = pn & Chr(9)
            pu = pu & "SEAL" & Chr(9)
            pb = pb & "TYPE" & Chr(9)
            pv = pv & "========"

            ' trunnion pin height
            pn = pn & Chr(9)
            pu = pu & "TRUNN'N" & Chr(9)
            pb = pb & "HEIGHT" & Chr(9)
            pv = pv & "========"

            ' gate opening
            pn = pn & Chr(9)
            pu = pu & "GATE" & Chr(9)
            pb = pb & "OPENING" & Chr(9)
            pv = pv & "========"

            ' contraction coefficient
            pn = pn & Chr(9)
            pu = pu & "CONT." & Chr(9)
            pb = pb & "COEFF" & Chr(9)
            pv = pv & "========"


            ' free flow
            pn = pn & Chr(9)
            pu = pu & "FREE" & Chr(9)
            pb = pb & "FLOW" & Chr(9)
            pv = pv & "========"


            ' computed flow
            pn = pn & Chr(9)
            pu = pu & "CMPUT'D" & Chr(9)
            pb = pb & "FLOW" & Chr(9)
            pv = pv & "========"

            ' measured flow
            pn = pn & Chr(9)
            pu = pu & "MEAS'D" & Chr(9)
            pb = pb & "FLOW" & Chr(9)
            pv = pv & "========"

            ' computed y2
            pn = pn & Chr(9)
            pu = pu & "CMPUT'D" & Chr(9)
            pb = pb & "Y2" & Chr(9)
            pv = pv & "========"

            ' computed gate
            pn = pn & Chr(9)
            pu = pu & "CMPUT'D" & Chr(9)
            pb = pb & "GATE" & Chr(9)
            pv = pv & "========"

            ' cmputd flow module
            pn = pn & Chr(9)
            pu = pu & "FLOW" & Chr(9)
            pb = pb & "MODULE" & Chr(9)
            pv = pv & "========"

            ' computd flow regime
            pn = pn & Chr(9)
            pu = pu & "FLOW" & Chr(9)
            pb = pb & "REGIME" & Chr(9)
            pv = pv & "========"

            ' asymptotic submergernce limit
            pn = pn & Chr(9)
            pu = pu & "Y3" & Chr(9)
            pb = pb & "LIMIT" & Chr(9)
            pv = pv & "========"

            ' submerged weir correction ye
            pn = pn & Chr(9)
            pu = pu & "Ye" & Chr(9)
            pb = pb & "CORREC." & Chr(9)
            pv = pv & "========"

            ' submerged weir correction y2
            pn = pn & Chr(9)
            pu = pu & "Y2" & Chr(9)
            pb = pb & "CORREC." & Chr(9)
            pv = pv & "========"

            ' submerged weir correction xi+1
            pn = pn & Chr(9)
            pu = pu & "xi+1" & Chr(9)
            pb = pb & "CORREC." & Chr(9)
            pv = pv & "========"

            ' submged bump beta correction
            pn = pn & Chr(9)
            pu = pu & "Beta2" & Chr(9)
            pb = pb & "NEW" & Chr(9)
            pv = pv & "========"

            pn = pn & Chr(9)
            pu = pu & "Y2" & Chr(9)
            pb = pb & "Beta" & Chr(9)
            pv = pv & "========"

            pn = pn & Chr(9)
            pu = pu & "xi+a2" & Chr(9)
            pb = pb & "Beta" & Chr(9)
            pv = pv & "========"

            ' submerged wall pressure correction
            pn = pn & Chr(9)
            pu = pu & "pwall" & Chr(9)
            pb = pb & Chr(9)
            pv = pv & "========"

            pn = pn & Chr(9)
            pu = pu & "y2pwall" & Chr(9)
            pb = pb & Chr(9)
            pv = pv & "========"

            pn = pn & Chr(9)
            pu = pu & "xipwall" & Chr(9)
            pb = pb & Chr(9)
            pv = pv & "========"

            ' free-flow and WEnergy counters
            pn = pn & "FREE" & Chr(9) & "WENERGY" & Chr(9)
            ' Two counter columns in each gate's block, filled from the same global counters for
            ' every gate.
            pu = pu & "FLOW" & Chr(9) & Chr(9)
            pb = pb & "COUNTER" & Chr(9) & "COUNTER" & Chr(9)
            ' Sixteen = signs, one eight-sign block for each of the two counter columns.
            pv = pv & "================"

            ' repeat for additional gates
            pn = pn & "|GATE 2" & Chr(9) & "---->" & Chr(9) & "Repeated for additional gates"
            pu = pu & "|GATE" & Chr(9)
            pb = pb & "|TYPE" & Chr(9)
            pv = pv & "========"

            PrintLine(FileNumber, pn)
            PrintLine(FileNumber, pu)
            PrintLine(FileNumber, pb)
            PrintLine(FileNumber, pv)


        End If

        ' write data line

        ' check name
        Print(FileNumber, Name & Chr(9))

        ' length units
        Print(FileNumber, LengthUnitstr(LengthUnits) & Chr(9))

        ' flow units
        Print(FileNumber, FlowAbbrev(FlowUnits) & Chr(9))

        ' temperature units
        Print(FileNumber, Right(TemperatureUnitstr(TemperatureUnits), 1) & Chr(9))

        ' water temperature
        ExportNum(FileNumber, RGate.DisplayTemperature(WaterTemperature))

        ' bed drop
        ExportNum(FileNumber, BedDrop * RGate.LF)

        '  L3
        ExportNum(FileNumber, L3 * RGate.LF)

        ' SiphonK
        ExportNum(FileNumber, SiphonK * (RGate.LF * RGate.QF ^ (-2)))

        ' pier extension
        If PiersExtendThruTailwater Then
            Print(FileNumber, "TRUE" & Chr(9))
        Else
            Print(FileNumber, "FALSE" & Chr(9))
        End If

        '  upstream channel shape
        ExportNum(FileNumber, UpstreamSection.Shape)

        ' upstream channel width
        ExportNum(FileNumber, UpstreamSection.bottomwidth * RGate.LF)

        '  upstream channel side slope
        ExportNum(FileNumber, UpstreamSection.Z)

        '  upstream y1
        ExportNum(FileNumber, UpstreamSection.Depth * RGate.LF)

        '  downstream channel shape
        ExportNum(FileNumber, DownstreamSection.Shape)

        ' downstream channel width
        ExportNum(FileNumber, DownstreamSection.bottomwidth * RGate.LF)

        ' downstream channel side slope
        ExportNum(FileNumber, DownstreamSection.Z)

        ' downstream y3
        ExportNum(FileNumber, DownstreamSection.Depth * RGate.LF)

        ' number of gates
        ExportNum(FileNumber, Gates.Count)

        ' total gate setting
        ExportNum(FileNumber, TotalSetQ * RGate.QF)

        ' total computed flow
        ExportNum(FileNumber, TotalComputedFlow * RGate.QF)

        ' Per-gate block in header order: geometry and settings, then results from the last
        ' calculation (QFF, Qresult, SetQ as the measured flow, y2result, ComputedGateOpening),
        ' the flow label and regime, y3limit, the corrections cleared or set by
        ' SubmergedCalibration, and the counters.
        For Each myGate As RadialGateClass In Gates

            ' gate type
            ExportNum(FileNumber, myGate.GateType)

            ' gate arc
            ExportNum(FileNumber, myGate.Arc)

            ' gate width
            ExportNum(FileNumber, myGate.GateWidth * RGate.LF)

            ' left pier width
            ExportNum(FileNumber, myGate.LeftPierWidth * RGate.LF)

            ' right pier width
            ExportNum(FileNumber, myGate.RightPierWidth * RGate.LF)

            ' sill height
            ExportNum(FileNumber, myGate.p1 * RGate.LF)

            ' entrance loss coefficient
            ExportNum(FileNumber, myGate.Kentrance)

            ' gate radius
            ExportNum(FileNumber, myGate.Radius * RGate.LF)

            ' gate seal designation
            ExportNum(FileNumber, myGate.SealType)

            ' trunnion pin height
            ExportNum(FileNumber, myGate.TrunnionHeight * RGate.LF)

            ' gate opening
            ExportNum(FileNumber, myGate.GateOpening * RGate.LF)

            ' contraction Coefficient
            ExportNum(FileNumber, myGate.ContractionCoefficient)

            ' free flow
            ExportNum(FileNumber, myGate.QFF * RGate.QF)

            ' computed flow
            ExportNum(FileNumber, myGate.Qresult * RGate.QF)

            ' measured flow
            ExportNum(FileNumber, myGate.SetQ * RGate.QF)

            ' computed y2
            ExportNum(FileNumber, myGate.y2result * RGate.LF)

            ' computed gate
            ExportNum(FileNumber, myGate.ComputedGateOpening * RGate.LF)

            ' computed flow module
            If myGate.FlowModule <> "" Then
                ' The flow module label when one was set, otherwise FlowType, which holds the ERR
                ' codes after a refused or failed run.
                Print(FileNumber, myGate.FlowModule & Chr(9))
            Else
                Print(FileNumber, myGate.FlowType & Chr(9))
            End If

            ' computed flow regime
            Print(FileNumber, myGate.FlowRegime & Chr(9))

            '  asymptotic gate limit
            ExportNum(FileNumber, myGate.y3limit * RGate.LF)

            '  submerged weir correction ye
            ExportNum(FileNumber, myGate.yeZero * RGate.LF)

            '  submerged weir correction y2
            ExportNum(FileNumber, myGate.y2corr * RGate.LF)

            '  submerged weir correction xi+1
            ExportNum(FileNumber, myGate.xicorr)

            ' submerged bump beta correction
            ExportNum(FileNumber, myGate.BetaZero)
            ExportNum(FileNumber, myGate.y2beta * RGate.LF)
            ExportNum(FileNumber, myGate.xibeta)

            ' submerged wall pressure correction
            ExportNum(FileNumber, myGate.pwallZero)
            ExportNum(FileNumber, myGate.y2Pwall * RGate.LF)
            ExportNum(FileNumber, myGate.xipwall)

            ' The same global counter values are repeated in every gate's block.
            ExportNum(FileNumber, RGate.GateFreeFlowCounter)
            ExportNum(FileNumber, RGate.WEnergyCounter)


        Next

        ' Ends the row after the trailing tab of the last value.
        Print(FileNumber, vbNewLine)
        FileClose(FileNumber)
        Return True

    End Function
    ''' <summary>
    ''' Builds a plain-text description of the check, its channels and its gate geometry in display
    ''' units; QReport and GateReport each append one more gate row to it.
    ''' </summary>
    Public Function Report() As String
        Dim s As String
        Dim lenUnits As String

        lenUnits = RGate.LengthUnitstr(LengthUnits)

        'Output program info/title
        s = "WinGate - SINGLE-FLOW CALIBRATION REPORT" & vbCrLf
        s = s & vbCrLf
        s &= "CHECK STRUCTURE NAME: " & Name & vbCrLf
        s = s & vbCrLf
        s = s & "               Water temperature: " & vbTab & TrimmedFormat(RGate.DisplayTemperature(WaterTemperature), "#####0.000") & " " & RGate.TemperatureUnitstr(TemperatureUnits) & vbCrLf
        s = s & "           Bed drop across check: " & vbTab & TrimmedFormat(BedDrop * RGate.LF, "#####0.000") & " " & lenUnits & vbCrLf
        s = s & "         Distance to y3 location: " & vbTab & TrimmedFormat(L3 * RGate.LF, "#####0.000") & " " & lenUnits & vbCrLf

        ' Same scaling and scientific-notation rule as Save, followed by the unit length/(flow)².
        If SiphonK * (RGate.LF * RGate.QF ^ (-2)) < 0.000001 And SiphonK <> 0 Then
            s = s & "    Siphon head loss coefficient: " & vbTab & Format(SiphonK * (RGate.LF * RGate.QF ^ (-2)), "0.000e+00") & " " & lenUnits & "/(" & FlowAbbrev(FlowUnits) & ")^2" & vbCrLf
        Else
            s = s & "    Siphon head loss coefficient: " & vbTab & TrimmedFormat(SiphonK * (RGate.LF * RGate.QF ^ (-2)), "#####0.00000000") & " " & lenUnits & "/(" & FlowAbbrev(FlowUnits) & ")^2" & vbCrLf
        End If
        s = s & "  Piers extend through tailwater: " & vbTab & PiersExtendThruTailwater
        s = s & vbCrLf

        ' Record upstream channel parameters
        s = s & "UPSTREAM CHANNEL" & vbCrLf
        s = s & "          Upstream channel shape: " & vbTab & Shapestr(UpstreamSection.Shape) & vbCrLf
        s = s & "           Upstream bottom width: " & vbTab & TrimmedFormat(UpstreamSection.bottomwidth * RGate.LF, "#####0.000") & " " & lenUnits & vbCrLf
        s = s & "          Upstream side slope, Z: " & vbTab & TrimmedFormat(UpstreamSection.Z, "#####0.000") & vbCrLf
        s = s & "         Upstream flow depth, y1: " & vbTab & TrimmedFormat(UpstreamSection.Depth * RGate.LF, "#####0.000") & " " & lenUnits & vbCrLf

        ' Record downstream channel parameters
        s = s & vbCrLf
        s = s & "DOWNSTREAM CHANNEL" & vbCrLf
        s = s & "        Downstream channel shape: " & vbTab & Shapestr(DownstreamSection.Shape) & vbCrLf
        s = s & "         Downstream bottom width: " & vbTab & TrimmedFormat(DownstreamSection.bottomwidth * RGate.LF, "#####0.000") & " " & lenUnits & vbCrLf
        s = s & "        Downstream side slope, Z: " & vbTab & TrimmedFormat(DownstreamSection.Z, "#####0.000") & vbCrLf
        s = s & "       Downstream flow depth, y3: " & vbTab & TrimmedFormat(DownstreamSection.Depth * RGate.LF, "#####0.000") & " " & lenUnits & vbCrLf

        s &= vbCrLf
        s &= "GATE DATA" & vbCrLf
        ' Gate values start after two tabs: one closing the label cell and one before each gate's
        ' value.
        s &= "               GATE" & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & myGate.GateNum
        Next
        s = s & vbCrLf

        ' A fixed rule line, then one eight-sign block per gate.
        s = s & "================================"
        For Each myGate As RadialGateClass In Gates
            s = s & "========"
        Next

        s = s & vbCrLf

        s = s & "          Gate type,    "
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & GateType_string(myGate.GateType)
        Next
        s = s & vbCrLf
        s = s & "         Gate width, " & lenUnits & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.GateWidth * RGate.LF, "#####0.000")
        Next
        s = s & vbCrLf
        s = s & "    Left pier width, " & lenUnits & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.LeftPierWidth * RGate.LF, "#####0.000")
        Next
        s = s & vbCrLf
        s = s & "   Right pier width, " & lenUnits & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.RightPierWidth * RGate.LF, "#####0.000")
        Next
        s = s & vbCrLf
        s = s & "        Sill height, " & lenUnits & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.p1 * RGate.LF, "#####0.000")
        Next
        s = s & vbCrLf
        s = s & "        Gate radius, " & lenUnits & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.Radius * RGate.LF, "#####0.000")
        Next
        s = s & vbCrLf
        s = s & "Trunnion pin height, " & lenUnits & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.TrunnionHeight * RGate.LF, "#####0.000")
        Next
        s = s & vbCrLf

        s = s & "    Gate arc length, (°)" & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.Arc, "#####0.000")
        Next


        s = s & vbCrLf

        s = s & "          Seal type," & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & RGate.Sealstr(myGate.SealType)
        Next
        s = s & vbCrLf

        Return s
    End Function

    Public Function QReport() As String

        Dim s As String
        s = Report()
        ' QReport adds the current gate openings, multiplied by RGate.LF.
        s = s & "       Gate opening, " & RGate.LengthUnitstr(LengthUnits) & vbTab
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.GateOpening * RGate.LF, "#####0.000")
        Next

        s = s & vbCrLf

        Return s
    End Function

    Public Function GateReport() As String

        Dim s As String
        s = Report()
        ' GateReport adds the target flows multiplied by RGate.QF; the label is followed by a
        ' single tab before the first value.
        s = s & "  Discharge setting, " & RGate.FlowAbbrev(FlowUnits)
        For Each myGate As RadialGateClass In Gates
            s = s & vbTab & TrimmedFormat(myGate.SetQ * RGate.QF, "#####0.000")
        Next
        s = s & vbCrLf
        Return s
    End Function

    ''' <summary>
    ''' Reads a file in Save's layout section by section, each stage scanning forward for its tag
    ''' and leaving the file just past it, so sections must appear in Save's order. Missing units,
    ''' name, GATE DATA or gate count close the file and return False; other missing entries only
    ''' raise messages.
    ''' </summary>
    Public Function Load(ByVal inputfile As String) As Boolean
        ' this function opens a check structure input file

        Dim myGate As RadialGateClass

        Dim nGates As Integer
        ' Bit flags, one per expected tag, used to report missing entries after each section.
        Dim mask As Long
        Dim i As Integer
        ' Last tag read. Every scanning loop tests it, so a loop's stopping tag is still here when
        ' the next loop starts; none of those stopping tags contains the next loop's phrase.
        Dim theTag As String = ""

        Dim Param As Single ' parameter value
        Dim ParamName As String
        Dim tempGateData() As Single
        Dim units As String = ""
        Dim value As String = ""

        Dim FileNumber As Integer = FreeFile()

        FileOpen(FileNumber, inputfile, OpenMode.Input)


        ' Skips lines until a tag contains Length units, compared case-insensitively; value is the
        ' text between the first and second tab of that line.
        Do While Not EOF(FileNumber) And InStr(theTag, "Length units", CompareMethod.Text) <= 0
            ReadParamString(FileNumber, theTag, value)

        Loop


        ' Each unit string is compared in turn and a match sets the unit index and LF. A mismatch
        ' at the last index, or at any index once the file has ended, closes the file and fails.
        For i = LBound(RGate.LengthUnitstr) To UBound(RGate.LengthUnitstr)
            If UCase(value) = UCase(RGate.LengthUnitstr(i)) Then
                RGate.LengthUnits = i
                LF = LengthUnitFactor(RGate.LengthUnits)
                Exit For
            End If
            If EOF(FileNumber) Or i = UBound(RGate.LengthUnitstr) Then
                MsgBox("Valid length units were not specified.  Data file cannot be loaded.")
                FileClose(FileNumber)
                Return False
            End If

        Next

        Do While Not EOF(FileNumber) And InStr(theTag, "Discharge units", CompareMethod.Text) <= 0
            ReadParamString(FileNumber, theTag, value)

        Loop

        For i = LBound(RGate.FlowAbbrev) To UBound(RGate.FlowAbbrev)
            If UCase(value) = UCase(RGate.FlowAbbrev(i)) Then
                RGate.FlowUnits = i
                QF = FlowUnitFactor(RGate.FlowUnits)
                Exit For
            End If
            If EOF(FileNumber) Or i = UBound(RGate.FlowAbbrev) Then
                MsgBox("Valid discharge units were not specified.  Data file cannot be loaded.")
                FileClose(FileNumber)
                Return False
            End If
        Next

        ' The value is uppercased so f and c are accepted as well.
        Do While Not EOF(FileNumber) And InStr(theTag, "Temperature units", CompareMethod.Text) <= 0
            ReadParamString(FileNumber, theTag, value)
            value = UCase(value)

        Loop

        If EOF(FileNumber) Then
            MsgBox("Temperature units were not specified.  Data file cannot be loaded.")
            FileClose(FileNumber)
            Return False
        ElseIf value = "F" Then
            RGate.TemperatureUnits = cFahrenheit
        ElseIf value = "C" Then
            RGate.TemperatureUnits = cCelsius
        Else
            MsgBox("Valid temperature units were not specified.  Data file cannot be loaded.")
            FileClose(FileNumber)
            Return False
        End If

        ' Whole lines are read, so a name keeps its commas. The Name property itself serves as the
        ' read buffer.
        Do While Not EOF(FileNumber) And InStr(Name, "CHECK STRUCTURE NAME", CompareMethod.Text) <= 0
            Name = LineInput(FileNumber)
        Loop

        If EOF(FileNumber) Then
            MsgBox("Check structure name was not provided.  Data file cannot be loaded.")
            FileClose(FileNumber)
            Return False
        Else
            ' Keeps everything after the first =; a line with no = keeps the whole line, since
            ' InStr returns 0 and Mid then starts at 1.
            Name = Mid(Name, InStr(Name, "=", CompareMethod.Text) + 1, Len(Name))
        End If

        ' Tags in this section may come in any order; each recognised tag sets its own bit.
        mask = 0

        Do While Not EOF(FileNumber) And InStr(theTag, "GATE DATA", CompareMethod.Text) <= 0
            ' ReadParam gives the tag before the first tab and the number between the first and
            ' second tab; tags are trimmed and lowercased before matching.
            ReadParam(FileNumber, theTag, Param)

            theTag = LCase(Trim(theTag))

            Select Case theTag
                Case LCase("Bed drop across check")
                    ' Divided by LF, undoing Save's multiplication by RGate.LF.
                    BedDrop = Param / LF

                    mask = mask Or 1
                Case LCase("Water temperature")
                    ' The file value passes through TemperatureC before the setter's 0–100 test; a
                    ' value outside that range shows the setter's message and the previous
                    ' temperature stays.
                    WaterTemperature = TemperatureC(Param)
                    mask = mask Or 2
                Case LCase("Distance to y3 location")
                    L3 = Param / LF
                    mask = mask Or 4
                Case LCase("siphon head loss coefficient")
                    ' Inverse of the LF × QF^-2 scaling applied when saving.
                    SiphonK = Param / (LF * QF ^ (-2))
                    mask = mask Or 131072
                Case LCase("piers extend through tailwater")
                    ' ReadParam maps TRUE/FALSE to 1/0, so only a stored True, or the number 1,
                    ' sets the flag.
                    PiersExtendThruTailwater = (Param = 1)
                    mask = mask Or 262144
                Case LCase("upstream channel shape")
                    UpstreamSection.Shape = Param
                    mask = mask Or 8
                Case LCase("upstream bottom width")
                    UpstreamSection.bottomwidth = Param / LF
                    mask = mask Or 16
                Case LCase("match to check width, upstream")
                    UpstreamSection.MatchWidthFlag = (Param = 1)
                    mask = mask Or 32
                Case LCase("upstream side slope, z")
                    UpstreamSection.Z = Param
                    mask = mask Or 64
                Case LCase("upstream flow depth, y1")
                    UpstreamSection.Depth = Param / LF
                    mask = mask Or 128
                Case LCase("maximum upstream depth, y1max")
                    UpstreamSection.MaxDepth = Param / LF

                    ' A zero maximum depth becomes the bottom width, so bottom width 8 gives
                    ' MaxDepth 8, with a warning.
                    If UpstreamSection.MaxDepth = 0 Then
                        UpstreamSection.MaxDepth = UpstreamSection.bottomwidth
                        MsgBox("Upstream channel maximum depth was zero and has been adjusted.  Please verify.")
                    End If

                    mask = mask Or 256
                Case LCase("downstream channel shape")
                    DownstreamSection.Shape = Param
                    mask = mask Or 512
                Case LCase("downstream bottom width")
                    DownstreamSection.bottomwidth = Param / LF
                    mask = mask Or 1024
                Case LCase("match to check width, downstream")
                    DownstreamSection.MatchWidthFlag = (Param = 1)
                    mask = mask Or 2048
                Case LCase("downstream side slope, z")
                    DownstreamSection.Z = Param
                    mask = mask Or 4096
                Case LCase("downstream flow depth, y3")
                    DownstreamSection.Depth = Param / LF
                    mask = mask Or 8192
                Case LCase("maximum downstream depth, y3max")
                    DownstreamSection.MaxDepth = Param / LF

                    ' A zero maximum becomes the upstream maximum plus BedDrop; Save writes both
                    ' earlier in the file, so in a saved file they are already loaded by now.
                    If DownstreamSection.MaxDepth = 0 Then
                        DownstreamSection.MaxDepth = UpstreamSection.MaxDepth + BedDrop
                        MsgBox("Downstream channel maximum depth was zero and has been adjusted.  Please verify.")
                    End If
                    mask = mask Or 16384
            End Select
        Loop

        ' Reaching the end before GATE DATA fails without listing the missing tags.
        If EOF(FileNumber) Then
            'aborted due to EOF
            FileClose(FileNumber)
            Return False
        End If

        ' Not mask has a 1 wherever a tag was not seen; And with the bit is non-zero exactly then,
        ' and Option Strict Off lets that Long act as the condition. mask = 3 (bed drop and
        ' temperature seen) gives (Not 3) And 4 = 4, so the distance message appears.
        If ((Not mask) And 1) Then MsgBox("Bed drop was missing.")
        If ((Not mask) And 2) Then MsgBox("Water temperature was missing.")
        If ((Not mask) And 4) Then MsgBox("Tailwater channel length (distance to y3 sensor) was missing.")
        If ((Not mask) And 8) Then MsgBox("Upstream channel shape was missing.")
        If ((Not mask) And 16) Then MsgBox("Upstream channel bottom width was missing.")
        If ((Not mask) And 32) Then MsgBox("Flag for matching upstream channel width to check structure width was missing.")
        If ((Not mask) And 64) Then MsgBox("Upstream channel side slope was missing.")
        If ((Not mask) And 128) Then MsgBox("Upstream flow depth was missing.")
        If ((Not mask) And 256) Then MsgBox("Upstream maximum depth was missing.")
        If ((Not mask) And 512) Then MsgBox("Downstream channel shape was missing.")
        If ((Not mask) And 1024) Then MsgBox("Downstream channel bottom width was missing.")
        If ((Not mask) And 2048) Then MsgBox("Flag for matching downstream channel width to check structure width was missing.")
        If ((Not mask) And 4096) Then MsgBox("Downstream channel side slope was missing.")
        If ((Not mask) And 8192) Then MsgBox("Downstream flow depth was missing.")
        If ((Not mask) And 16384) Then MsgBox("Downstream maximum depth was missing")
        ' A missing siphon coefficient becomes 0 and a missing pier flag becomes False, so files
        ' without these lines still load.
        If ((Not mask) And 131072) Then
            MsgBox("Siphon loss coefficient not specified.  Will be assumed zero.")
            SiphonK = 0
        End If
        If (Not mask) And 262144 Then PiersExtendThruTailwater = False


        ' The same mask is reused for the gate rows.
        mask = 0


        Do While Not EOF(FileNumber) And InStr(theTag, "Number of gates", CompareMethod.Text) <= 0
            ReadParam(FileNumber, theTag, Param)
            ' nGates takes every value read while scanning, so it ends with the number on the
            ' Number of gates line, converted from Single to Integer.
            nGates = Param
        Loop
        If EOF(FileNumber) Then
            MsgBox("Number of gates was not specified.  File cannot be loaded.")
            FileClose(FileNumber)
            Return False
        Else

            ' Zero is refused along with negative counts.
            If nGates <= 0 Then
                MsgBox("Number of gates was negative.  File cannot be loaded.")
                FileClose(FileNumber)
                Return False
            End If
            For i = 1 To nGates

                ' Gates are added only when the collection has fewer than nGates; existing gates
                ' are reused, and every gate in the collection is pointed back at this check.
                If Gates.Count < i Then
                    myGate = New RadialGateClass
                    Gates.Add(myGate, Me)
                End If

            Next
            For Each myGate In Gates
                myGate.MyCheck = Me
            Next

            ' One slot per gate, reused for every gate row.
            ReDim tempGateData(nGates - 1)

            'initialize gates to radial
            For i = 0 To (nGates - 1)
                ' Gate type defaults to radial before any row is read, so a file lacking the Gate
                ' type row loads radial gates, as its missing-row message says.
                Gates(i).GateType = type_Radial
            Next

            ' Gate rows continue until a rating-table heading; each row fills tempGateData and is
            ' then copied into the gates according to its tag.
            Do While Not EOF(FileNumber) And InStr(theTag, "LAST RATING TABLE GENERATED", CompareMethod.Text) <= 0 And _
                                                        InStr(theTag, "SUBMERGED RATING TABLE SETTINGS", CompareMethod.Text) <= 0


                ReadGateParams(FileNumber, theTag, tempGateData)

                'Set parameter values from tempGateData
                For i = 0 To (nGates - 1)

                    ' ReadGateParams has already trimmed the tag, so lowercasing is enough to
                    ' match these cases.
                    ParamName = LCase(theTag)

                    Select Case ParamName

                        Case LCase("GATE")
                            Gates(i).GateNum = tempGateData(i)
                            mask = mask Or 1
                        Case LCase("Gate type")
                            Gates(i).GateType = tempGateData(i)
                            mask = mask Or 2
                        Case LCase("Arc length, degrees")
                            Gates(i).Arc = tempGateData(i)
                            mask = mask Or 4
                        Case LCase("Gate width")
                            Gates(i).GateWidth = tempGateData(i) / LF
                            mask = mask Or 8
                        Case LCase("Left pier width")
                            Gates(i).LeftPierWidth = tempGateData(i) / LF
                            mask = mask Or 16
                        Case LCase("Right pier width")
                            Gates(i).RightPierWidth = tempGateData(i) / LF
                            mask = mask Or 32
                        Case LCase("Sill height")
                            Gates(i).p1 = tempGateData(i) / LF
                            mask = mask Or 64
                        Case LCase("Entrance loss K")
                            Gates(i).Kentrance = tempGateData(i)
                            mask = mask Or 16384
                        Case LCase("Gate radius")
                            ' A new radius below the current trunnion height pulls the trunnion
                            ' down to 90% of the radius: radius 10 with trunnion 12 gives trunnion
                            ' 9.
                            If Gates(i).TrunnionHeight > tempGateData(i) / LF Then
                                Gates(i).TrunnionHeight = 0.9 * tempGateData(i) / LF
                            End If
                            Gates(i).Radius = tempGateData(i) / LF
                            mask = mask Or 128
                        Case LCase("Seal type")
                            Gates(i).SealType = tempGateData(i)
                            mask = mask Or 256
                        Case LCase("Trunnion pin height")
                            ' A trunnion height at or above the current radius pushes the radius
                            ' to 110% of it: trunnion 12 with radius 10 gives radius 13.2.
                            If Gates(i).Radius <= tempGateData(i) / LF Then
                                Gates(i).Radius = 1.1 * tempGateData(i) / LF
                            End If
                            Gates(i).TrunnionHeight = tempGateData(i) / LF
                            mask = mask Or 512
                        Case LCase("Gate opening")
                            ' With radius and trunnion both still 0, as zero rows for both leave
                            ' them, the radius becomes 110% of the opening: opening 2 gives 2.2.
                            If Gates(i).Radius = 0 And Gates(i).TrunnionHeight = 0 Then
                                Gates(i).Radius = 1.1 * tempGateData(i) / LF
                            End If
                            Gates(i).GateOpening = tempGateData(i) / LF
                            mask = mask Or 4096
                        Case LCase("Discharge setting")
                            Gates(i).SetQ = tempGateData(i) / QF
                            mask = mask Or 8192


                    End Select

                Next

            Loop

            ' Same Not-mask test as the scalar section; each message only warns, and loading
            ' continues.
            If ((Not mask) And 1) Then MsgBox("Gate numbers were missing.")
            If ((Not mask) And 2) Then MsgBox("Gate types were missing.  Radial gates will be assumed.")
            If ((Not mask) And 4) Then MsgBox("Arc lengths were missing.")
            If ((Not mask) And 8) Then MsgBox("Gate widths were missing.")
            If ((Not mask) And 16) Then MsgBox("Left-side pier widths were missing.")
            If ((Not mask) And 32) Then MsgBox("Right-side pier widths were missing.")
            If ((Not mask) And 64) Then MsgBox("Sill heights were missing.")
            If ((Not mask) And 128) Then MsgBox("Gate radius values were missing.")
            If ((Not mask) And 256) Then MsgBox("Gate seal designations were missing.")
            If ((Not mask) And 512) Then MsgBox("Trunnion pin heights were missing.")
            If ((Not mask) And 4096) Then MsgBox("Gate openings were missing.")
            If ((Not mask) And 8192) Then MsgBox("Gate discharge settings were missing.")
            If ((Not mask) And 16384) Then MsgBox("Loss coefficients for additional entrance losses were missing.")

            ' Each property is assigned to itself, which re-runs its setter: WaterTemperature and
            ' L3 show their messages again if the stored value is still 0, while BedDrop has no
            ' check.
            BedDrop = BedDrop

            WaterTemperature = WaterTemperature

            L3 = L3
            ' Defaults of 0.1 in the file's length units, kept when the rating section lacks
            ' y1_min or y3_min.
            y1_min = 0.1 / LF
            y3_min = 0.1 / LF

            ' Reads rating settings until the free-flow heading or SELECTED GATES; stopping at
            ' SELECTED GATES means the free-flow loop below does not run and its defaults stay.
            Do While Not EOF(FileNumber) And InStr(theTag, "SELECTED GATES", CompareMethod.Text) <= 0 And _
                                             InStr(theTag, "FREE-FLOW RATING TABLE SETTINGS", CompareMethod.Text) <= 0
                ReadParam(FileNumber, theTag, Param)
                theTag = LCase(Trim(theTag))

                Select Case theTag
                    Case LCase("Rating Type")
                        RatingType = Param
                    Case LCase("Gate Setting")
                        Rating_Gate = Param / LF
                    Case LCase("Set Discharge")
                        Rating_Q = Param / QF
                    Case LCase("y1_min")
                        y1_min = Param / LF
                    Case LCase("y1_max")
                        y1_max = Param / LF
                    Case LCase("y3_min")
                        y3_min = Param / LF
                    Case LCase("y3_max")
                        y3_max = Param / LF
                    Case LCase("y_inc")
                        y_increment = Param
                    Case LCase("QPrecision")
                        FlowPrecision = Param
                        ' 0 or anything above 1 is taken as an index for ConvertedPrecision: 2
                        ' gives 10^(2−4) = 0.01 and 0 gives 0.0001. Values in (0, 1], such as 0.5,
                        ' are used as the precision directly.
                        If Param = 0 Or Param > 1 Then
                            FlowPrecision = ConvertedPrecision(Param)
                        End If
                    Case LCase("GatePrecision")
                        GateOpeningPrecision = Param
                        If Param = 0 Or Param > 1 Then
                            GateOpeningPrecision = ConvertedPrecision(Param)
                        End If
                End Select
            Loop

            ' Free-flow defaults, kept when the file has no free-flow section.
            Freey1_min = 0.1 / LF
            FreeFlowPrecision = 1
            FreeGateOpeningPrecision = 0.1
            Do While Not EOF(FileNumber) And InStr(theTag, "SELECTED GATES", CompareMethod.Text) <= 0
                ReadParam(FileNumber, theTag, Param)
                theTag = LCase(Trim(theTag))
                Select Case theTag
                    Case LCase("Free-Flow Rating Type")
                        FreeRatingType = Param
                    Case LCase("Free-Flow y1_min")
                        Freey1_min = Param / LF
                    Case LCase("Free-Flow y1_max")
                        Freey1_max = Param / LF
                    Case LCase("Free-Flow y1_inc")
                        Freey1_increment = Param
                    Case LCase("Free-Flow w_min")
                        FreeGate_min = Param / LF
                    Case LCase("Free-Flow w_max")
                        FreeGate_max = Param / LF
                    Case LCase("Free-Flow w_inc")
                        FreeGate_increment = Param
                        ' A stored gate-opening step of 0 becomes 0.1, and below a stored flow
                        ' step of 0 becomes 1.
                        If Param = 0 Then
                            FreeGate_increment = 0.1
                        End If
                    Case LCase("Free-Flow Q_min")
                        FreeFlow_min = Param / QF
                    Case LCase("Free-Flow Q_max")
                        FreeFlow_max = Param / QF
                    Case LCase("Free-Flow Q_inc")
                        FreeFlow_increment = Param
                        If Param = 0 Then
                            FreeFlow_increment = 1
                        End If
                    Case LCase("Free-Flow QPrecision")
                        FreeFlowPrecision = Param
                        If Param = 0 Or Param > 1 Then
                            FreeFlowPrecision = ConvertedPrecision(Param)
                        End If
                    Case LCase("Free-Flow GatePrecision")
                        FreeGateOpeningPrecision = Param
                        If Param = 0 Or Param > 1 Then
                            FreeGateOpeningPrecision = ConvertedPrecision(Param)
                        End If
                End Select
            Loop

            ' because this is overall program data storage (not for each specific check structure), the gate numbers
            ' to include in rating should not be loaded from the input file, but should just be set to any gates a user
            ' has selected and have the user re-load whatever is needed.

            ' clear old data first, otherwise data from previous run will be present at next generation of ratings, if ever
            ' the current model does not import data.
            RateAllGates = True
            ' Selections are cleared on RGate.ThisCheck's gates, which need not be this instance.
            GatesToRate = ""
            For Each myGate In RGate.ThisCheck.Gates
                myGate.IncludeInRating = False
            Next

            ' The SELECTED GATES line was consumed by the loop above, so each LineInput here reads
            ' a selection line.
            Do While Not EOF(FileNumber)
                'we don't need to look for the tag, just jump to where the tags would be, then get the gates to rate
                value = LineInput(FileNumber)

                ' Each line after SELECTED GATES is either ALL, which ends the list, or a 1-based
                ' gate position. A line that names no gate is skipped.
                If value = "ALL" Then
                    RateAllGates = True
                    Exit Do
                Else
                    ' Any line other than ALL, even a blank one, turns RateAllGates off; a file
                    ' that ends right after the heading leaves RateAllGates True.
                    RateAllGates = False
                    i = CInt(Val(value))
                    ' Val reads the leading number, so text with no number gives 0 and falls
                    ' outside the range check.
                    If i >= 1 And i <= RGate.ThisCheck.Gates.Count Then RGate.ThisCheck.Gates(i - 1).IncludeInRating = True
                End If
            Loop

            FileClose(FileNumber)
            ' True even if some entries were missing; those were reported by message.
            Return True
        End If

    End Function

    Private Function ConvertedPrecision(ByVal index As Single) As Single
        ' 10^(index − 4): index 4 gives 1, index 3 gives 0.1 and index 6 gives 100.
        ConvertedPrecision = 10 ^ (index - 4)
    End Function

    ''' <summary>
    ''' Reads one line a character at a time: text before the first tab becomes the tag, text
    ''' between the first and second tab the value, and anything after the second tab is dropped. A
    ''' CR ends the line, and the character after it is read and discarded.
    ''' </summary>
    Private Sub ReadParamString(ByVal filenum As Integer, ByRef tag As String, ByRef value As String)
        ' reads a tag and a string value from a file

        Dim myChar As String
        Dim pastTab As Boolean
        Dim pastsecondTab As Boolean
        Dim theUnit As String

        tag = ""

        theUnit = ""
        pastTab = False
        pastsecondTab = False

        While Not EOF(filenum)

            myChar = InputString(filenum, 1)

            Select Case myChar

                Case Chr(9)

                    If pastTab Then
                        pastsecondTab = True
                    Else
                        pastTab = True
                    End If

                Case Chr(13)

                    myChar = InputString(filenum, 1)

                    ' value is assigned only here, so a file that ends without a CR leaves it as
                    ' it was.
                    value = theUnit

                    Exit While

                Case Else

                    If Not pastTab Then
                        tag = tag & myChar
                    ElseIf Not pastsecondTab Then
                        theUnit = theUnit & myChar
                    End If

            End Select

        End While

    End Sub

    ''' <summary>
    ''' Same line splitting as ReadParamString, but the value is turned into a number: TRUE and
    ''' FALSE, in any case, become 1 and 0, and anything else goes through Val, which reads only the
    ''' leading number, so non-numeric text gives 0.
    ''' </summary>
    Private Sub ReadParam(ByVal filenum As Integer, ByRef tag As String, ByRef value As Single)
        ' reads a tag and a value from a file

        Dim myChar As String
        Dim pastTab As Boolean
        Dim pastsecondTab As Boolean
        Dim theValue As String

        tag = ""

        theValue = ""
        pastTab = False
        pastsecondTab = False

        While Not EOF(filenum)

            myChar = InputString(filenum, 1)

            Select Case myChar

                Case Chr(9)

                    If pastTab Then
                        pastsecondTab = True
                    Else
                        pastTab = True
                    End If

                Case Chr(13)

                    myChar = InputString(filenum, 1)

                    If UCase(theValue) = "TRUE" Then
                        value = 1.0
                    ElseIf UCase(theValue) = "FALSE" Then
                        value = 0.0
                    Else
                        value = Val(theValue)
                    End If

                    Exit While

                Case Else

                    If Not pastTab Then
                        tag = tag & myChar
                    ElseIf Not pastsecondTab Then
                        theValue = theValue & myChar
                    End If

            End Select

        End While

    End Sub

    ''' <summary>
    ''' Splits one gate row: the first tab ends the tag (trimmed), each later tab stores the text so
    ''' far into the next slot, and the CR stores the last. A row Gate width, 10, 12 separated by
    ''' tabs and ended by CR gives value(0) = 10 and value(1) = 12.
    ''' </summary>
    Private Sub ReadGateParams(ByVal filenum As Integer, ByRef tag As String, ByRef value() As Single)
        ' reads a tag and a row of data from a file

        Dim myChar As String

        Dim i As Integer
        Dim pastTab As Boolean
        Dim theValue As String

        i = LBound(value)

        tag = ""
        theValue = ""
        pastTab = False

        While Not EOF(filenum)

            myChar = InputString(filenum, 1)

            Select Case myChar

                Case Chr(9)

                    If Not pastTab Then
                        pastTab = True
                        tag = Trim(tag)
                    Else
                        If i > UBound(value) Then
                            ' A value beyond the array's end raises a message and is not stored.
                            MsgBox("Data file contains more values than there are gates for parameter " & tag)
                        Else
                            value(i) = Val(theValue)
                            theValue = ""
                            i = i + 1
                        End If
                    End If

                Case Chr(13)

                    myChar = InputString(filenum, 1)

                    If i > UBound(value) Then
                        MsgBox("Data file contains more values than there are gates for parameter " & tag)
                    Else
                        value(i) = Val(theValue)
                    End If

                    Exit Sub

                Case Else

                    If Not pastTab Then
                        tag = tag & myChar
                    Else
                        theValue = theValue & myChar
                    End If

            End Select

        End While

        ' Reached only when the file ends without a CR: the pending text goes into the current
        ' slot.
        value(i) = Val(theValue)

    End Sub


    ''' <summary>
    ''' Returns the next tab-ended field. A CR returns the field if it holds text; otherwise the
    ''' line end is skipped, so a row ending with a tab and then CR LF moves straight on to the next
    ''' row's first field.
    ''' </summary>
    Private Function OneParam(ByVal filenum As Integer) As String

        Dim datum As String
        Dim myChar As String


        datum = ""

        While Not EOF(filenum)

            myChar = InputString(filenum, 1)

            Select Case myChar

                Case Chr(9)

                    Return datum

                Case Chr(13)

                    myChar = InputString(filenum, 1)

                    If datum <> "" Then
                        Return datum
                    End If

                Case Else

                    datum = datum & myChar

            End Select

        End While

        ' At the end of the file the text gathered so far is returned, empty if there is none.
        Return datum

    End Function


    '------------------------------------------------------------
    Public Function ImportOneRun(ByVal n As Integer) As Boolean
        ' Reads several data lines from a tab-delimited batch input file each construct
        ' a new check structure (and possibly gates) representing a single input 
        ' data set.  This new object is added to the CheckStructures collection

        Dim S As String
        Dim i, LineCounter As Integer

        ' Fields are read in ExportInBatchFormat's column order, starting wherever the caller left
        ' file n; the first field, the run ID column, becomes the Name.
        Name = OneParam(n)  ' read name

        S = OneParam(n)

        For i = LBound(RGate.LengthUnitstr) To UBound(RGate.LengthUnitstr)
            If UCase(S) = UCase(RGate.LengthUnitstr(i)) Then
                RGate.LengthUnits = i
                LF = LengthUnitFactor(RGate.LengthUnits)
                Exit For
            End If
            ' At the end of the file the run fails without a message; in every failing case file n
            ' is closed here.
            If EOF(n) Or i = UBound(RGate.LengthUnitstr) Then
                If Not EOF(n) Then
                    MsgBox("Valid length units were not specified.  Data file cannot be loaded.")
                End If
                FileClose(n)
                Return False
            End If
        Next

        S = OneParam(n)

        For i = LBound(RGate.FlowAbbrev) To UBound(RGate.FlowAbbrev)
            If UCase(S) = UCase(RGate.FlowAbbrev(i)) Then
                RGate.FlowUnits = i
                QF = FlowUnitFactor(RGate.FlowUnits)
                Exit For
            End If
            If EOF(n) Or i = UBound(RGate.FlowAbbrev) Then
                If Not EOF(n) Then
                    MsgBox("Valid discharge units were not specified.  Data file cannot be loaded.")
                End If
                FileClose(n)
                Return False
            End If
        Next

        S = OneParam(n)
        S = UCase(S)
        If S = "F" Then
            RGate.TemperatureUnits = cFahrenheit
        ElseIf S = "C" Then
            RGate.TemperatureUnits = cCelsius
        Else
            If Not EOF(n) Then
                MsgBox("Valid temperature units were not specified.  Data file cannot be loaded.")
            End If
            FileClose(n)
            Return False
        End If

        S = OneParam(n)
        ' Val reads the leading number of each field, so empty or non-numeric text gives 0; for L3
        ' that triggers the setter's message and keeps the old value.
        WaterTemperature = TemperatureC(Val(S))

        S = OneParam(n)
        BedDrop = Val(S) / LF

        S = OneParam(n)
        L3 = Val(S) / LF

        S = OneParam(n)
        ' Inverse of the LF × QF^-2 scaling the export applies.
        SiphonK = Val(S) / (LF * QF ^ (-2))

        S = OneParam(n)
        ' Only the text TRUE, in any case, sets the flag.
        PiersExtendThruTailwater = (UCase(S) = "TRUE")

        S = OneParam(n)
        UpstreamSection.Shape = Val(S)

        S = OneParam(n)
        UpstreamSection.bottomwidth = Val(S) / LF

        S = OneParam(n)
        UpstreamSection.Z = Val(S)

        S = OneParam(n)
        UpstreamSection.Depth = Val(S) / LF

        S = OneParam(n)
        UpstreamSection.MaxDepth = Val(S) / LF

        S = OneParam(n)
        DownstreamSection.Shape = Val(S)

        S = OneParam(n)
        DownstreamSection.bottomwidth = Val(S) / LF

        S = OneParam(n)
        DownstreamSection.Z = Val(S)

        S = OneParam(n)
        DownstreamSection.Depth = Val(S) / LF

        S = OneParam(n)
        DownstreamSection.MaxDepth = Val(S) / LF

        S = OneParam(n)
        ' A count of 0 or less adds and reads no gates.
        Dim nGates As Integer = Val(S)


        Dim myGate As RadialGateClass
        For i = 1 To nGates

            ' Missing gates are added and existing ones reused; each is then given this check as
            ' MyCheck.
            If Gates.Count < i Then
                myGate = New RadialGateClass
                Gates.Add(myGate, Me)
            End If

        Next

        For Each myGate In Gates
            myGate.MyCheck = Me
        Next


        For LineCounter = 0 To nGates - 1

            ' Gates are numbered by position, since the export writes no gate numbers.
            Gates(LineCounter).GateNum = LineCounter + 1

            S = OneParam(n)
            Gates(LineCounter).GateType = Val(S)

            S = OneParam(n)
            Gates(LineCounter).Arc = Val(S)

            S = OneParam(n)
            Gates(LineCounter).GateWidth = Val(S) / LF

            S = OneParam(n)
            Gates(LineCounter).LeftPierWidth = Val(S) / LF

            S = OneParam(n)
            Gates(LineCounter).RightPierWidth = Val(S) / LF

            S = OneParam(n)
            Gates(LineCounter).p1 = Val(S) / LF

            S = OneParam(n)
            Gates(LineCounter).Kentrance = Val(S)

            S = OneParam(n)
            Gates(LineCounter).Radius = Val(S) / LF

            S = OneParam(n)
            Gates(LineCounter).SealType = Val(S)

            S = OneParam(n)
            Gates(LineCounter).TrunnionHeight = Val(S) / LF

            S = OneParam(n)
            Gates(LineCounter).GateOpening = Val(S) / LF

            S = OneParam(n)
            Gates(LineCounter).SetQ = Val(S) / QF

        Next

        ' Short rows read as 0, since OneParam returns empty text at the end of the file and Val
        ' turns that into 0.
        Return True

    End Function

End Class
