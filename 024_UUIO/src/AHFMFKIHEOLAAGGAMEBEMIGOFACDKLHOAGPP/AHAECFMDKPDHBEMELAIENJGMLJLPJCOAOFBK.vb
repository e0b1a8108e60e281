' Declares a marker attribute with no members; it may appear at most once on a class or structure
' and is not inherited by derived types.
Namespace AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP
    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=False, AllowMultiple:=False)>
    Friend NotInheritable Class AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK
        Inherits Attribute

    End Class
End Namespace
