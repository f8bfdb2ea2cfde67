''' <summary>
''' Splash form that shows the application's assembly version on load and starts Timer1 at 5000 ms;
''' the first tick closes the form.
''' </summary>
Public Class mdiSplashScreen

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub

    Private Sub mdiSplashScreen_Load( _
       ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles MyBase.Load

        Me.Label2.Text = String.Format("Version {0}", _
          My.Application.Info.Version.ToString)

        Timer1.Interval = 5000
        Timer1.Enabled = True
    End Sub
End Class
