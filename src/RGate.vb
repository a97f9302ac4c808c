' Shared global state, lookup tables and startup for the program. Main fills the label and
' conversion-factor tables first. It then calls LoadAppSettings, which applies defaults, overrides
' them from the Visual Basic application settings store and derives LF, QF and VF from the chosen
' units. Finally it shows the main form modally. The order matters because SetUnitFactors reads
' the factor tables that DefineGlobalStrings_and_Constants fills. The module also holds helpers
' that the forms share: number formatting, filtering keystrokes in numeric fields, file checks,
' per-function call counters, and the solver tolerance.
Option Explicit On 

Friend Module RGate
    'Version stuff-------------------------------------------
    Public Const ProgVersion As String = "0.28 (03/27/2013)"

    ''' <summary>
    ''' Filled by DefineGlobalStrings_and_Constants with the character the current culture places
    ''' between the two digits of 1.1, such as "." or ",".
    ''' </summary>
    Public DecimalDelimiter As String
    Public SuppressDrawing As Boolean
    Public ThisCheck As New CheckStructureClass 'one for each open file (currently only one open file)

    Public AddGateDialog As AddGateForm = New AddGateForm 'temporary global variables for adding a gate

    'General I/O variables ------------------
    Public ProgName As String = "WinGate"
    ''' <summary>
    ''' Sized by cMIColo (10), so the valid indices are 0 to 10. LoadAppSettings and SaveAppSettings
    ''' only use slots 1 to 10.
    ''' </summary>
    Public RecentFiles(cMIColo) As String
    ''' <summary>
    ''' NumericKey sets this to True when a keystroke that edits a number arrives, and restores the
    ''' previous value for other keys.
    ''' </summary>
    Public FileNeedsSaved As Boolean
    Public ReceivedInput As Boolean
    Public GatesSelected As Boolean = False
    Public RunListBoxGatesEvents As Boolean = True

    Public gCancelFileClose As Boolean
    Public SettingRatingSelectionList As Boolean
    Public FileLoaded As Boolean
    Public ThisFilename As String
    Public ExportFilename As String

    Public RedrawStructureNeeded As Boolean
    Public RedrawProfileNeeded As Boolean
    Public SaveSettingsOnExit As Boolean
    Public ExportWithTabsSetting As Boolean
    Public PreviousGateSelection() As Integer
    Public SplashFormAutoClose As Boolean = True
    Public MyPrintDocument As TextPrint = New TextPrint("t")

    'Variables for Rate-All calculations
    ' Only used to set default values for prompt boxes.
    Public Rating_Q As Single
    Public Rating_Gate As Single
    Public y1_min As Single
    Public y1_max As Single
    Public y3_min As Single
    Public y3_max As Single
    Public y_increment As Single
    Public RateAllGates As Boolean
    Public FreeRateAllGates As Boolean
    Public GatesToRate As String
    Public FreeGatesToRate As String
    Public FlowPrecision As Single
    Public GateOpeningPrecision As Single
    Public RatingType As Integer = 1 '0 is "water level/flow once for each gate
    Public FreeRatingType As Integer = 1 '0 is "water level/flow once for each gate

    Public Freey1_min As Single
    Public Freey1_max As Single
    Public Freey1_increment As Single
    Public FreeGate_min As Single
    Public FreeGate_max As Single
    Public FreeGate_increment As Single
    Public FreeFlow_min As Single
    Public FreeFlow_max As Single
    Public FreeFlow_increment As Single
    Public FreeFlowPrecision As Single
    Public FreeGateOpeningPrecision As Single

    'For gate structure:
    Public Const shape_Rectangle As Integer = 0
    Public Const shape_Trapezoid As Integer = 1

    ' For gate DTL:
    Public Const type_Radial As Integer = 0
    Public Const type_Slide As Integer = 1
    Public Const type_Weir As Integer = 2
    Public Const seal_Sharp As Integer = 0
    Public Const seal_HardRubberBar As Integer = 1
    Public Const seal_MusicNote As Integer = 2

    '----numerical values and factors:
    Public Const pCONST As Single = 0.643 'p for SW-04 method
    ''' <summary>
    ''' SetUnitFactors sets these. A metric value multiplied by the factor gives the display value.
    ''' For example, 2 m with feet selected gives 2 * 3.28084 = 6.56 ft.
    ''' </summary>
    Public LF As Single ' factor to convert between displayed units and internal metric units for length
    Public VF As Single ' factor to convert between displayed units and internal metric units for velocity
    Public QF As Single ' factor to convert between displayed units and internal metric units for flow
    'These numbers need to be consistent with FlowUnitFactor definition:
    Public Const cMI40 As Integer = 8
    Public Const cMI50 As Integer = 9
    Public Const cMIColo As Integer = 10
    Public Username As String 'Used to list who made this analysis

    'Constants applicable to computations (should be constant [:-D])
    Public Const Gravity As Single = 9.806 '(m/s-2)
    'These numbers need to be consistent with LengthUnitFactor definition:
    Public Const cMeters As Integer = 0
    Public Const cCM As Integer = 1
    Public Const cMM As Integer = 2
    Public Const cFeet As Integer = 3
    Public Const cInches As Integer = 4
    Public LengthUnits As Integer
    ''' <summary>
    ''' Indices into the flow tables. FlowUnits holds the selected index and is persisted as a
    ''' number.
    ''' </summary>
    Public Const cCMS As Integer = 0
    Public Const cLPS As Integer = 1
    Public Const cDAM3HR As Integer = 2
    Public Const cMLday As Integer = 3
    Public Const cCFS As Integer = 4
    Public Const cACFTHR As Integer = 5
    Public Const cGPM As Integer = 6
    Public Const cMGD As Integer = 7
    Public FlowUnits As Integer

    '--these need to be consistent with VelUnitFactor definition : 
    Public Const cMPS As Integer = 0
    Public Const cFPS As Integer = 1
    Public VelUnits As Integer

    Public Const cCelsius As Integer = 0
    Public Const cFahrenheit As Integer = 1
    Public TemperatureUnits As Integer

    Public Const cSecond As Integer = 0
    Public Const cMinute As Integer = 1
    Public Const cHour As Integer = 2
    Public Const cDay As Integer = 3

    ''' <summary>
    ''' Set by SetTolerance. Because DynamicToleranceEnabled is the constant False, it always ends
    ''' up equal to RequiredTolerance.
    ''' </summary>
    Public DynamicTolerance As Single
    Public Const RequiredTolerance As Single = 0.00001
    Public Const DynamicToleranceEnabled As Boolean = False

    ''' <summary>
    ''' ResetCounters zeroes these call counters and DebugPrintCounters reports them.
    ''' </summary>
    Public CheckComputeGatesFree2011Counter As Integer
    Public CheckComputeGatesFreeCounter As Integer
    Public CheckComputeGatesSubmerged2011Counter As Integer
    Public CheckComputeGatesSubmergedCounter As Integer
    Public CheckFreeFlow2011Counter As Integer
    Public CheckFreeFlowCounter As Integer
    Public CheckSubmergedFlow2011Counter As Integer
    Public CheckSubmergedFlowCounter As Integer
    Public CcFreeCounter As Integer
    Public ContractionCoefficientCounter As Integer
    Public GateComputedGate2011Counter As Integer
    Public GateComputedGateCounter As Integer
    Public GateComputedGateFree2011Counter As Integer
    Public GateComputedGateFreeCounter As Integer
    Public GateFreeFlowCounter As Integer
    Public GateFreeOrificeFlowCounter As Integer
    Public GateFreeWeirCounter As Integer
    Public GateSubmergedFlow2011Counter As Integer
    Public GateSubmergedFlowCounter As Integer
    Public GateSubmergedWeir2011Counter As Integer
    Public MomentumCounter As Integer
    Public MomentumCounter2011 As Integer
    Public Solve_M_for_y2_Q_Ecorr2011Counter As Integer
    Public Solve_M_for_y2_Q_EcorrCounter As Integer
    Public Solve_M_for_y2_withQfixed2011Counter As Integer
    Public Solve_M_for_y2_withQfixedCounter As Integer
    Public QEnergyCounter As Integer
    Public WEnergyCounter As Integer

    ''' <summary>
    ''' Only indices 0 to 2 are filled, which matches type_Radial through type_Weir. Sealstr fills 0
    ''' to 3 and FlowUnitstr fills 0 to 10, so the remaining slots stay Nothing.
    ''' </summary>
    Public GateType_string(3) As String
    Public Shapestr(1) As String
    Public LengthUnitstr(5) As String
    Public LongLengthUnitstr() As String = New String(5) {}
    Public LengthUnitFactor(5) As Single
    Public FlowUnitstr(11) As String
    Public FlowAbbrev(11) As String
    Public FlowUnitFactor(11) As Single
    Public VelUnitstr(2) As String
    Public VelUnitFactor(2) As Single
    Public TemperatureUnitstr(2) As String
    ''' <summary>
    ''' Seconds per time unit, indexed by cSecond to cDay. Label_time holds the matching names.
    ''' </summary>
    Public Secs_per(4) As Long
    Public Label_time(4) As String
    Public Sealstr(4) As String

    ''' <summary>
    ''' Windows Forms and the Clipboard call in DebugPrintCounters need a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Sub Main(ByVal CmdArgs() As String)
        Dim i As Integer
        Dim f As MainForm

        For i = 0 To UBound(CmdArgs)
        Next i

        ' The tables must exist before LoadAppSettings, because it ends by indexing them through
        ' SetUnitFactors.
        DefineGlobalStrings_and_Constants()
        LoadAppSettings()
        f = New MainForm
        ' ShowDialog blocks until the main form closes. Main then returns and the program ends.
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Applies defaults first, so any setting that is missing or unreadable leaves its default in
    ''' place. It finishes by recomputing the unit factors.
    ''' </summary>
    Public Sub LoadAppSettings()
        SaveSettingsOnExit = True
        Username = "unknown"
        LengthUnits = cMeters
        FlowUnits = cCMS
        VelUnits = cMPS
        TemperatureUnits = cCelsius

        Dim AllSettings As Object
        Dim i As Integer
        ' Clears slots 1 to 10 so that only files found in storage, and still on disk, are listed.
        For i = 1 To cMIColo
            RecentFiles(i) = ""
        Next i

        Dim intSettings As Integer
        Dim key As String
        Dim value As Object
        ' j is the next free RecentFiles slot. Stored entries whose files no longer exist are
        ' skipped and the survivors are packed together. For example, if RecentFile1 exists,
        ' RecentFile2 is gone and RecentFile3 exists, the two found files fill slots 1 and 2. At
        ' most ten keys match, so j never writes past slot 10.
        Dim j As Integer = 1

        ' If nothing can be read, or the result cannot be walked by LBound/UBound, the error jumps
        ' to the shared labels and resumes at SettingsDone with the defaults intact.
        On Error GoTo NoSettings
        AllSettings = GetAllSettings("WinGate", "Startup")
        On Error GoTo 0
        On Error GoTo BadSettings
        For intSettings = LBound(AllSettings, 1) To UBound(AllSettings, 1)
            key = AllSettings(intSettings, 0)
            value = AllSettings(intSettings, 1)
            Select Case key
                Case "SaveSettingsOnExit"
                    ' Each value comes back as a string and is converted implicitly on assignment.
                    ' A value that will not convert raises an error, which jumps to BadSettings
                    ' and skips the keys that follow. Keys applied earlier keep their new values.
                    SaveSettingsOnExit = value
                Case "Username"
                    Username = value
                Case "LengthUnits"
                    LengthUnits = value
                Case "FlowUnits"
                    FlowUnits = value
                Case "VelocityUnits"
                    VelUnits = value
                Case "TemperatureUnits"
                    TemperatureUnits = value
                Case "ExportWithTabs"
                    ExportWithTabsSetting = value
                Case "RecentFile1", "RecentFile2", "RecentFile3", "RecentFile4", "RecentFile5", _
                     "RecentFile6", "RecentFile7", "RecentFile8", "RecentFile9", "RecentFile10"
                    ' A file that has been moved or deleted since the last save is dropped instead
                    ' of being shown in the recent list.
                    If Exists(value) Then
                        RecentFiles(j) = value
                        j = j + 1
                    End If
            End Select
        Next intSettings

