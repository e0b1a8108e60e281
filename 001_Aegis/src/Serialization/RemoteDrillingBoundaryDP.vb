Namespace Serialization
Partial Public Class RemoteDrillingBoundaryDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As RemoteDrillingBoundary)
            If p Is Nothing Then Return
            Enabled = p.Enabled
            MeshClass = p.MeshClass
            DrillingDistance = p.DrillingDistance
        End Sub
 ''' <summary>
 ''' These three values round-trip unchanged.
 ''' </summary>
 Public Property Enabled As Boolean
 Public Property MeshClass As AegisMesh.MeshType
 Public Property DrillingDistance As Double

 ' DataPackage Synchronization Functions
 '  Used to convert full objects to serializable data packages (at save time) and back (at load time)
 '  The default implementation has pass-through behavior.  
 '  Any classes that do not want to serialize *all* of their properties should overshadow this with 
 '  their own functions, and create new 
 Public Shared Function GetDataPackage(item As RemoteDrillingBoundary) As RemoteDrillingBoundaryDP
  Return New RemoteDrillingBoundaryDP(item)
 End Function
 Public Shared Function LoadFromDataPackage(dp As RemoteDrillingBoundaryDP) As RemoteDrillingBoundary
  ' A missing package gives Nothing, and the caller's loop adds it to the boundary list as is.
  If dp Is Nothing Then Return Nothing

  ' DrillingDistance is not range-checked. MeshClass keeps whatever enum value was stored, even
  ' one outside the defined members.
  Return New RemoteDrillingBoundary With {
   .Enabled = dp.Enabled,
   .MeshClass = dp.MeshClass,
   .DrillingDistance = dp.DrillingDistance
  }
 End Function

 ' This is so that the serialization module knows what type names this DP should be associated with
 ' All classes under a given DataPackages namespace will automatically get added since that is their default behavior prior to packaging.
 ' Having this function here is for additional flexibility in supporting explicitly excluded and included types.
 Public Shared Function GetAcceptableTypeNames() As String()
  Return {"IREDES.RemoteDrillingBoundary"}
 End Function
End Class
End Namespace
