''' <summary>
''' Wraps a primer so the combo editor can show and compare it. ToString gives the primer's name and
''' DatabaseID gives its PrimerID as text, each falling back to an empty string without a primer.
''' Equals requires the same runtime type and treats two missing primers as equal. Otherwise both
''' Primer.Equals and matching PrimerID values are needed.
''' </summary>
Public Class PrimerComboCellEditorPrimerFacade

    Public ReadOnly Property Primer As UUBase.Common.Core.Primer

    Public Sub New(ByVal primer As UUBase.Common.Core.Primer)
        _Primer = primer
    End Sub
    Public ReadOnly Property DatabaseID As String
        Get
            Return If(Primer?.PrimerID.ToString, String.Empty)
        End Get
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean
        If Me Is obj Then Return True
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then Return False
        Dim other = CType(obj, PrimerComboCellEditorPrimerFacade)
        If Primer Is Nothing AndAlso other.Primer Is Nothing Then Return True
        If Primer Is Nothing OrElse other.Primer Is Nothing Then Return False
        Return Primer.Equals(other.Primer) AndAlso Primer.PrimerID = other.Primer.PrimerID
    End Function

    Public Overrides Function ToString() As String
        Return If(Primer?.Name, String.Empty)
    End Function

End Class
