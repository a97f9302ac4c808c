Imports System.ComponentModel
Imports System.Reflection

''' <summary>Starts the program's window as RGate's Sub Main does and reaches its private handlers.</summary>
Friend Module TestSupport
    Private TheForm As MainForm

    ''' <summary>The program's one main window, made once as Sub Main makes it.</summary>
    Friend Function NewMainForm() As MainForm
        If TheForm Is Nothing Then
            DefineGlobalStrings_and_Constants()
            LoadAppSettings()
            TheForm = New MainForm
            TheForm.Show()
        End If
        Return TheForm
    End Function

    ''' <summary>The main window with File > New done.</summary>
    Friend Function NewStructure() As MainForm
        Dim f As MainForm = NewMainForm()
        FileNeedsSaved = False
        f.MenuNew.PerformClick()
        Return f
    End Function

    ''' <summary>A structure of three gates, each sized differently.</summary>
    Friend Function ThreeGates() As MainForm
        Dim f As MainForm = NewStructure()
        CallPrivate(f, "AddGate", 2, 1)
        For i As Integer = 0 To 2
            With ThisCheck.Gates(i)
                .GateWidth = 4 + i
                .GateOpening = 0.5! + i / 10
                .SetQ = 10 + i
                .p1 = 0.2! * i
                .Arc = 50 + i
                .SealType = i
            End With
        Next
        ThisCheck.UpstreamSection.MaxDepth = 12
        ThisCheck.DownstreamSection.MaxDepth = 10
        Return f
    End Function

    ''' <summary>File > Close without saving.</summary>
    Friend Sub Done(ByVal f As MainForm)
        FileNeedsSaved = False
        f.MenuClose.PerformClick()
    End Sub

    Friend Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Try
            Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Runs work while each dialog it shows is answered, by default by closing it.</summary>
    Friend Sub Answered(ByVal work As Action, Optional ByVal answer As Action(Of Form) = Nothing)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If TypeOf box Is MainForm Or Not box.Visible Then Continue For
                                   If answer Is Nothing Then box.Close() Else answer(box)
                               Next
                           End Sub
        t.Start()
        Try
            work()
        Finally
            t.Dispose()
        End Try
    End Sub

    ''' <summary>Types text into a box and leaves it; returns whether its Validating handlers refused it.</summary>
    Friend Function Refused(ByVal box As TextBox, ByVal text As String) As Boolean
        Dim e As New CancelEventArgs
        box.Text = text
        Answered(Sub() CallPrivate(box, "OnValidating", e))
        Return e.Cancel
    End Function

    ''' <summary>Answers the units dialog with feet and cubic feet per second.</summary>
    Friend Sub FeetAndCfs(ByVal dialog As Form)
        With CType(dialog, UnitsForm)
            .ListBox_LengthUnits.SelectedIndex = cFeet
            .ListBox_FlowUnits.SelectedIndex = cCFS
            .Button_OK.PerformClick()
        End With
    End Sub

    Friend Function AllControls(ByVal box As Form) As List(Of Control)
        Dim all As New List(Of Control)
        Dim pending As New Queue(Of Control)({box})
        Do While pending.Count > 0
            For Each c As Control In pending.Dequeue().Controls
                all.Add(c)
                pending.Enqueue(c)
            Next
        Loop
        Return all
    End Function

    ''' <summary>Answers an input box: types the reply and presses OK.</summary>
    Friend Function Reply(ByVal text As String) As Action(Of Form)
        Return Sub(box)
                   Dim all As List(Of Control) = AllControls(box)
                   all.OfType(Of TextBox)().First().Text = text
                   all.OfType(Of Button)().First(Function(b) b.Text.Contains("OK")).PerformClick()
               End Sub
    End Function

    ''' <summary>Answers the file dialogs with these names and closes any other box.</summary>
    Friend Function FilesChosen(ByVal openName As String, ByVal saveName As String) As Action(Of Form)
        Return Sub(box)
                   Dim all As List(Of Control) = AllControls(box)
                   Dim button As Button = all.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Open" Or b.Text = "Save")
                   If button Is Nothing Then
                       box.Close()
                       Return
                   End If
                   all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = If(button.Text = "Open", openName, saveName)
                   button.PerformClick()
               End Sub
    End Function

    Friend Sub Metric()
        LengthUnits = cMeters
        FlowUnits = cCMS
        LF = 1
        QF = 1
    End Sub
End Module
