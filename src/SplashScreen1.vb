' Shows the program's title once at start and closes itself when closetimer ticks.
Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ApplicationTitle.Text = My.Application.Info.Title
    End Sub

    Private Sub closetimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closetimer.Tick
        closetimer.Stop()
        Me.Close()
    End Sub
End Class
