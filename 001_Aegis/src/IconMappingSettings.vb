' Keeps a list of ID-to-icon mappings plus a default and an empty mapping, exposed as bindable
' properties that raise PropertyChanged when replaced. Load copies another instance into this one
' in place, while Clone builds a separate copy, and both clone each mapping. GetIcon and
' ContainsDuplicates compare IDs the same way, ignoring case with the invariant culture.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces

Public Class IconMappingSettings
    Implements IBindableObject

    Private _mappings As List(Of SVGIconMapping)
    Private _default As SVGIconMapping
    Private _empty As SVGIconMapping
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event ValuesLoaded(sender As Object, e As EventArgs)
    Public Event IconsUpdated(sender As Object, e As EventArgs)
    Public Property IconMappings As List(Of SVGIconMapping)
        Get
            Return _mappings
        End Get
        Set
            SetProperty(_mappings, Value)
        End Set
    End Property
    Public Property DefaultIconMapping As SVGIconMapping
        Get
            Return _default
        End Get
        Set
            SetProperty(_default, Value)
        End Set
    End Property
    Public Property EmptyIconMapping As SVGIconMapping
        Get
            Return _empty
        End Get
        Set
            SetProperty(_empty, Value)
        End Set
    End Property
    ''' <summary>
    ''' Returns False and raises nothing when Object.Equals finds the values equal. CallerMemberName
    ''' supplies the calling property's name.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, ByVal value As T,
    <CallerMemberName> Optional ByVal propertyName As String = Nothing) As Boolean

        If Equals(storage, value) Then Return False

        storage = value
        Me.OnPropertyChanged(propertyName)
        Return True
    End Function

    Protected Sub OnPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        ' Skipping self matters: clearing the list before the copy loop would otherwise leave
        ' nothing to copy.
        If Me Is item Then Return
        Dim p = TryCast(item, IconMappingSettings)
        If p Is Nothing Then Return
        ' Both mappings are loaded into the existing objects, so they must already be set.
        ' Refilling the list in place raises no PropertyChanged for IconMappings.
        DefaultIconMapping.Load(p.DefaultIconMapping)
        EmptyIconMapping.Load(p.EmptyIconMapping)
        IconMappings.Clear()
        For Each mapping In p.IconMappings
            IconMappings.Add(mapping.Clone)
        Next
        ' Drops mappings whose ItemID is null or empty.
        PurgeEmptyMappings()
        RaiseEvent ValuesLoaded(Me, Nothing)
    End Sub

    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    Public Function Clone() As IconMappingSettings
        Dim result As New IconMappingSettings
        With result
            .DefaultIconMapping = DefaultIconMapping.Clone
            .EmptyIconMapping = EmptyIconMapping.Clone
            .IconMappings = New List(Of SVGIconMapping)
            For Each mapping In IconMappings
                .IconMappings.Add(mapping.Clone)
            Next
        End With
        Return result
    End Function

    ''' <summary>
    ''' The first case-insensitive match wins, so "ab" finds a mapping with the ID "AB". With no
    ''' match, the default mapping's icon is returned.
    ''' </summary>
    Public Function GetIcon(ID As String) As UUBase.SVG.SVGStamp
        For Each mapping In IconMappings
            If mapping.ItemID.ToUpperInvariant = ID.ToUpperInvariant Then
                Return mapping.Icon
            End If
        Next
        Return DefaultIconMapping.Icon
    End Function

    Public Sub PurgeEmptyMappings()
        IconMappings.RemoveAll(Function(x) String.IsNullOrEmpty(x.ItemID))
    End Sub

    Public Sub Refresh()
        RaiseEvent IconsUpdated(Me, New EventArgs)
    End Sub

    Public Function ContainsDuplicates() As Boolean
        ' Blank IDs are skipped, and "Foo" and "FOO" fall into one group and count as duplicates.
        Dim dupes = From m In Me.IconMappings
                    Where Not String.IsNullOrEmpty(m.ItemID)
                    Group By GID = m.ItemID.ToUpperInvariant
                    Into Group
                    Where Group.Count > 1
        Return dupes.Count > 0
    End Function

End Class
