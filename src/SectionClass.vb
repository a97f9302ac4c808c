''' <summary>
''' Computes open-channel cross-section geometry for a rectangular or trapezoidal shape from its
''' bottom width, depth and side slope. Each read-only property picks its formula from Shape, and
''' any other shape value gives 0.
''' </summary>
Public Class SectionClass

    Private cShape As Integer
    Public BottomWidth As Single
    Private cZslope As Single
    Public MaxDepth As Single
    Public Depth As Single
    Public MatchWidthFlag As Boolean

    Public Property Shape() As Integer
        Get
            Return cShape
        End Get
        Set(ByVal Value As Integer)
            cShape = Value
        End Set
    End Property

    ''' <summary>
    ''' The slope is stored whatever the shape, but reads as 0 unless the shape is trapezoidal, so
    ''' the stored value is kept when the shape changes.
    ''' </summary>
    Public Property Z() As Single
        Get
            If cShape = shape_Trapezoid Then
                Return cZslope
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Single)
            cZslope = Value
        End Set
    End Property

    Public ReadOnly Property FlowArea() As Single
        Get
            Select Case cShape
                Case shape_Rectangle
                    Return BottomWidth * Depth
                Case shape_Trapezoid
                    ' Example: a width of 4, Z of 2 and depth of 1 give (4+2)*1 = 6.
                    Return (BottomWidth + Z * Depth) * Depth
            End Select
            Return 0
        End Get
    End Property

    Public ReadOnly Property WettedPerimeter() As Single
        Get
            Select Case cShape
                Case shape_Rectangle
                    Return BottomWidth + 2 * Depth
                Case shape_Trapezoid
                    ' Each sloped side is Depth*sqrt(1+Z²) long, so a Z of 0 reduces this to the
                    ' rectangle formula.
                    Return BottomWidth + 2 * Depth * Math.Sqrt(1 + Z ^ 2)
            End Select
            Return 0
        End Get
    End Property

    Public ReadOnly Property TopWidth() As Single
        Get
            Select Case cShape
                Case shape_Rectangle
                    Return BottomWidth
                Case shape_Trapezoid
                    ' Z is the horizontal run per unit of depth on each side, so the top widens by
                    ' Depth*Z twice.
                    Return BottomWidth + 2 * Depth * Z
            End Select
            Return 0
        End Get
    End Property

End Class
