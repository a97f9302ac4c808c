Imports System.Drawing.Printing

''' <summary>
''' Prints Text in Font within the page margins, line after line, going on to further pages while
''' lines remain. Each print run starts again from the first line.
''' </summary>
Public Class TextPrint
    Inherits PrintDocument

    Private cText As String
    Private cFont As Font = New Font(FontFamily.GenericMonospace, 8)
    Private NextLine As Integer

    Public Sub New(ByVal InitialText As String)
        MyBase.New()
        cText = InitialText
    End Sub

    Public Property Text() As String
        Get
            Return cText
        End Get
        Set(ByVal value As String)
            cText = value
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return cFont
        End Get
        Set(ByVal value As Font)
            cFont = value
        End Set
    End Property

    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        NextLine = 0
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        Dim Lines() As String = Split(Replace(cText, vbCrLf, vbLf), vbLf)
        Dim LineHeight As Single = cFont.GetHeight(e.Graphics)
        Dim y As Single = e.MarginBounds.Top

        Do While NextLine < Lines.Length And y + LineHeight <= e.MarginBounds.Bottom
            e.Graphics.DrawString(Lines(NextLine), cFont, Brushes.Black, e.MarginBounds.Left, y)
            y += LineHeight
            NextLine += 1
        Loop
        e.HasMorePages = NextLine < Lines.Length
    End Sub
End Class
