' Maps a world coordinate system onto a PictureBox and draws lines, rays, Bezier curves, arcs,
' ellipses and text there with GDI+. Callers set picbox, then xMin, yMin, ScaleWidth and
' ScaleHeight, before any drawing call, because every drawing method converts world points through
' X and Y, which read all of these. All drawing goes to one cached Graphics from myGraph, which
' Dispose releases.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Public Class CanvasClass
    Private cXMin As Single
    Private cYMin As Single
    Private cScaleWidth As Single
    Private cScaleHeight As Single
    Private cpicbox As PictureBox
    Private cGraph As Graphics

    Public Property picbox() As PictureBox
        Get
            Return cpicbox
        End Get
        Set(ByVal Value As PictureBox)
            cpicbox = Value
        End Set
    End Property

    ''' <summary>
    ''' The Graphics is made from the picture box on first use and kept until Dispose.
    ''' </summary>
    Private ReadOnly Property myGraph() As Graphics
        Get
            If cGraph Is Nothing Then cGraph = cpicbox.CreateGraphics()
            Return cGraph
        End Get
    End Property

    Public Property xMin() As Single
        Get
            Return cXMin
        End Get
        Set(ByVal Value As Single)
            cXMin = Value
        End Set
    End Property

    Public Property yMin() As Single
        Get
            Return cYMin
        End Get
        Set(ByVal Value As Single)
            cYMin = Value
        End Set
    End Property

    Public Property ScaleWidth() As Single
        Get
            Return cScaleWidth
        End Get
        Set(ByVal Value As Single)
            cScaleWidth = Value
        End Set
    End Property

    Public Property ScaleHeight() As Single
        Get
            Return cScaleHeight
        End Get
        Set(ByVal Value As Single)
            cScaleHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Pixels per world unit across the box. The last pixel column is Width - 1, so the world range
    ''' xMin to xMin + ScaleWidth spans exactly 0 to Width - 1. For example, Width 101 and
    ''' ScaleWidth 10 give 10.
    ''' </summary>
    Public ReadOnly Property XScale() As Single
        Get
            Return (cpicbox.Width - 1) / cScaleWidth
        End Get
    End Property

    Public ReadOnly Property YScale() As Single
        Get
            Return (cpicbox.Height - 1) / cScaleHeight
        End Get
    End Property

    ''' <summary>
    ''' Converts a world x to a pixel column. With xMin 0 and XScale 10, world x 5 becomes pixel 50.
    ''' </summary>
    Private ReadOnly Property X(ByVal xx As Single) As Single
        Get
            Return (xx - cXMin) * XScale
        End Get
    End Property

    ''' <summary>
    ''' Converts a world y to a pixel row, flipped so larger y is higher on screen. With Height 101,
    ''' yMin 0 and YScale 10, world y 0 becomes row 100 (the bottom) and world y 10 becomes row 0.
    ''' </summary>
    Private ReadOnly Property Y(ByVal yy As Single) As Single
        Get
            Return (cpicbox.Height - 1) - (yy - cYMin) * YScale
        End Get
    End Property

    Public Sub DrawLine(ByVal myPen As Pen, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        myGraph.DrawLine(myPen, Me.X(x1), Me.Y(y1), Me.X(x2), Me.Y(y2))
    End Sub

    Public Sub DrawBezier(ByVal myPen As Pen, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal x3 As Single, ByVal y3 As Single, ByVal x4 As Single, ByVal y4 As Single)
        myGraph.DrawBezier(myPen, Me.X(x1), Me.Y(y1), Me.X(x2), Me.Y(y2), Me.X(x3), Me.Y(y3), Me.X(x4), Me.Y(y4))
    End Sub

    ''' <summary>
    ''' The angle is in degrees. At 0 the end point is distance below the start in world y, and at
    ''' 90 it is distance to the left. For example, starting at (0,0) with angle 90 and distance 2
    ''' ends at (-2,0).
    ''' </summary>
    Public Sub DrawRay(ByVal myPen As Pen, ByVal x1 As Single, ByVal y1 As Single, ByVal angle As Single, ByVal distance As Single)
        Dim x2 As Single = x1 - distance * Math.Sin(angle * Math.PI / 180)
        Dim y2 As Single = y1 - distance * Math.Cos(angle * Math.PI / 180)
        myGraph.DrawLine(myPen, Me.X(x1), Me.Y(y1), Me.X(x2), Me.Y(y2))
    End Sub

    Public Sub DrawArc(ByVal myPen As Pen, ByVal xCenter As Single, ByVal yCenter As Single, ByVal xRadius As Single, ByVal YRadius As Single, ByVal startAngle As Single, ByVal sweepAngle As Single)
        ' GDI+ wants the bounding box's top-left corner. Because y is flipped, that corner is the
        ' center minus xRadius in x and plus YRadius in y. The box size is the diameter times the
        ' scale.
        Dim x0 As Single = xCenter - xRadius
        Dim y0 As Single = yCenter + YRadius
        ' GDI+ takes startAngle and sweepAngle in screen space, measured clockwise from the
        ' positive x axis. The world y flip does not change them.
        myGraph.DrawArc(myPen, Me.X(x0), Me.Y(y0), 2 * xRadius * XScale, 2 * YRadius * YScale, startAngle, sweepAngle)
    End Sub

    Public Sub DrawEllipse(ByVal myPen As Pen, ByVal xCenter As Single, ByVal yCenter As Single, ByVal xRadius As Single, ByVal YRadius As Single)
        Dim x0 As Single = xCenter - xRadius
        Dim y0 As Single = yCenter + YRadius
        myGraph.DrawEllipse(myPen, Me.X(x0), Me.Y(y0), 2 * xRadius * XScale, 2 * YRadius * YScale)
    End Sub

    Public Sub FillEllipse(ByVal myBrush As Brush, ByVal xCenter As Single, ByVal yCenter As Single, ByVal xRadius As Single, ByVal YRadius As Single)
        Dim x0 As Single = xCenter - xRadius
        Dim y0 As Single = yCenter + YRadius
        myGraph.FillEllipse(myBrush, Me.X(x0), Me.Y(y0), 2 * xRadius * XScale, 2 * YRadius * YScale)
    End Sub

    Public Sub DrawTextFormatted(ByVal txt As String, ByVal myFont As Drawing.Font, ByVal myColor As Color, ByVal x1 As Single, ByVal y1 As Single, ByVal sf As StringFormat)
        ' A brush is made for this color on each call and disposed right after drawing. The world
        ' point (x1, y1) is where the text's layout origin lands.
        Dim myBrush As New SolidBrush(myColor)
        myGraph.DrawString(txt, myFont, myBrush, Me.X(x1), Me.Y(y1), sf)
        myBrush.Dispose()
    End Sub

    Public Sub DrawText(ByVal txt As String, ByVal myFont As Drawing.Font, ByVal myColor As Color, ByVal x1 As Single, ByVal y1 As Single)
        Dim myBrush As New SolidBrush(myColor)
        myGraph.DrawString(txt, myFont, myBrush, Me.X(x1), Me.Y(y1))
        myBrush.Dispose()
    End Sub

    Public Sub Clear()
        ' This erases the whole box to white, whatever the world scale is.
        myGraph.Clear(Color.White)
    End Sub

    ''' <summary>
    ''' This releases the cached Graphics. Call it once drawing on this canvas is finished.
    ''' </summary>
    Public Sub Dispose()
        myGraph.Dispose()
    End Sub


End Class
