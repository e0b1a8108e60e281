Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces
Imports Aegis.AegisMesh
Public Class RemoteDrillingBoundary : Implements IBindableObject

#Region "Properties"

  Private _enabled As Boolean
  Public Const PI_ENABLED As String = "Enabled"
  Public Property Enabled As Boolean
    Get
      Return _enabled
    End Get
    Set(value As Boolean)
      SetProperty(_enabled, value, PI_ENABLED)
    End Set
  End Property

  Private _meshClass As AegisMesh.MeshType
  Public Const PI_MESH_CLASS As String = "MeshClass"
  Public Const PI_MESH_CLASS_NAME As String = "MeshClassName"
  Public Property MeshClass As AegisMesh.MeshType
    Get
      Return _meshClass
    End Get
    Set(value As AegisMesh.MeshType)
      If SetProperty(_meshClass, value, PI_MESH_CLASS) Then OnPropertyChanged(PI_MESH_CLASS_NAME)
    End Set
  End Property

  Public ReadOnly Property MeshClassName As String
    Get
      Return UUBase.LocalizableDescriptionAttribute.GetEnumDescription(_meshClass, 0)
    End Get
  End Property

  Private _drillingDistance As Double
  Public Const PI_DRILLING_DISTANCE As String = "DrillingDistance"
  Public Property DrillingDistance As Double
    Get
      Return _drillingDistance
    End Get
    Set(value As Double)
      SetProperty(_drillingDistance, value, PI_DRILLING_DISTANCE)
    End Set
  End Property

#End Region

#Region "Bindable"

  ' Properties use this. If a value has changed the event will be raised
  Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <CallerMemberName> Optional ByVal propertyName As String = Nothing) As Boolean
    ' Object.Equals boxes both values, so an unchanged value (including NaN set again) returns
    ' False and raises nothing.
    If Object.Equals(storage, value) Then Return False
    storage = value
    OnPropertyChanged(propertyName)
    Return True
  End Function

  ' Raised if properties change. Subscribers to such events get hit.
  Protected Sub OnPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub

  ' Notify subscribers of all property changes. 
  Public Event PropertyChanged As PropertyChangedEventHandler Implements IBindableObject.PropertyChanged

  ' Creates a shallow copy of the bindable item
  Public Function Clone() As IBindableObject Implements IBindableObject.Clone
    Dim clonedObj As New RemoteDrillingBoundary
    ' The new instance has no subscribers yet, so the events raised while loading reach no one.
    clonedObj.Load(Me)
    Return clonedObj
  End Function

  ' Load the values of another item
  Public Overloads Sub Load(item As IBindableObject) Implements IBindableObject.Load
    Dim boundary = TryCast(item, RemoteDrillingBoundary)
    ' A null item or one of another type leaves every value unchanged and raises neither event.
    If boundary Is Nothing Then Exit Sub
    With boundary
      ' Each assignment goes through SetProperty, so PropertyChanged fires for each value that
      ' differs, all before ValuesLoaded.
      Enabled = .Enabled
      MeshClass = .MeshClass
      DrillingDistance = .DrillingDistance
    End With
    ' This is raised after every successful load, even when no value changed, and passes Nothing
    ' as the event args.
    RaiseEvent ValuesLoaded(Me, Nothing)
  End Sub

#End Region

  Public Event ValuesLoaded As ValuesLoadedEventHandler
  Public Delegate Sub ValuesLoadedEventHandler(sender As Object, e As EventArgs)

End Class
