' Builds a license key from six flags while holding the provider's SecondaryLock, and refreshes
' license state first.
Namespace App.Licensing
Friend Class SynchronizedInvoker

	Public Shared Function ExecuteSynchronized( _
	 ByVal firstFlag As Boolean, ByVal secondFlag As Boolean, _
	 ByVal thirdFlag As Boolean, ByVal fourthFlag As Boolean, _
	 ByVal fifthFlag As Boolean, ByVal sixthFlag As Boolean) As String
        ' Both calls run under one lock hold, so no other SecondaryLock holder can run between the
        ' refresh and the build.
        SyncLock (Global.Licensing.ProtectedLicenseProvider.SecondaryLock)
            Global.Licensing.ProtectedLicenseProvider.RefreshLicenseState(False)

            ' The argument order differs from this method's: secondFlag is passed fourth.
            Return Global.Licensing.ProtectedLicenseProvider.BuildKeyForMode(firstFlag, thirdFlag, fourthFlag, secondFlag, fifthFlag, sixthFlag)
        End SyncLock
    End Function

End Class
End Namespace
