Imports System.ComponentModel
Imports CalteNor
Imports UUBase.Common.Core

''' <summary>
''' This control must handle either a Rock object that contains loadparameters + owned material
''' OR its the LoadParameters itself that stands alone (LoadColum) or is only a temporary ComboboxItem
''' </summary>
Partial Public Class VODComboBox
    Inherits ComboBoxWithRequiredInput


    ' The empty item which can be selected and results a SelectedVODParameters property to nothing
    Dim _EmptyItem As VODListItemObject

    ' This is the custom item ONLY used if grouping is used or an object but the parameters is not available in the list of defaults 
    Dim _CustomItem As VODListItemObject
    Dim _SeparatorItem As VODListItemObject

    ' This list represents the full list of items including the custom and empty item
    Dim _ItemList As BindingList(Of VODListItemObject)
    ' Save the index of the 'normal' selected item so we can revert back from the separator item
    Dim _lastSelectedIndex As Integer

    ' Show custom item (e.g. if object creates a custom parameters item) not supported if grouping is used
    Dim _ShowCustomitem As Boolean

    ' Show empty item (e.g. for filters)
    Dim _ShowEmptyitem As Boolean

    ''' <summary>
    ''' Makes the empty, custom and separator items (no parameters each; the separator shows a line), shows
    ''' the empty and custom items as their defaults say, and joins the separator check to the selection.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        _EmptyItem = New VODListItemObject(Nothing) With {.EmptyVODParameterName = String.Empty}
        _CustomItem = New VODListItemObject(Nothing)
        _SeparatorItem = New VODListItemObject(Nothing) With {.EmptyVODParameterName = New String("-"c, 20)}
        _ShowCustomitem = True
        _ShowEmptyitem = True
        AddHandler SelectedIndexChanged, AddressOf OnSelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Access the VODParameters instance of the current selected VODParameters listitem.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedVODParameters As VODParameters
        Get
            Dim vod As VODParameters
            Dim oListItemObject = TryCast(SelectedItem, VODListItemObject)

            If (isCustomItemSelected) Then
                vod = _CustomItem.VODParameter
            Else
                Return oListItemObject?.VODParameter
            End If

            Return vod
        End Get

        ' Derrived classes should check if the ObjectParameters is compatible
        Set(value As VODParameters)
            If value Is Nothing Then
            Else
                For Each item As VODListItemObject In Me.Items
                    Dim oRock = item.VODParameter
                    If (oRock IsNot Nothing) Then

                        If oRock.Equals(value) Then
                            Me.SelectedItem = item
                            Exit Property
                        End If
                    End If
                Next
            End If
        End Set
    End Property

    <DefaultValue(True)>
    Public Property ShowCustomItem As Boolean
        Get
            Return _ShowCustomitem
        End Get
        Set(value As Boolean)
            If value <> _ShowCustomitem Then
                ' The new value only takes effect at the next list update, which happens in
                ' Initialize, SetCustomItem, SelectEmptyItem and SelectCustomItem.
                _ShowCustomitem = value
            End If
        End Set
    End Property

    <DefaultValue(True)>
    Public Property ShowEmptyItem As Boolean
        Get
            Return _ShowEmptyitem
        End Get
        Set(value As Boolean)
            If value <> _ShowEmptyitem Then
                _ShowEmptyitem = value
            End If
        End Set
    End Property

    Public ReadOnly Property VODParameterItems As List(Of VODParameters)
        Get
            ' Before Initialize there is no list, so an empty one is returned.
            If _ItemList Is Nothing Then
                Return New List(Of VODParameters)
            End If
            ' There is one entry per list item, including the special items, so entries can be
            ' Nothing.
            Return _ItemList.Select(Function(i) i.VODParameter).ToList
        End Get
    End Property

    Public ReadOnly Property isEmptyItemSelected() As Boolean
        Get
            Return Me.SelectedItem Is _EmptyItem
        End Get
    End Property

    Public ReadOnly Property isCustomItemSelected() As Boolean
        Get
            Return Me.SelectedItem Is _CustomItem
        End Get
    End Property

    Public Sub Initialize(defaults As VODParameters())
        _ItemList = New BindingList(Of VODListItemObject)
        ' The list is still empty here, so the special items go to the front and the defaults are
        ' added after them.
        UpdateComboList()
        For Each o In defaults
            _ItemList.Add(New VODListItemObject(o))
        Next

        ' The list is filled before binding, so the control sees it complete.
        Me.DataSource = _ItemList
    End Sub

    Private Sub UpdateComboList()
        Dim newitemsource = New List(Of VODListItemObject)

        If _ShowEmptyitem Then
            newitemsource.Add(_EmptyItem)
        End If

        If _ShowCustomitem AndAlso
           (_CustomItem.VODParameter IsNot Nothing) Then newitemsource.Add(_CustomItem)

        ' The separator is added only when an empty or custom item comes before it.
        If newitemsource.Count > 0 Then
            ' Add a separator
            newitemsource.Add(_SeparatorItem)
        End If

        ' Try no to recreate the list if the contents are all fine
        Dim bUpdatePossible As Boolean = True
        ' The list is kept only if its head already holds the wanted items, by reference and in
        ' the same order.
        If (newitemsource.Count > _ItemList.Count) OrElse
           (newitemsource.Count = 0 AndAlso _ItemList.Contains(_SeparatorItem)) Then
            bUpdatePossible = False
        Else
            For i = 0 To newitemsource.Count - 1
                If newitemsource(i) IsNot _ItemList(i) Then
                    bUpdatePossible = False
                    Exit For
                End If
            Next
        End If

        If (bUpdatePossible) Then
        Else

            ' REBUILD THE LIST
            _ItemList.Remove(_EmptyItem)
            _ItemList.Remove(_CustomItem)
            _ItemList.Remove(_SeparatorItem)

            ' Reversing first and then inserting each item at index 0 restores the original order.
            ' Example: [Empty, Custom, Separator] reversed gives [Separator, Custom, Empty], and
            ' the inserts leave Empty, Custom, Separator at the head.
            newitemsource.Reverse()

            For Each o In newitemsource
                _ItemList.Insert(0, o)
            Next


        End If

    End Sub
    ''' <summary>
    ''' Updates the list and select the empty item
    ''' </summary>
    Public Sub SelectEmptyItem()
        UpdateComboList()
        SelectedItem = _EmptyItem
    End Sub

    ''' <summary>
    ''' Clears the selection item
    ''' </summary>
    Public Sub ClearSelection()
        SelectedItem = Nothing
    End Sub
    ''' <summary>
    ''' Updates the list and select the custom item
    ''' </summary>
    Public Sub SelectCustomItem()
        UpdateComboList()
        SelectedItem = _CustomItem
        ' The stored index is what a later separator selection falls back to.
        _lastSelectedIndex = SelectedIndex
    End Sub


    Public Overridable Sub SetCustomItem(vodparameters As VODParameters)
        If (_ItemList.Contains(_CustomItem)) Then
            ' An equal value leaves the item and the list untouched, so no PropertyChanged is
            ' raised and the list is not checked again.
            If _CustomItem.VODParameter.Equals(vodparameters) Then
                Exit Sub
            End If
        End If

        _CustomItem.VODParameter = vodparameters
        ' This also triggers the objectparameters or foreign key -> update needs to be done in derrived classes e.g. MatComboBox
        UpdateComboList()
    End Sub

    Public Overridable Function ContainsVODParameters(vodparameters As VODParameters) As Boolean
        For Each o As VODListItemObject In _ItemList
            ' Items without parameters are skipped. The first match wins, and the special items
            ' come before the defaults, so the custom item is found before a default that equals
            ' it.
            If o.VODParameter IsNot Nothing AndAlso o.VODParameter.Equals(vodparameters) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Overridable Function SelectVODItem(vodparameters As VODParameters) As Boolean
        For Each o As VODListItemObject In _ItemList
            If o.VODParameter IsNot Nothing AndAlso o.VODParameter.Equals(vodparameters) Then
                SelectedItem = o
                _lastSelectedIndex = SelectedIndex
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Tries to select the the vodparameters list item object. If not found, the item is set as custom item 
    ''' and selected
    ''' </summary>
    ''' <param name="vodparameters"></param>
    Public Overridable Sub SelectVODItemOrSetCustom(vodparameters As VODParameters)
        ' Nothing is shown as the empty item rather than as a custom entry.
        If vodparameters Is Nothing Then
            SelectEmptyItem()
            Exit Sub
        ElseIf SelectVODItem(vodparameters) Then
            ' Fine this item exist
        Else
            ' The custom item must hold the parameters before the list update, because it is only
            ' listed when its parameters are not Nothing.
            SetCustomItem(vodparameters)
            SelectCustomItem()
        End If
    End Sub

    Private Sub OnSelectedIndexChanged(sender As Object, e As EventArgs)
        ' Choosing the separator puts the selection back on the last real index. If the reset
        ' raises this handler again, the item is no longer the separator, so the restored index is
        ' stored.
        If SelectedItem Is _SeparatorItem Then
            'Set selection to previous selected index
            SelectedIndex = _lastSelectedIndex
        End If
        _lastSelectedIndex = SelectedIndex
    End Sub

End Class

' This object is bound to the DataSourceProvider as datatype
Partial Public Class VODListItemObject
    Implements INotifyPropertyChanged

    Public Const PI_VODPARAMETER = NameOf(VODParameter)
    Public Const PI_NAME = NameOf(Name)

    Public Sub New(vodParameter As VODParameters)
        _VODParameter = vodParameter
    End Sub

    Public Property EmptyVODParameterName As String
        Get
            Return _EmptyVODParameterName
        End Get
        Set(value As String)
            If Not String.Equals(_EmptyVODParameterName, value) Then
                _EmptyVODParameterName = value
                ' Name only depends on this text while no parameters are set.
                If _VODParameter Is Nothing Then
                    OnPropertyChanged(NameOf(Name))
                End If
            End If
        End Set
    End Property
    Private _EmptyVODParameterName As String

    Public Property VODParameter As VODParameters
        Set(value As VODParameters)
            ' The shared Equals accepts Nothing on either side.
            If Not Equals(_VODParameter, value) Then
                _VODParameter = value
                OnPropertyChanged(NameOf(VODParameter))
                OnPropertyChanged(NameOf(Name))
            End If
        End Set
        Get
            Return _VODParameter
        End Get
    End Property
    Private _VODParameter As VODParameters

    Public ReadOnly Property Name As String
        Get
            If _VODParameter Is Nothing Then Return EmptyVODParameterName
            Return _VODParameter.Name
        End Get
    End Property

    ' Performance penalty impacts for VisualProperties ColumnHeader as we convert !
    Public Overrides Function ToString() As String
        Return Name
    End Function

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

End Class
