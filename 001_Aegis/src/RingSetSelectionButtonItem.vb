' Selection button for ring sets that labels each set with its ID.
Imports CalteNor

Public Class RingSetSelectionButtonItem : Inherits ItemSelectionButtonItem(Of RingSet)


    Protected Overrides Function ItemName(item As RingSet) As String


        ' A missing ring set gets an empty label instead of raising an error.
        If item Is Nothing Then
            Return ""
        End If

        Return item.ID


    End Function
End Class
