Imports System.Drawing.Printing

Public Class StartTests
    ''' <summary>Runs RGate's start-up as Sub Main does, then makes a MainForm.</summary>
    Friend Shared Function NewMainForm() As MainForm
        DefineGlobalStrings_and_Constants()
        LoadAppSettings()
        Dim f As New MainForm
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub FileNewGivesOneRadialGateAndShowsTheTabs()
        Dim f As MainForm = NewMainForm()
        Try
            Assert.Equal(3.28084!, LengthUnitFactor(cFeet))
            Assert.False(f.TabControl1.Visible)
            f.MenuNew.PerformClick()
            Assert.True(f.TabControl1.Visible)
            Assert.Equal(6, f.TabControl1.TabPages.Count)
            Assert.Equal(1, ThisCheck.Gates.Count)
            Assert.Equal(type_Radial, ThisCheck.Gates(0).GateType)
        Finally
            FileNeedsSaved = False
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TextPrintGoesOnToFurtherPages()
        Dim doc As New TextPrint(StrDup(200, "x"c) & vbCrLf & Join(Enumerable.Repeat("line", 300).ToArray(), vbCrLf))
        Dim preview As New PreviewPrintController
        doc.PrintController = preview
        doc.Print()
        Dim pages As Integer = preview.GetPreviewPageInfo().Length
        Assert.True(pages > 1)
        doc.Print()
        Assert.Equal(pages, preview.GetPreviewPageInfo().Length)
    End Sub
End Class
