' Selection button for ring entities that labels each ring with its Id.
Imports CalteNor

Public Class RingSelectionButtonItem : Inherits ItemSelectionButtonItem(Of RingEntity)

    Protected Overrides Function ItemName(item As RingEntity) As String


        ' A missing ring gets an empty label instead of raising an error.
        If item Is Nothing Then
            Return ""
        End If

        Return item.Id

    End Function

End Class
