Imports UUBase.Common.DataStructures

Partial Public Class RemoteDrillingSettings

    ''' <summary>No boundaries yet: an empty collection (through the property, so its changes are heard), which Load and the data package read.</summary>
    Public Sub New()
        Me.RemoteDrillingBoundaries = New ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary)
    End Sub

End Class
