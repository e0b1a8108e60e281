Imports UUBase.Serialization

Namespace Serialization
Partial Public Class SVGIconMappingDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As SVGIconMapping)
            If p Is Nothing Then Return
            ItemID = p.ItemID
            Icon = SVGStampDP.GetDataPackage(p.Icon)
        End Sub

 Public Property ItemID As String
 Public Property Icon As SVGStampDP

 ' DataPackage Synchronization Functions
 '  Used to convert full objects to serializable data packages (at save time) and back (at load time)
 '  The default implementation has pass-through behavior.  
 '  Any classes that do not want to serialize *all* of their properties should overshadow this with 
 '  their own functions, and create new 
 Public Shared Function GetDataPackage(item As SVGIconMapping) As SVGIconMappingDP
  Return New SVGIconMappingDP(item)
 End Function
 Public Shared Function LoadFromDataPackage(dp As SVGIconMappingDP) As SVGIconMapping
  ' A missing package gives Nothing, which the callers' loops add to their lists unchanged.
  If dp Is Nothing Then Return Nothing

  ' ItemID is copied as is, with no check for Nothing or duplicates. The icon is rebuilt through
  ' its own package type.
  Return New SVGIconMapping() With {
   .ItemID = dp.ItemID,
   .Icon = SVGStampDP.LoadFromDataPackage(dp.Icon)
  }
 End Function

 ' This is so that the serialization module knows what type names this DP should be associated with
 ' All classes under a given DataPackages namespace will automatically get added since that is their default behavior prior to packaging.
 ' Having this function here is for additional flexibility in supporting explicitly excluded and included types.
 Public Shared Function GetAcceptableTypeNames() As String()
  ' The serialization module matches this name when associating the package with its type.
  Return {"IREDES.SVGIconMapping"}
 End Function
End Class
End Namespace
