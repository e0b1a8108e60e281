Imports UUBase.Common.DataStructures

Namespace Serialization
Partial Public Class RemoteDrillingSettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As RemoteDrillingSettings)
            If p Is Nothing Then Return
            RemoteDrillingBoundaries = New List(Of RemoteDrillingBoundaryDP)
            For Each b In p.RemoteDrillingBoundaries
                RemoteDrillingBoundaries.Add(RemoteDrillingBoundaryDP.GetDataPackage(b))
            Next
        End Sub
 Public Property RemoteDrillingBoundaries As List(Of RemoteDrillingBoundaryDP)

 ' DataPackage Synchronization Functions
 '  Used to convert full objects to serializable data packages (at save time) and back (at load time)
 '  The default implementation has pass-through behavior.  
 '  Any classes that do not want to serialize *all* of their properties should overshadow this with 
 '  their own functions, and create new 
 Public Shared Function GetDataPackage(item As RemoteDrillingSettings) As RemoteDrillingSettingsDP
  Return New RemoteDrillingSettingsDP(item)
 End Function
 Public Shared Function LoadFromDataPackage(dp As RemoteDrillingSettingsDP) As RemoteDrillingSettings
  If dp Is Nothing Then Return Nothing

  Dim rds As New RemoteDrillingSettings
  ' rebuild the observable list
  Dim rdbs As New List(Of RemoteDrillingBoundary)
  ' A Nothing RemoteDrillingBoundaries list throws here. An empty list gives an empty collection,
  ' and Nothing entries stay Nothing.
  For Each bndry In dp.RemoteDrillingBoundaries
   rdbs.Add(RemoteDrillingBoundaryDP.LoadFromDataPackage(bndry))
  Next
  ' The live settings hold an ObservableCollectionWithElementPropertyChanged rather than the plain
  ' list the package stores, so the list is wrapped here. Boundary order is preserved.
  rds.RemoteDrillingBoundaries = New ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary)(rdbs)

  Return rds
 End Function

 ' This is so that the serialization module knows what type names this DP should be associated with
 ' All classes under a given DataPackages namespace will automatically get added since that is their default behavior prior to packaging.
 ' Having this function here is for additional flexibility in supporting explicitly excluded and included types.
 Public Shared Function GetAcceptableTypeNames() As String()
  Return {"IREDES.RemoteDrillingSettings"}
 End Function
End Class
End Namespace
