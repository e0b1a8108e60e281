' Presents a set of icon mappings as bindable grid rows and reports edits to them as two coarse
' events. SetupMappings wraps a default mapping, an empty mapping and the remaining mappings into
' GridMappingWrapper rows, with default and empty first, then assigns them to DataList. The
' DataList setter moves the list-changed, item-added and item-removed handlers from the old list
' to the new one. Rows added or removed through the bound list are mirrored into
' NonDefaultMappings, and GetDuplicateMappings checks that list for repeated item IDs. SetupIcons
' fills IconSet separately from the icons folder.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.DataStructures

Public Class SVGMarkerGridController
    Implements INotifyPropertyChanged

    Partial Public Class GridMappingWrapper
        Implements INotifyPropertyChanged

        Private _mapping As SVGIconMapping

        ''' <summary>The grid row of the mapping given.</summary>
        Public Sub New(mapping As SVGIconMapping)
            _mapping = mapping
        End Sub

        Public Const PI_ICON = "Icon"
        Public ReadOnly Property IconMapping As SVGIconMapping
            Get
                Return _mapping
            End Get
        End Property
        Public Property Icon() As UUBase.SVG.SVGStamp
            Get
                Return _mapping?.Icon
            End Get
            Set(ByVal value As UUBase.SVG.SVGStamp)
                ' The test compares references, so assigning the same stamp instance again raises
                ' no notification.
                If _mapping?.Icon Is value Then
                Else
                    _mapping.Icon = value
                    OnPropertyChanged($"Icon")
                End If
            End Set
        End Property
        Public Const PI_NAME = "Name"
        Public Property Name() As String
            Get
                Return _mapping?.ItemID
            End Get
            Set(ByVal value As String)
                ' VB string equality treats Nothing and "" as equal, so setting "" on a mapping
                ' whose ItemID is Nothing counts as unchanged and raises nothing.
                If _mapping?.ItemID = value Then
                Else
                    _mapping.ItemID = value
                    OnPropertyChanged($"Name")
                End If
            End Set
        End Property

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Protected Sub OnPropertyChanged(<CallerMemberNameAttribute> Optional propertyName As String = Nothing)
            Dim handler As PropertyChangedEventHandler
            ' The delegate is copied to a local first, so a handler removed on another thread
            ' between the check and the call cannot leave a null to invoke.
            handler = PropertyChangedEvent
            If Not (handler Is Nothing) Then
                handler(Me, New PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' These are the rows shown in the grid. After SetupMappings, index 0 is the default mapping
    ''' and index 1 is the empty mapping.
    ''' </summary>
    Private _mappingDatas As UUBase.Common.DataStructures.ExtendedBindingList(Of GridMappingWrapper)

    Public Const PI_EXPLOSIVE_SYMBOL_PAIRS = "DataList"
    Public Property DataList() As UUBase.Common.DataStructures.ExtendedBindingList(Of GridMappingWrapper)
        Get
            Return _mappingDatas
        End Get
        Set(ByVal value As UUBase.Common.DataStructures.ExtendedBindingList(Of GridMappingWrapper))
            ' Handlers are detached from the outgoing list first, so its later edits no longer
            ' reach this controller. Reassigning the same list also removes and re-adds each
            ' handler once, which avoids double subscription.
            If Not _mappingDatas Is Nothing Then
                RemoveHandler _mappingDatas.ListChanged, AddressOf AnyDataListChanged
            End If
            If Not _mappingDatas Is Nothing Then
                RemoveHandler _mappingDatas.ItemRemoved, AddressOf DataListItemRemoved
            End If
            If Not _mappingDatas Is Nothing Then
                RemoveHandler _mappingDatas.ItemAdded, AddressOf DataListItemAdded
            End If
            ' SetProperty raises PropertyChanged for "DataList" only when the new list is a
            ' different object.
            If SetProperty(_mappingDatas, value, $"DataList") Then
            End If
            If Not _mappingDatas Is Nothing Then
                AddHandler _mappingDatas.ListChanged, AddressOf AnyDataListChanged
            End If
            If Not _mappingDatas Is Nothing Then
                AddHandler _mappingDatas.ItemAdded, AddressOf DataListItemAdded
            End If
            If Not _mappingDatas Is Nothing Then
                AddHandler _mappingDatas.ItemRemoved, AddressOf DataListItemRemoved
            End If
        End Set
    End Property


    Private _svgList As List(Of UUBase.SVG.SVGStamp)
    Public Const PI_ICON_SET = "IconSet"
    Public Property IconSet() As List(Of UUBase.SVG.SVGStamp)
        Get
            Return _svgList
        End Get
        Set(ByVal value As List(Of UUBase.SVG.SVGStamp))
            SetProperty(_svgList, value, $"IconSet")
        End Set
    End Property
    Private _globalSettings As Aegis.GlobalSettings
    Public Property GlobalSettings() As GlobalSettings
        Get
            Return _globalSettings
        End Get
        Set(ByVal value As GlobalSettings)
            _globalSettings = value
        End Set
    End Property
    Private _defaultMapping As GridMappingWrapper
    Public Property DefaultMapping() As GridMappingWrapper
        Get
            Return _defaultMapping
        End Get
        Set
            _defaultMapping = Value
        End Set
    End Property
    Private _emptyMapping As GridMappingWrapper
    Public Property EmptyMapping() As GridMappingWrapper
        Get
            Return _emptyMapping
        End Get
        Set
            _emptyMapping = Value
        End Set
    End Property

    Private _nonDefaultMappings As List(Of SVGIconMapping)

    Public Property NonDefaultMappings() As List(Of SVGIconMapping)
        Get
            Return _nonDefaultMappings
        End Get
        Set
            _nonDefaultMappings = Value
        End Set
    End Property

    ''' <summary>
    ''' NonDefaultMappings keeps the caller's list object rather than a copy, so later grid
    ''' additions and removals change that caller's list. The default and empty mappings are shown
    ''' as rows but are never placed in NonDefaultMappings. The row handlers rely on
    ''' NonDefaultMappings being set, which is why it is assigned before DataList.
    ''' </summary>
    Public Sub SetupMappings(default_mapping As SVGIconMapping, empty_mapping As SVGIconMapping, mappings As List(Of SVGIconMapping))
        DefaultMapping = New GridMappingWrapper(default_mapping)
        EmptyMapping = New GridMappingWrapper(empty_mapping)
        NonDefaultMappings = mappings
        Dim out As New List(Of GridMappingWrapper)
        out.Add(DefaultMapping)
        out.Add(EmptyMapping)
        For Each m In NonDefaultMappings
            out.Add(New GridMappingWrapper(m))
        Next
        DataList = New ExtendedBindingList(Of GridMappingWrapper)(out)
    End Sub

    Public Sub SetupIcons()
        Dim out As New List(Of UUBase.SVG.SVGStamp)
        ' If loading throws, the empty list created above is kept and still assigned to IconSet.
        Try
            out = UUBase.SVG.SVGFactory.LoadSVGFilesFromFolder(ProjectConstants.SVGIconsPath, True)
        Catch ex As Exception

        End Try
        IconSet = out
    End Sub

    Private Sub ElementPropertyChanged(ByVal sender As Object, ByVal e As ObservableCollectionWithElementPropertyChanged(Of GridMappingWrapper).ElementPropertyChangedEventArgs)
        Dim handler As MappingPropertyChangedEventHandler
        handler = MappingPropertyChangedEvent
        If Not (handler Is Nothing) Then
            handler(Me, New EventArgs())
        End If

    End Sub
    Private Sub AnyDataListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        ' Reset means the whole list was rebuilt, so it is reported as a list change. ItemChanged
        ' reports an edit to an existing row. Other change types are ignored here because the
        ' ItemAdded and ItemRemoved handlers already raise MappingListChanged.
        Select Case e.ListChangedType
            Case ListChangedType.Reset
                Dim handler As MappingListChangedEventHandler
                handler = MappingListChangedEvent
                If Not (handler Is Nothing) Then
                    handler(Me, New EventArgs())
                End If
            Case ListChangedType.ItemChanged
                Dim handler As MappingPropertyChangedEventHandler
                handler = MappingPropertyChangedEvent
                If Not (handler Is Nothing) Then
                    handler(Me, New EventArgs())
                End If
        End Select
    End Sub


    Private Sub DataListItemRemoved(ByVal sender As Object, ByVal e As ExtendedBindingList(Of GridMappingWrapper).ItemEventArgs)
        Dim w = e.Item
        ' Removing the default or empty row finds no match in NonDefaultMappings, so in that case
        ' only the grid list changes.
        If w IsNot Nothing Then NonDefaultMappings.Remove(w.IconMapping)
        Dim handler As MappingListChangedEventHandler
        handler = MappingListChangedEvent
        If Not (handler Is Nothing) Then
            handler(Me, New EventArgs())
        End If
    End Sub

    Private Sub DataListItemAdded(ByVal sender As Object, ByVal e As ExtendedBindingList(Of GridMappingWrapper).ItemEventArgs)
        Dim w = e.Item
        ' A new row's mapping is appended at the end of NonDefaultMappings, so its order can
        ' differ from the grid order if a row is inserted in the middle.
        If w IsNot Nothing Then NonDefaultMappings.Add(w.IconMapping)
        Dim handler As MappingListChangedEventHandler
        handler = MappingListChangedEvent
        If Not (handler Is Nothing) Then
            handler(Me, New EventArgs())
        End If
    End Sub


    Public Event MappingListChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MappingPropertyChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Object.Equals on reference types such as the lists compares identity, so a new list with
    ''' identical contents still counts as a change. The return value tells the caller whether a
    ''' notification was raised.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, ByVal value As T, <CallerMemberNameAttribute> Optional ByVal propertyName As String = Nothing) As Boolean
        If Object.Equals(storage, value) Then
            Return False
        End If
        storage = value
        Me.OnPropertyChanged(propertyName)
        Return True
    End Function
    Protected Sub OnPropertyChanged(<CallerMemberNameAttribute> Optional ByVal propertyName As String = Nothing)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Function GetDuplicateMappings() As List(Of IGrouping(Of String, SVGIconMapping))
        If NonDefaultMappings Is Nothing Then
            Return New List(Of IGrouping(Of String, SVGIconMapping))
        End If
        ' Mappings with a Nothing or empty ItemID are skipped, and only IDs that occur more than
        ' once are returned. For example, IDs "A", "B", "A", "" give one group keyed "A" holding
        ' two mappings. When NonDefaultMappings is Nothing, a fresh empty list is returned.
        Return NonDefaultMappings.Where(Function(mapping) Not String.IsNullOrEmpty(mapping.ItemID)).GroupBy(Function(mapping) mapping.ItemID).Where(Function(x) x.Count > 1).ToList
    End Function
End Class
