' Holds the ring-view display options for remote drilling: marker line style, marker visibility
' and size, boundary visibility, and a list of per-boundary settings. It follows the same
' change-notification pattern as the boundary settings, where each setter raises PropertyChanged
' only on a real change. Load copies values from another instance without raising per-property
' notifications. It loads the nested line style and each boundary's settings in place, so those
' objects must already exist on the receiver. Clone creates a new instance and fills it through
' Load. BindableObjectClone exposes that copy through IBindableObject.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

Partial Public Class RingViewRemoteDrillingDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

#Region " Constructors "
#End Region

#Region " Methods "
#End Region

#Region " INotifyPropertyChanged "
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Equals here is Object.Equals. For DrillingBoundaries, assigning a different List instance
    ''' counts as a change even when it holds the same items, while assigning the same instance
    ''' again raises nothing.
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
        Dim handler As PropertyChangedEventHandler = PropertyChangedEvent
        If handler IsNot Nothing Then
            handler.Invoke(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
#End Region

#Region "Properties"
    Public Const PI_MARKER_LINE_STYLE = "MarkerLineStyle"
    Private _MarkerLineStyle As LineStyle2
    Public Property MarkerLineStyle As LineStyle2
        Get
            Return Me._MarkerLineStyle
        End Get
        Set(value As LineStyle2)
            Me.SetProperty(Me._MarkerLineStyle, value)
        End Set
    End Property

    Public Const PI_SHOW_MARKERS = "ShowMarkers"
    Private _ShowMarkers As Boolean
    Public Property ShowMarkers As Boolean
        Get
            Return Me._ShowMarkers
        End Get
        Set(value As Boolean)
            Me.SetProperty(Me._ShowMarkers, value)
        End Set
    End Property

    Public Const PI_SHOW_BOUNDARIES = "ShowBoundaries"
    Private _ShowBoundaries As Boolean
    Public Property ShowBoundaries As Boolean
        Get
            Return Me._ShowBoundaries
        End Get
        Set(value As Boolean)
            Me.SetProperty(Me._ShowBoundaries, value)
        End Set
    End Property

    Public Const PI_MARKER_SIZE = "MarkerSize"
    Private _MarkerSize As Integer
    Public Property MarkerSize As Integer
        Get
            Return Me._MarkerSize
        End Get
        Set(value As Integer)
            Me.SetProperty(Me._MarkerSize, value)
        End Set
    End Property

    Public Const PI_DRILLING_BOUNDARIES = "DrillingBoundaries"
    Private _DrillingBoundaries As List(Of RemoteDrillingBoundaryDisplaySettings)
    Public Property DrillingBoundaries As List(Of RemoteDrillingBoundaryDisplaySettings)
        Get
            Return Me._DrillingBoundaries
        End Get
        Set(value As List(Of RemoteDrillingBoundaryDisplaySettings))
            Me.SetProperty(Me._DrillingBoundaries, value)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns the concrete type for callers. BindableObjectClone implements IBindableObject.Clone
    ''' separately because the two cannot share one name with different return types.
    ''' </summary>
    Public Function Clone() As RingViewRemoteDrillingDisplaySettings
        Dim result As New RingViewRemoteDrillingDisplaySettings
        result.Load(Me)
        Return result
    End Function

    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone()
    End Function


    Public Event ValuesLoaded(sender As Object, e As EventArgs)
    ''' <summary>
    ''' An item of another type is ignored silently, and no ValuesLoaded event is raised.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim val As RingViewRemoteDrillingDisplaySettings = TryCast(item, RingViewRemoteDrillingDisplaySettings)
        If val Is Nothing Then
            Exit Sub
        End If
        ' Fields are written directly, bypassing SetProperty, so listeners hear only the single
        ' ValuesLoaded event.
        Me._ShowBoundaries = val.ShowBoundaries
        Me._ShowMarkers = val.ShowMarkers
        ' Loads into the existing MarkerLineStyle object, which therefore must be non-null.
        Me.MarkerLineStyle.Load(val.MarkerLineStyle)
        Me._MarkerSize = val.MarkerSize
        ' The loop runs over the source list's count and indexes the receiver's list, so the
        ' receiver needs at least as many entries. For example, if the source has 2 entries and
        ' the receiver has 3, entries 0 and 1 are loaded and entry 2 keeps its values. The list
        ' reference itself is never replaced.
        For i As Integer = 0 To val.DrillingBoundaries.Count - 1
            Me.DrillingBoundaries(i).Load(val.DrillingBoundaries(i))
        Next

        ' The event argument is Nothing, so handlers should rely only on sender.
        RaiseEvent ValuesLoaded(Me, Nothing)
    End Sub
End Class
