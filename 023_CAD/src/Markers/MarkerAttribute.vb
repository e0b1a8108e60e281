' Attribute with no members; at most one per class or structure, not inherited.
Namespace Markers
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, AllowMultiple:=False, Inherited:=False)> _
Friend NotInheritable Class MarkerAttribute
    Inherits Attribute
End Class
End Namespace
