' Keeps a collection of remote drilling boundaries and turns a property change on any element into
' one BoundariesChanged event, while replacing the whole collection raises PropertyChanged. The
' property setter moves the element handler from the old collection to the new one. Load
' deep-copies another instance's boundaries, assigns them through that setter, then raises
' ValuesLoaded; Clone loads a fresh instance the same way.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.DataStructures

Public Class RemoteDrillingSettings
    Implements IBindableObject

    Private m_RemoteDrillingBoundaries As ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary)
    Public Property RemoteDrillingBoundaries As ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary)
        Get
            Return Me.m_RemoteDrillingBoundaries
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary))
            ' Detach first so a replaced collection can no longer raise BoundariesChanged on this
            ' object.
            If Me.m_RemoteDrillingBoundaries IsNot Nothing Then
                RemoveHandler Me.m_RemoteDrillingBoundaries.ElementPropertyChanged, AddressOf m_RemoteDrillingBoundaries_ElementPropertyChanged
            End If
            Me.SetProperty(Me.m_RemoteDrillingBoundaries, value, NameOf(RemoteDrillingBoundaries))
            ' Reattach to whatever is now stored; when the same collection is assigned again,
            ' SetProperty keeps it and the handler is simply re-added once.
            If Me.m_RemoteDrillingBoundaries IsNot Nothing Then
                AddHandler Me.m_RemoteDrillingBoundaries.ElementPropertyChanged, AddressOf m_RemoteDrillingBoundaries_ElementPropertyChanged
            End If
        End Set
    End Property

    Public Const PI_REMOTE_DRILLING_BOUNDARIES As String = "RemoteDrillingBoundaries"
    Public Event BoundariesChanged(sender As Object, e As EventArgs)

    Private Sub m_RemoteDrillingBoundaries_ElementPropertyChanged(sender As Object, e As EventArgs)
        RaiseEvent BoundariesChanged(Me, New EventArgs)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <[CallerMemberName]> Optional propertyName As String = Nothing) As Boolean
        ' When the values are equal by Object.Equals, nothing is stored and no PropertyChanged is
        ' raised.
        If Object.Equals(storage, value) Then
            Return False
        End If
        storage = value
        Me.OnPropertyChanged(propertyName)
        Return True
    End Function

    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone()
    End Function

    Public Function Clone() As RemoteDrillingSettings
        Dim res As New RemoteDrillingSettings
        res.Load(Me)
        Return res
    End Function

    Public Event ValuesLoaded(sender As Object, e As EventArgs)

    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim source = TryCast(item, RemoteDrillingSettings)
        ' Any other kind of input is ignored silently, and ValuesLoaded is not raised.
        If source Is Nothing Then Return

        ' Each boundary is copied into a new object, so edits on this instance never touch the
        ' source's elements.
        Dim newRDB = New ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary)
        For Each bnd In source.RemoteDrillingBoundaries
            Dim nBnd As New RemoteDrillingBoundary
            nBnd.Load(bnd)
            newRDB.Add(nBnd)
        Next
        ' Assigning through the property, not the field, wires the element handler and raises
        ' PropertyChanged.
        Me.RemoteDrillingBoundaries = newRDB

        source = Nothing

        RaiseEvent ValuesLoaded(Me, Nothing)
    End Sub
End Class
