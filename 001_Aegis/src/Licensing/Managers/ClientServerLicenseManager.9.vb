' Declares the check-in failure delegate and an Async Sub handler that reruns the license check
' timer routine, passing Nothing as its arguments.
Namespace Licensing.Managers
    Partial Public Class ClientServerLicenseManager

        Public Delegate Sub CheckInFailedEventHandler(ByVal sender As Object, ByVal e As CheckInFailedEventArgs)

        Private Async Sub CheckInUnusedLicenses(ByVal sender As System.Object, ByVal e As System.EventArgs)

            Await Me.LicenseCheckTimerOnElapsed(sender, Nothing)

        End Sub

    End Class
End Namespace
