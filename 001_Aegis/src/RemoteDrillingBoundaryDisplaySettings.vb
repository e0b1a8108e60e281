' Holds the display options for one remote drilling boundary: whether it is visible, whether the
' mesh colour is used, an outline line style and a mesh type. Each setter goes through
' SetProperty, which raises PropertyChanged only when the stored value actually changes. Load
' copies a whole instance at once by writing the backing fields directly, then raises ValuesLoaded
' once instead. Clone builds a fresh instance and fills it through Load, so both rely on
' OutlineStyle already being assigned on the receiving object.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

Partial Public Class RemoteDrillingBoundaryDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

#Region " Constructors "
#End Region

#Region " Methods "
#End Region

#Region " INotifyPropertyChanged "
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Returns True only when it stored a new value and raised the notification. The caller's
    ''' member name fills propertyName, so the Visible setter reports "Visible", which matches
    ''' PI_VISIBLE. Setting Visible to True while it is already True returns False and raises
    ''' nothing.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <CallerMemberName> Optional propertyName As String = Nothing) As Boolean
        If Equals(storage, value) Then
            Return False
        End If
        storage = value
        OnPropertyChanged(propertyName)
        Return True
    End Function
    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        ' PropertyChangedEvent is the event's hidden delegate field. Reading it once into a local
        ' means the null check and the invoke use the same snapshot, even if a handler
        ' unsubscribes in between.
        Dim handler As PropertyChangedEventHandler = PropertyChangedEvent
        If handler IsNot Nothing Then
            handler.Invoke(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
#End Region

#Region "Properties"
    Public Const PI_VISIBLE = "Visible"
    Private _Visible As Boolean
    Public Property Visible As Boolean
        Get
            Return Me._Visible
        End Get
        Set(value As Boolean)
            Me.SetProperty(Me._Visible, value)
        End Set
    End Property

    Public Const PI_USE_MESH_COLOR = "UseMeshColor"
    Private _UseMeshColor As Boolean
    Public Property UseMeshColor As Boolean
        Get
            Return Me._UseMeshColor
        End Get
        Set(value As Boolean)
            Me.SetProperty(Me._UseMeshColor, value)
        End Set
    End Property

    Public Const PI_OUTLINE_STYLE = "OutlineStyle"
    Private _OutlineStyle As LineStyle2
    Public Property OutlineStyle As LineStyle2
        Get
            Return Me._OutlineStyle
        End Get
        Set(value As LineStyle2)
            Me.SetProperty(Me._OutlineStyle, value)
        End Set
    End Property

    Public Const PI_MESH_CLASS = "MeshClass"
    Private _MeshClass As AegisMesh.MeshType
    Public Property MeshClass As AegisMesh.MeshType
        Get
            Return Me._MeshClass
        End Get
        Set(value As AegisMesh.MeshType)
            Me.SetProperty(Me._MeshClass, value)
        End Set
    End Property

    Public Const PI_MESH_CLASS_NAME = "MeshClassName"
    ''' <summary>
    ''' Computed from _MeshClass on every read and has no field of its own. The MeshClass setter
    ''' raises its notification only under the name "MeshClass".
    ''' </summary>
    Public ReadOnly Property MeshClassName As String
        Get
            Return LocalizableDescriptionAttribute.GetEnumDescription(Me._MeshClass, 0)
        End Get
    End Property
#End Region

#Region "IBindableObject"
    Public Function Clone() As IBindableObject Implements IBindableObject.Clone
        Dim result As New RemoteDrillingBoundaryDisplaySettings
        result.Load(Me)
        Return result
    End Function
#End Region

    Public Event ValuesLoaded(sender As Object, e As EventArgs)
    ''' <summary>
    ''' An item of any other type is ignored silently, and ValuesLoaded is not raised.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim val As RemoteDrillingBoundaryDisplaySettings = TryCast(item, RemoteDrillingBoundaryDisplaySettings)
        If val Is Nothing Then
            Exit Sub
        End If
        ' Writing the fields directly skips SetProperty, so no PropertyChanged fires for each
        ' value; listeners are told once, through ValuesLoaded.
        Me._Visible = val.Visible
        Me._UseMeshColor = val.UseMeshColor
        ' The existing OutlineStyle object is loaded in place rather than replaced. It must
        ' already be non-null, and any reference held to it stays valid.
        Me.OutlineStyle.Load(val.OutlineStyle)
        Me._MeshClass = val.MeshClass

        RaiseEvent ValuesLoaded(Me, Nothing)
    End Sub

End Class
