' Declares an attribute with no members that can be applied once per class or structure and is not
' inherited.
Namespace TypeMarkerAttributes
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct,
AllowMultiple:=False,
Inherited:=False)> _
Friend NotInheritable Class SingleUseTypeAttribute
    Inherits System.Attribute
End Class

End Namespace
