''' <summary>
''' Event data carrying two Boolean flags, SaveProject and IsDifferentDongle, which the constructor
''' sets and handlers can still overwrite.
''' </summary>
Public Class DongleDisableAegisEventArgs
    Inherits EventArgs

    Public Property SaveProject As Boolean
    Public Property IsDifferentDongle As Boolean

    Public Sub New(saveProject As Boolean, isDifferentDongle As Boolean)
        Me.SaveProject = saveProject
        Me.IsDifferentDongle = isDifferentDongle
    End Sub

End Class
