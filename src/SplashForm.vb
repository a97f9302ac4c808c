Public Class SplashForm

    Private Sub SplashForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LabelVersion.Text = "Version 0.28 (03/27/2013)"

        'Setup for Automatic closing of the Splash Screen
        Timer1.Interval = 20
    End Sub

    Private Sub ButtonCloseSplash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCloseSplash.Click
        Close()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        Dim LabURL As String

        LabURL = "http://www.hydraulics-lab.example/"

        System.Diagnostics.Process.Start(LabURL)
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim ResearchURL As String

        ResearchURL = "http://www.research-station.example/main/site_main.htm"

        System.Diagnostics.Process.Start(ResearchURL)

    End Sub

    ''' <summary>
    ''' KeyPreview is on, so any key closes the form, even while the Close button has focus.
    ''' </summary>
    Private Sub SplashForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'If the user clicks a key, then close the Splash Screen
        Close()
    End Sub

    ''' <summary>
    ''' Only clicks on the bare form surface land here. Clicks on the labels go to the labels and do
    ''' not close it.
    ''' </summary>
    Private Sub SplashForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        'If the user clicks anywhere on the form, close the splash screen
        Close()
    End Sub

    ''' <summary>
    ''' Runs every 20 ms and only acts once the program sets SplashFormAutoClose. Clearing the flag
    ''' before closing means a later instance of this form shown as an About box stays open.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Check if we are supposed to automatically close the Splash Screen
        If SplashFormAutoClose Then
            'If it is time to close the Splash Screen, then do so.
            SplashFormAutoClose = False

            Close()
        End If
    End Sub

End Class
