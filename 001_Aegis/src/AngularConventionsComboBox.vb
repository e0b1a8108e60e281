' A combo box that lists angular conventions as multi-column rows: a name column plus one column
' for each of the four axes. The rows come from a binding list of wrapper items that is filled and
' bound in Initialize. SelectedConvention reads the wrapped convention from the selected row.
' Setting it selects an existing row whose convention is equal, or otherwise appends a new row and
' selects it. Initialize has to run before a new convention is assigned, because the setter adds
' to the list Initialize creates.
Imports System.ComponentModel
Imports UUBase.Common.Classes
Imports CalteNor
Imports calmeZo.Utilities.Strings

Public Class AngularConventionComboBox
    Inherits AegisComboBox
    Implements INotifyPropertyChanged

#Region "Property Changes"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#End Region

#Region "Properties, Args, Methods"

#Region "Members"

    ''' <summary>
    ''' Bound as the DataSource in Initialize, so rows added here appear in the drop-down.
    ''' </summary>
    Private _ConventionItem As BindingList(Of AngularConventionListItem)

#End Region

    ''' <summary>
    ''' Hidden from designer serialization, so the form designer does not write a selection into
    ''' generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedConvention() As AngularConverter

        Get
            ' TryCast yields Nothing when nothing is selected or the selected object is not a list
            ' item, and the getter then returns Nothing.
            Dim selectedItem = TryCast(MyBase.SelectedItem, AngularConventionListItem)
            If selectedItem IsNot Nothing Then
                Return selectedItem.Convention
            End If
            Return Nothing
        End Get
        Set(ByVal value As AngularConverter)

            ' Assigning Nothing leaves the current selection as it is.
            If value Is Nothing Then Return
            Dim oldSource As AngularConventionListItem = Nothing
            ' Linear search. The first row whose convention Equals the value is taken, so a
            ' duplicate row is never added for an equal convention.
            For Each itm As AngularConventionListItem In MyBase.Items
                Dim oldConv = itm.Convention
                If oldConv IsNot Nothing AndAlso oldConv.Equals(value) Then
                    oldSource = itm
                    Exit For
                End If
            Next

            If oldSource IsNot Nothing Then
                MyBase.SelectedItem = oldSource
                Return
            End If

            ' A convention with no Id is neither added nor selected, so the previous selection
            ' stays.
            If Not String.IsNullOrEmpty(value.Id) Then
                Dim newItem = New AngularConventionListItem(value)
                _ConventionItem.Add(newItem)
            Else
                Return
            End If

            ' Refreshes the control after the append, before the new row is selected.
            MyBase.Update()

            ' IndexOf of the last item is the last index, so this selects the row just appended.
            ' For example, with three rows already present, the new one sits at index 3.
            MyBase.SelectedItem = _ConventionItem(_ConventionItem.IndexOf(_ConventionItem.LastOrDefault()))
        End Set
    End Property

    Public Sub Initialize(conventions As IEnumerable(Of AngularConverter))
        ' These names must match the wrapper's public property names, since they select which
        ' bound properties become columns.
        Dim columns As New List(Of String) From {"Name", "NorthAxis", "SouthAxis", "EastAxis", "WestAxis"}
        MyBase.DropDownColumns = columns.ConvertToCsvList()

        ' One header per column, separated by newlines, in the same order as the column list.
        Dim headers As String = String.Join(
            Environment.NewLine,
            {
                My.Resources.UI_Strings.str_Name1,
                My.Resources.UI_Strings.str_North,
                My.Resources.UI_Strings.str_South,
                My.Resources.UI_Strings.str_East,
                My.Resources.UI_Strings.str_West
            })

        MyBase.DropDownColumnsHeaders = headers
        MyBase.EnablePopupResize = True
        MyBase.DropDownWidth = 300
        MyBase.DropDownHeight = 250

        ' Every generated column gets sorting and auto-sized width, with a minimum taken from its
        ' header.
        AddHandler MyBase.DataColumnCreated, Sub(sender, e)
                                                 e.ColumnHeader.SortingEnabled = True
                                                 e.ColumnHeader.Width.AutoSize = True
                                                 e.ColumnHeader.Width.AutoSizeMinHeader = True
                                             End Sub

        _ConventionItem = New BindingList(Of AngularConventionListItem)
        ' A Nothing or empty sequence leaves an empty bound list. Otherwise rows are added in Id
        ' order.
        If conventions IsNot Nothing AndAlso conventions.Count > 0 Then
            For Each convention As AngularConverter In conventions.OrderBy(Function(x) x.Id)
                _ConventionItem.Add(New AngularConventionListItem(convention))
            Next
        End If

        MyBase.DataSource = _ConventionItem
    End Sub
#End Region

End Class

Partial Public Class AngularConventionListItem
    Implements INotifyPropertyChanged

#Region "Property Changes"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#End Region

#Region "Properties, Args, Methods"
#Region "Members"

    Private _Convention As AngularConverter

#End Region

    ''' <summary>
    ''' The convention may be Nothing. Every display property then returns an empty string.
    ''' </summary>
    Public Sub New(convention As AngularConverter)
        _Convention = convention
    End Sub

#Region "Field-backed Properties"

    Public ReadOnly Property Convention As AngularConverter
        Get
            Return _Convention
        End Get
    End Property
    Public ReadOnly Property Name As String
        Get
            If _Convention IsNot Nothing Then
                ' The Id serves as both the Name column and the display text from ToString.
                Return _Convention.Id
            End If
            Return String.Empty
        End Get
    End Property
    Public ReadOnly Property NorthAxis As String
        Get
            If _Convention IsNot Nothing Then
                ' Prefix, value and postfix are joined with single spaces. For example, "a", "b",
                ' "c" gives "a b c", while empty parts still leave their separating spaces.
                Return String.Format("{0} {1} {2}", _Convention.NorthAxisPrefix, _Convention.NorthAxisValue, _Convention.NorthAxisPostfix)
            End If
            Return String.Empty
        End Get
    End Property
    Public ReadOnly Property SouthAxis As String
        Get
            If _Convention IsNot Nothing Then
                Return String.Format("{0} {1} {2}", _Convention.SouthAxisPrefix, _Convention.SouthAxisValue, _Convention.SouthAxisPostfix)
            End If
            Return String.Empty
        End Get
    End Property
    Public ReadOnly Property EastAxis As String
        Get
            If _Convention IsNot Nothing Then
                Return String.Format("{0} {1} {2}", _Convention.EastAxisPrefix, _Convention.EastAxisValue, _Convention.EastAxisPostfix)
            End If
            Return String.Empty
        End Get
    End Property
    Public ReadOnly Property WestAxis As String
        Get
            If _Convention IsNot Nothing Then
                Return String.Format("{0} {1} {2}", _Convention.WestAxisPrefix, _Convention.WestAxisValue, _Convention.WestAxisPostfix)
            End If
            Return String.Empty
        End Get
    End Property

#End Region

#Region "Constants"

    ''' <summary>
    ''' These constants hold the same property names as the column list in Initialize.
    ''' </summary>
    Public Const PI_NAME As String = "Name"
    Public Const PI_NORTH_AXIS As String = "NorthAxis"
    Public Const PI_SOUTH_AXIS As String = "SouthAxis"
    Public Const PI_EAST_AXIS As String = "EastAxis"
    Public Const PI_WEST_AXIS As String = "WestAxis"

#End Region

#End Region

    ''' <summary>
    ''' Gives the combo box its display text, the convention's Id, or an empty string when there is
    ''' no convention.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

End Class
