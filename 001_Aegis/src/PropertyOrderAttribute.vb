''' <summary>
''' The place of a property among the others of its row or object where it is listed (lower first);
''' the timing grid's rows mark their settings with it.
''' </summary>
<AttributeUsage(AttributeTargets.Property, AllowMultiple:=False)>
Public NotInheritable Class PropertyOrderAttribute
    Inherits Attribute

    Public Sub New(order As Integer)
        Me.Order = order
    End Sub

    Public ReadOnly Property Order As Integer

End Class