SettingsDone:
        ' Reached on both the normal path and the error path, so LF, QF and VF always match the
        ' units in effect.
        SetUnitFactors()
        Exit Sub

' Both labels share one handler. Resume clears the pending error and continues at SettingsDone.
BadSettings:
NoSettings:
        Resume SettingsDone
    End Sub

    ''' <summary>
    ''' The SaveSettingsOnExit flag and the recent-file list are always written. The units, user
    ''' name and export option are written only when SaveAll is True.
    ''' </summary>
    Public Sub SaveAppSettings(ByVal SaveAll As Boolean)
        Dim AppName As String = "WinGate"
        Dim i As Integer
        Dim Section As String = "Startup"

        SaveSetting(AppName, Section, "SaveSettingsOnExit", CStr(SaveSettingsOnExit))
        For i = 1 To cMIColo
            ' An empty slot deletes its key, so a stale entry cannot come back on the next load.
            ' DeleteSetting raises an error when the key is absent, which Resume Next absorbs.
            If Len(RecentFiles(i)) <> 0 Then
                SaveSetting(AppName, Section, "RecentFile" & CStr(i), RecentFiles(i))
            Else
                On Error Resume Next
                DeleteSetting(AppName, Section, "RecentFile" & CStr(i))
                On Error GoTo 0
            End If
        Next i

        If SaveAll Then
            SaveSetting(AppName, Section, "Username", Username)
            SaveSetting(AppName, Section, "LengthUnits", CStr(LengthUnits))
            SaveSetting(AppName, Section, "FlowUnits", CStr(FlowUnits))
            SaveSetting(AppName, Section, "VelocityUnits", CStr(VelUnits))
            SaveSetting(AppName, Section, "TemperatureUnits", CStr(TemperatureUnits))
            SaveSetting(AppName, Section, "ExportWithTabs", CStr(ExportWithTabsSetting))
        End If
    End Sub

    Public Sub DefineGlobalStrings_and_Constants()
        ' Format gives "1.1" or "1,1" depending on the culture, and Mid takes the second
        ' character.
        DecimalDelimiter = Mid(Format(1.1, "General Number"), 2, 1)

        Shapestr(shape_Rectangle) = "Rectangle"
        Shapestr(shape_Trapezoid) = "Trapezoid"

        LengthUnitstr(cMeters) = "m"
        LengthUnitstr(cCM) = "cm"
        LengthUnitstr(cMM) = "mm"
        LengthUnitstr(cFeet) = "ft"
        LengthUnitstr(cInches) = "in"

        LongLengthUnitstr(cMeters) = "meters"
        LongLengthUnitstr(cCM) = "centimeters"
        LongLengthUnitstr(cMM) = "millimeters"
        LongLengthUnitstr(cFeet) = "feet"
        LongLengthUnitstr(cInches) = "inches"

        ' Display units per metre, for example 100 cm per metre.
        LengthUnitFactor(cMeters) = 1
        LengthUnitFactor(cCM) = 100
        LengthUnitFactor(cMM) = 1000
        LengthUnitFactor(cFeet) = 3.28084
        LengthUnitFactor(cInches) = 39.37008

        FlowUnitstr(cCMS) = "cu. m/s"
        FlowUnitstr(cLPS) = "liters/sec"
        FlowUnitstr(cDAM3HR) = "Megaliters/hr"
        FlowUnitstr(cMLday) = "Megaliters/day"
        FlowUnitstr(cCFS) = "cu. ft/s"
        FlowUnitstr(cACFTHR) = "acre-feet/hr"
        FlowUnitstr(cGPM) = "U.S. gallons per minute"
        FlowUnitstr(cMGD) = "million U.S. gallons per day"
        FlowUnitstr(cMI40) = "AZ miner's inches (40/cfs)"
        FlowUnitstr(cMI50) = "ID miner's inches (50/cfs)"
        FlowUnitstr(cMIColo) = "CO miner's inches (38.4/cfs)"

        FlowAbbrev(cCMS) = "m^3/s"
        FlowAbbrev(cLPS) = "L/s"
        FlowAbbrev(cDAM3HR) = "ML/hr"
        FlowAbbrev(cMLday) = "ML/day"
        FlowAbbrev(cCFS) = "cfs"
        FlowAbbrev(cACFTHR) = "ac-ft/hr"
        FlowAbbrev(cGPM) = "gpm"
        FlowAbbrev(cMGD) = "mgd"
        FlowAbbrev(cMI40) = "MI(40)"
        FlowAbbrev(cMI50) = "MI(50)"
        FlowAbbrev(cMIColo) = "MI(CO)"

        ' Display units per cubic metre per second. Later entries are built from earlier ones, so
        ' the order of assignment matters. For example, cMLday = 3.6 * 24 = 86.4, cACFTHR =
        ' 35.314667 * 3600 / 43560 ≈ 2.9186, cGPM ≈ 35.314667 * 7.48052 * 60 ≈ 15850.3, and cMGD ≈
        ' 15850.3 * 1440 / 1000000 ≈ 22.82.
        FlowUnitFactor(cCMS) = 1
        FlowUnitFactor(cLPS) = 1000
        FlowUnitFactor(cDAM3HR) = 3.6
        FlowUnitFactor(cMLday) = FlowUnitFactor(cDAM3HR) * 24
        FlowUnitFactor(cCFS) = 35.314667
        FlowUnitFactor(cACFTHR) = FlowUnitFactor(cCFS) * 3600 / 43560
        FlowUnitFactor(cGPM) = FlowUnitFactor(cCFS) * 7.48052 * 60
        FlowUnitFactor(cMGD) = FlowUnitFactor(cGPM) * 60 * 24 / 1000000
        FlowUnitFactor(cMI40) = FlowUnitFactor(cCFS) * 40
        FlowUnitFactor(cMI50) = FlowUnitFactor(cCFS) * 50
        FlowUnitFactor(cMIColo) = FlowUnitFactor(cCFS) * 38.4

        VelUnitstr(cMPS) = "m/s"
        VelUnitstr(cFPS) = "ft/s"
        VelUnitFactor(cMPS) = 1
        VelUnitFactor(cFPS) = 3.28084

        TemperatureUnitstr(cCelsius) = "°C"
        TemperatureUnitstr(cFahrenheit) = "°F"

        Secs_per(cSecond) = 1
        Secs_per(cMinute) = 60
        Secs_per(cHour) = 3600
        Secs_per(cDay) = 86400
        Label_time(cSecond) = "second"
        Label_time(cMinute) = "minute"
        Label_time(cHour) = "hour"
        Label_time(cDay) = "day"

        Sealstr(seal_Sharp) = "Sharp-edged"
        Sealstr(seal_HardRubberBar) = "Hard rubber bar"
        Sealstr(seal_MusicNote) = "Music note"
        ' Index 3 has no named seal constant. It holds the "varies" label.
        Sealstr(3) = "varies"

        GateType_string(type_Radial) = "Radial"
        GateType_string(type_Slide) = "Slide"
        GateType_string(type_Weir) = "Weir"
    End Sub

    ''' <summary>
    ''' Formats num and then strips trailing zeros and any trailing decimal separator. For example,
    ''' 2.5 with "0.000" gives "2.500" and then "2.5", and 3 gives "3.000" and then "3". Text
    ''' without a separator is returned unchanged, so "100" is never trimmed. The separator is
    ''' worked out locally, so this does not depend on DecimalDelimiter having been set.
    ''' </summary>
    Public Function TrimmedFormat(ByVal num As Object, ByVal fstring As String) As String
        Dim lastchar As String
        Dim decsep As String = Mid(Format(1.1, "General Number"), 2, 1)
        Dim s As String = Format(num, fstring)

        If InStr(s, decsep) <> 0 Then
            lastchar = Right(s, 1)
            ' The loop stops as soon as it removes the separator, so zeros in the integer part
            ' survive. For example, "100.0" becomes "100", not "1".
            Do While lastchar = "0" Or lastchar = decsep
                s = Left(s, Len(s) - 1)
                If lastchar = decsep Then Exit Do
                lastchar = Right(s, 1)
            Loop
            ' Covers the case where every character was stripped and nothing is left.
            If s = "" Then s = "0"
        End If
        Return s
    End Function

    ''' <summary>
    ''' Indexes the factor tables with the selected unit codes. It must be called after the tables
    ''' are filled and again whenever LengthUnits, FlowUnits or VelUnits change.
    ''' </summary>
    Private Sub SetUnitFactors()
        LF = LengthUnitFactor(LengthUnits) 'factor to convert between metric units and display units.
        QF = FlowUnitFactor(FlowUnits) 'factor to convert between metric units and display units.
        VF = VelUnitFactor(VelUnits)
    End Sub

    ''' <summary>
    ''' Converts a stored Celsius value to the display unit, for example 20 °C to 68 °F. Any other
    ''' TemperatureUnits code falls through and returns the Single default of 0.
    ''' </summary>
    Function DisplayTemperature(ByVal InputTemperatureC As Single) As Single
        If TemperatureUnits = cCelsius Then
            Return InputTemperatureC
        ElseIf TemperatureUnits = cFahrenheit Then
            Return (InputTemperatureC * 9 / 5 + 32)
        End If
    End Function

    ''' <summary>
    ''' The inverse of DisplayTemperature, for example 68 °F back to 20 °C. An unmatched unit code
    ''' returns 0.
    ''' </summary>
    Function TemperatureC(ByVal InputTemperature As Single) As Single
        If TemperatureUnits = cCelsius Then
            Return InputTemperature
        ElseIf TemperatureUnits = cFahrenheit Then
            Return ((InputTemperature - 32) * 5 / 9)
        End If
    End Function

    Public Sub NumericKey(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Selects out only those key strokes that the form user is allowed to enter.
        'The allowed key strokes are 0-9, 37 %, 38 &, 39 ', 40(), 13 carriage return
        Dim t As Boolean

        ' Marks the file as changed before testing the key, and keeps the old value in t so it can
        ' be restored when the key does not edit a number. ReceivedInput stays True even for keys
        ' that are rejected.
        t = FileNeedsSaved
        FileNeedsSaved = True
        ReceivedInput = True

        ' Digits, backspace, '.', '-', 'e' and 'E' leave the file marked as changed and are not
        ' marked handled, so the control accepts them. The 'e' and 'E' keys allow exponent
        ' notation.
        If Asc(e.KeyChar) > 47 And Asc(e.KeyChar) < 58 Then 'number key
            Exit Sub
        ElseIf Asc(e.KeyChar) = 8 Then 'backspace
            Exit Sub
        ElseIf Asc(e.KeyChar) = 46 Then 'decimal
            Exit Sub
        ElseIf Asc(e.KeyChar) = 45 Then 'minus sign
            Exit Sub
        ElseIf Asc(e.KeyChar) = 101 Then '"e" lowercase
            Exit Sub
        ElseIf Asc(e.KeyChar) = 69 Then '"E" uppercase
            Exit Sub
        Else
            FileNeedsSaved = t
        End If

        ' Codes 37 to 40 and Enter are passed through without marking the file changed. Every
        ' other key is marked handled, which stops the control from receiving it.
        If Asc(e.KeyChar) = 37 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 38 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 39 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 40 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then 'enter key
            Exit Sub
        Else : e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Dir$ returns the first matching name, or an empty string when there is none. Any error
    ''' raised by the lookup returns False instead of propagating.
    ''' </summary>
    Public Function Exists(ByVal fname As String) As Boolean
        ' Purpose: Returns True if file fname exists.
        On Error GoTo Do_Errors
        If Len(fname) = 0 Then Return False

        Return (Len(Dir$(fname)) > 0)

Do_Errors:
        Return False
    End Function

    ''' <summary>
    ''' Lets pending window messages be processed during long work on the UI thread.
    ''' </summary>
    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Scans backwards for the last "." and returns the text before it, so "report.gtw" gives
    ''' "report". A name without a dot is returned whole once i reaches 1. An empty string skips the
    ''' loop and returns Nothing.
    ''' </summary>
    Public Function NoExtensionName(ByVal filespec As String) As String
        Dim i As Integer
        For i = Len(filespec) To 1 Step -1  'Find the "." in the extension.
            If Mid$(filespec, i, 1) = "." Then
                NoExtensionName = Left$(filespec, i - 1)
                Exit For
            End If
            If i = 1 Then NoExtensionName = filespec
        Next i
    End Function

    ''' <summary>
    ''' Builds a string of n tab characters, used to indent text output.
    ''' </summary>
    Public Function Tabs(ByVal n As Integer) As String
        Return StrDup(n, vbTab)
    End Function

    Public Sub ResetCounters()
        ' Counter/variable used to check the timings / number of executes for various functions.

        CheckComputeGatesFree2011Counter = 0
        CheckComputeGatesFreeCounter = 0
        CheckComputeGatesSubmerged2011Counter = 0
        CheckComputeGatesSubmergedCounter = 0
        CheckFreeFlow2011Counter = 0
        CheckFreeFlowCounter = 0
        CheckSubmergedFlow2011Counter = 0
        CheckSubmergedFlowCounter = 0
        CcFreeCounter = 0
        ContractionCoefficientCounter = 0
        GateComputedGate2011Counter = 0
        GateComputedGateCounter = 0
        GateComputedGateFree2011Counter = 0
        GateComputedGateFreeCounter = 0
        GateFreeFlowCounter = 0
        GateFreeOrificeFlowCounter = 0
        GateFreeWeirCounter = 0
        GateSubmergedFlow2011Counter = 0
        GateSubmergedFlowCounter = 0
        GateSubmergedWeir2011Counter = 0
        MomentumCounter = 0
        MomentumCounter2011 = 0
        Solve_M_for_y2_Q_Ecorr2011Counter = 0
        Solve_M_for_y2_Q_EcorrCounter = 0
        Solve_M_for_y2_withQfixed2011Counter = 0
        Solve_M_for_y2_withQfixedCounter = 0
        QEnergyCounter = 0
        WEnergyCounter = 0
    End Sub

    ''' <summary>
    ''' Writes a labelled summary of every counter to the debug output. Passing True to
    ''' SetDataObject keeps the clipboard text available after the program exits.
    ''' </summary>
    Public Sub DebugPrintCounters(ByVal s As String)
        Dim tempstr As String = vbCrLf
        tempstr &= "========= COUNTER SUMMARY == " & s & " =======" & vbCrLf
        tempstr &= "CheckComputeGatesFree2011Counter = " & vbTab & CheckComputeGatesFree2011Counter & vbCrLf
        tempstr &= "CheckComputeGatesFreeCounter = " & vbTab & CheckComputeGatesFreeCounter & vbCrLf
        tempstr &= "CheckComputeGatesSubmerged2011Counter = " & vbTab & CheckComputeGatesSubmerged2011Counter & vbCrLf
        tempstr &= "CheckComputeGatesSubmergedCounter = " & vbTab & CheckComputeGatesSubmergedCounter & vbCrLf
        tempstr &= "CheckFreeFlow2011Counter = " & vbTab & CheckFreeFlow2011Counter & vbCrLf
        tempstr &= "CheckFreeFlowCounter = " & vbTab & CheckFreeFlowCounter & vbCrLf
        tempstr &= "CheckSubmergedFlow2011Counter = " & vbTab & CheckSubmergedFlow2011Counter & vbCrLf
        tempstr &= "CheckSubmergedFlowCounter = " & vbTab & CheckSubmergedFlowCounter & vbCrLf
        tempstr &= "CcFreeCounter = " & vbTab & CcFreeCounter & vbCrLf
        tempstr &= "ContractionCoefficientCounter = " & vbTab & ContractionCoefficientCounter & vbCrLf
        tempstr &= "GateComputedGate2011Counter = " & vbTab & GateComputedGate2011Counter & vbCrLf
        tempstr &= "GateComputedGateCounter = " & vbTab & GateComputedGateCounter & vbCrLf
        tempstr &= "GateComputedGateFree2011Counter = " & vbTab & GateComputedGateFree2011Counter & vbCrLf
        tempstr &= "GateComputedGateFreeCounter = " & vbTab & GateComputedGateFreeCounter & vbCrLf
        tempstr &= "GateFreeFlowCounter = " & vbTab & GateFreeFlowCounter & vbCrLf
        tempstr &= "GateFreeOrificeFlowCounter = " & vbTab & GateFreeOrificeFlowCounter & vbCrLf
        tempstr &= "GateFreeWeirCounter = " & vbTab & GateFreeWeirCounter & vbCrLf
        tempstr &= "GateSubmergedFlow2011Counter = " & vbTab & GateSubmergedFlow2011Counter & vbCrLf
        tempstr &= "GateSubmergedFlowCounter = " & vbTab & GateSubmergedFlowCounter & vbCrLf
        tempstr &= "GateSubmergedWeir2011Counter = " & vbTab & GateSubmergedWeir2011Counter & vbCrLf
        tempstr &= "MomentumCounter = " & vbTab & MomentumCounter & vbCrLf
        tempstr &= "MomentumCounter2011 = " & vbTab & MomentumCounter2011 & vbCrLf
        tempstr &= "Solve_M_for_y2_Q_Ecorr2011Counter = " & vbTab & Solve_M_for_y2_Q_Ecorr2011Counter & vbCrLf
        tempstr &= "Solve_M_for_y2_Q_EcorrCounter = " & vbTab & Solve_M_for_y2_Q_EcorrCounter & vbCrLf
        tempstr &= "Solve_M_for_y2_withQfixed2011Counter = " & vbTab & Solve_M_for_y2_withQfixed2011Counter & vbCrLf
        tempstr &= "Solve_M_for_y2_withQfixedCounter = " & vbTab & Solve_M_for_y2_withQfixedCounter & vbCrLf
        tempstr &= "QEnergyCounter = " & vbTab & QEnergyCounter & vbCrLf
        tempstr &= "WEnergyCounter = " & vbTab & WEnergyCounter & vbCrLf
        Debug.Print(tempstr)
        'put the current clipboard info in the system clipboard.
        Clipboard.SetDataObject(tempstr, True)
    End Sub

    ''' <summary>
    ''' Because DynamicToleranceEnabled is the constant False, this always sets DynamicTolerance to
    ''' RequiredTolerance (0.00001). The 0.1 branch runs only if that constant changes.
    ''' </summary>
    Public Sub SetTolerance()
        If DynamicToleranceEnabled Then
            DynamicTolerance = 0.1
        Else
            DynamicTolerance = RequiredTolerance
        End If
    End Sub

End Module
