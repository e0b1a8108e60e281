Imports UUBase.Serialization

Namespace Serialization
Partial Public Class IconMappingSettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As IconMappingSettings)
            If p Is Nothing Then Return
            DefaultIcon = SVGStampDP.GetDataPackage(p.DefaultIconMapping.Icon)
            EmptyIcon = SVGStampDP.GetDataPackage(p.EmptyIconMapping.Icon)
            IconMappings = New List(Of SVGIconMappingDP)
            For Each m In p.IconMappings
                IconMappings.Add(SVGIconMappingDP.GetDataPackage(m))
            Next
        End Sub

 Public Property IconMappings As List(Of SVGIconMappingDP)
 Public Property DefaultIcon As SVGStampDP
 Public Property EmptyIcon As SVGStampDP

 ' DataPackage Synchronization Functions
 '  Used to convert full objects to serializable data packages (at save time) and back (at load time)
 '  The default implementation has pass-through behavior.  
 '  Any classes that do not want to serialize *all* of their properties should overshadow this with 
 '  their own functions, and create new 
 Public Shared Function GetDataPackage(item As IconMappingSettings) As IconMappingSettingsDP
  Return New IconMappingSettingsDP(item)
 End Function
 Public Shared Function LoadFromDataPackage(dp As IconMappingSettingsDP) As IconMappingSettings
  If dp Is Nothing Then Return Nothing

  Dim ims As New IconMappingSettings()
  With ims
   ' These writes go into mapping objects that the new IconMappingSettings must already hold,
   ' since only their Icon is set.
   .DefaultIconMapping.Icon = SVGStampDP.LoadFromDataPackage(dp.DefaultIcon)
   .EmptyIconMapping.Icon = SVGStampDP.LoadFromDataPackage(dp.EmptyIcon)

   Dim mappings As New List(Of SVGIconMapping)
   ' A Nothing IconMappings list throws here, while an empty list simply gives no mappings. A
   ' Nothing entry is added as a Nothing mapping.
   For Each m In dp.IconMappings
    mappings.Add(SVGIconMappingDP.LoadFromDataPackage(m))
   Next
   ' This replaces whatever list the constructor created. The purge below must run after this
   ' assignment so that it sees the loaded entries.
   .IconMappings = mappings

   ' just in case the serialized dp had values in there
   .PurgeEmptyMappings()
  End With

  Return ims
 End Function

 ' This is so that the serialization module knows what type names this DP should be associated with
 ' All classes under a given DataPackages namespace will automatically get added since that is their default behavior prior to packaging.
 ' Having this function here is for additional flexibility in supporting explicitly excluded and included types.
 Public Shared Function GetAcceptableTypeNames() As String()
  Return {"IREDES.IconMappingSettings"}
 End Function
End Class
End Namespace
