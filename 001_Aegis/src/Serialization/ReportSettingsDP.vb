Namespace Serialization
Partial Public Class ReportSettingsDP

 Public Property RemoteDrillingSettings As RemoteDrillingSettingsDP
 Public Property ExplosiveIconSettings As IconMappingSettingsDP

 Public Sub New()
 End Sub

 Public Sub New(item As ReportSettings)
  RemoteDrillingSettings = RemoteDrillingSettingsDP.GetDataPackage(item.RemoteDrillingSettings)
  ExplosiveIconSettings = IconMappingSettingsDP.GetDataPackage(item.ExplosiveIconSettings)
 End Sub

 ' DataPackage Synchronization Functions
 '  Used to convert full objects to serializable data packages (at save time) and back (at load time)
 '  The default implementation has pass-through behavior.  
 '  Any classes that do not want to serialize *all* of their properties should overshadow this with 
 '  their own functions, and create new 
 Public Shared Function GetDataPackage(item As ReportSettings) As ReportSettingsDP
  Return New ReportSettingsDP(item)
 End Function
 Public Shared Function LoadFromDataPackage(dp As ReportSettingsDP) As ReportSettings
  ' A missing package gives Nothing for the whole report settings.
  If dp Is Nothing Then Return Nothing

  ' Each section loads independently. A missing section comes back as Nothing, because both nested
  ' loaders return Nothing for Nothing input.
  Return New ReportSettings With {
   .RemoteDrillingSettings = RemoteDrillingSettingsDP.LoadFromDataPackage(dp.RemoteDrillingSettings),
   .ExplosiveIconSettings = IconMappingSettingsDP.LoadFromDataPackage(dp.ExplosiveIconSettings)
  }
 End Function

 ' This is so that the serialization module knows what type names this DP should be associated with
 Public Shared Function GetAcceptableTypeNames() As String()
  ' Changing this name would stop the package being associated with data recorded under it.
  Return {"IREDES.ReportSettings"}
 End Function
End Class
End Namespace
