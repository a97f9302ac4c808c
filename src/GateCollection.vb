''' <summary>
''' Holds the radial gates of a check structure in an ordered list, and ties each added or inserted
''' gate to its parent check through MyCheck. Insert and Remove check the index and show a message
''' box rather than throwing. Copy overwrites one stored gate's settings with another's.
''' </summary>
Public Class GateCollection
    Inherits CollectionBase

    Public Sub Add(ByVal NewGate As RadialGateClass, ByVal ParentCheck As CheckStructureClass)
        List.Add(NewGate)
        NewGate.MyCheck = ParentCheck

    End Sub
    Public Sub Insert(ByVal index As Integer, ByVal NewGate As RadialGateClass, ByVal ParentCheck As CheckStructureClass)
        ' An index equal to Count is accepted and appends; with 3 gates, index 3 adds a fourth.
        If index > Count Or index < 0 Then
            MsgBox("Index not valid.")
        Else
            List.Insert(index, NewGate)
            NewGate.MyCheck = ParentCheck
        End If

    End Sub
    Public Sub Remove(ByVal index As Integer)
        If index > Count - 1 Or index < 0 Then
            MsgBox("Index not valid.")
        Else

            List.RemoveAt(index)
        End If

    End Sub
    Public Sub Copy(ByVal CopyFromIndex As Integer, ByVal CopyToIndex As Integer)
        Dim Gate1 As RadialGateClass
        Dim Gate2 As RadialGateClass

        ' Both indices must already hold gates; the target keeps its own object and only its
        ' fields are overwritten.
        Gate1 = CType(List.Item(CopyFromIndex), RadialGateClass)
        Gate2 = CType(List.Item(CopyToIndex), RadialGateClass)

        Gate2.MyCheck = Gate1.MyCheck
        Gate2.GateType = Gate1.GateType
        Gate2.Arc = Gate1.Arc
        Gate2.GateWidth = Gate1.GateWidth
        Gate2.H1 = Gate1.H1
        Gate2.LeftPierWidth = Gate1.LeftPierWidth
        Gate2.Radius = Gate1.Radius
        Gate2.RightPierWidth = Gate1.RightPierWidth
        Gate2.SealType = Gate1.SealType
        Gate2.TrunnionHeight = Gate1.TrunnionHeight
        Gate2.Cca = Gate1.Cca
        Gate2.Ccb = Gate1.Ccb
        Gate2.GateOpening = Gate1.GateOpening
        Gate2.p1 = Gate1.p1
        Gate2.y3 = Gate1.y3
        Gate2.SetQ = Gate1.SetQ


    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As RadialGateClass
        Get
            ' Out-of-range indices reach the end of Get without a Return, so the caller receives
            ' Nothing.
            If index > Count - 1 Or index < 0 Then
            Else

                Return (CType(List.Item(index), RadialGateClass))
            End If


        End Get

    End Property


End Class
