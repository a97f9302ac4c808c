Imports System.Drawing.Printing

Public Class StartTests
    <Fact>
    Public Sub FileNewGivesOneRadialGateAndShowsTheTabs()
        Dim f As MainForm = NewMainForm()
        Try
            ' The test expects a length factor of 3.28084 for feet before any structure exists.
            Assert.Equal(3.28084!, LengthUnitFactor(cFeet))
            ' The tabs stay hidden until File > New is clicked, and the click alone must show
            ' them.
            Assert.False(f.TabControl1.Visible)
            f.MenuNew.PerformClick()
            Assert.True(f.TabControl1.Visible)
            Assert.Equal(6, f.TabControl1.TabPages.Count)
            Assert.Equal(1, ThisCheck.Gates.Count)
            Assert.Equal(type_Radial, ThisCheck.Gates(0).GateType)
        Finally
            ' Done clears FileNeedsSaved before closing, so the close never stops to ask about
            ' saving.
            Done(f)
        End Try
    End Sub

    <Fact>
    Public Sub TextPrintGoesOnToFurtherPages()
        ' The text is one 200-character line followed by 300 short lines, which is more than fits
        ' on one page.
        Dim doc As New TextPrint(StrDup(200, "x"c) & vbCrLf & Join(Enumerable.Repeat("line", 300).ToArray(), vbCrLf))
        Dim preview As New PreviewPrintController
        doc.PrintController = preview
        doc.Print()
        Dim pages As Integer = preview.GetPreviewPageInfo().Length
        Assert.True(pages > 1)
        ' Printing again with the same controller must give the same page count, so each run has
        ' to start again from the first line.
        doc.Print()
        Assert.Equal(pages, preview.GetPreviewPageInfo().Length)
    End Sub
End Class
