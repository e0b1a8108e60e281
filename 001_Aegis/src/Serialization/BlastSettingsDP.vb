Namespace Serialization
Public Class BlastSettingsDP
 Sub New()
  MyBase.New()
 End Sub


 ''' <summary>
 ''' Unsigned 32-bit, so the range is 0 to 4294967295.
 ''' </summary>
 Public Property LockedValue As UInt32

 ' This is so that the serialization module knows what type names this DP should be associated with
 ' All classes under a given DataPackages namespace will automatically get added since that is their default behavior prior to packaging.
 ' Having this function here is for additional flexibility in supporting explicitly excluded and included types.
 Public Shared Function GetAcceptableTypeNames() As String()
  ' This name is qualified by an identifier rather than by IREDES. It must stay exactly as written
  ' to keep the association.
  Return {"A54A00B2-7A07-4022-8B80-48BBE2EE327D.BlastSettings"}
 End Function
End Class
End Namespace
