Public Class DongleDisableAegisEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Both flags default to False unless the raiser sets them.
    ''' </summary>
    Public Property SaveProject As Boolean
    Public Property IsDifferentDongle As Boolean

End Class
