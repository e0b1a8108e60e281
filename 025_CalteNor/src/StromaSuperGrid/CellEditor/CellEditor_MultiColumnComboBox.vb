Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Extensions
Imports UUBase.Common.BindingList

Namespace StromaSuperGrid.CellEditor
    ''' <summary>
    ''' Drop-down editor that lists only the items whose filter property equals the edited row's,
    ''' disables flagged items, formats Double values and locks per row.
    ''' </summary>
    Public Class CellEditor_MultiColumnComboBox
        Inherits GridComboBoxExEditControl

#Region "PrivateMembers"
        Private _Data As BindingList(Of Object)
        Private _FilterProperty As String
        Private _DisplayProperty As String
        Private _RoundingProvider As Rounding
        Private _DisablingProperty As String
        Private _DisplayBaseUnits As Boolean
        Private _DisplayUnitsInHeader As Boolean
        Private _UnitConverter As UnitConverter
        Private _LockComboBoxField As String
        Private _ActiveObject As Object
        Private _RowHeight As Integer
        Private _MaxHeight As Integer
        Private _MinHeight As Integer
#End Region

        ''' <summary>
        ''' The editor a ColumnComboBox makes from its argument: the list, the drop-down's columns and
        ''' headers, the value and display properties, filtering, disabling, rounding, units and lock
        ''' field. The drop-down is one item high at least and as high as its items up to
        ''' MaxDropDownItems.
        ''' </summary>
        Public Sub New(args As MultiColumnComboBoxInputArgument)
            _Data = args.Data
            _FilterProperty = args.FilterProperty
            _DisplayProperty = args.DisplayProperty
            _RoundingProvider = args.RoundingProvider
            _DisablingProperty = args.DisablingProperty
            _DisplayBaseUnits = args.DisplayBaseUnits
            _DisplayUnitsInHeader = args.DisplayUnitsInHeader
            _UnitConverter = args.UnitConverter
            _LockComboBoxField = args.LockComboBoxField
            _RowHeight = ItemHeight
            _MinHeight = ItemHeight
            _MaxHeight = ItemHeight * MaxDropDownItems

            AddHandler DataColumnCreated, AddressOf ComboBox_DataColumnCreated
            If args.ColumnFields IsNot Nothing Then DropDownColumns = String.Join(",", args.ColumnFields)
            If args.ColumnHeaders IsNot Nothing Then DropDownColumnsHeaders = String.Join(vbCrLf, args.ColumnHeaders)
            ValueMember = args.ValueProperty
            DisplayMember = args.DisplayProperty
            If _Data IsNot Nothing Then AddHandler _Data.ListChanged, AddressOf UpdateDropDownHeight
        End Sub

#Region "Events"
        ''' <summary>
        ''' Hooks each drop-down column's tree so that every item node can be disabled and every
        ''' value formatted.
        ''' </summary>
        Protected Sub ComboBox_DataColumnCreated(sender As Object, e As DataColumnEventArgs)
            AddHandler e.ColumnHeader.AdvTree.DataNodeCreated, AddressOf ComboBox_RowInDropDownCreated
            ' Turned on so that the Format handler below is applied to the shown values.
            e.ColumnHeader.AdvTree.FormattingEnabled = True
            AddHandler e.ColumnHeader.AdvTree.Format, AddressOf ComboBox_FormatValue
        End Sub

        Protected Overridable Sub ComboBox_RowInDropDownCreated(sender As Object, e As DataNodeEventArgs)
            ' Any non-Nothing value disables the item, including False or zero.
            If CallByName(e.DataItem, _DisablingProperty, vbGet) IsNot Nothing Then
                e.Node.Enabled = False
            End If
        End Sub
#End Region

        Public Overrides Sub InitializeContext(cell As GridCell, style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
            MyBase.InitializeContext(cell, style)

            Try
                Dim previousNotify As INotifyPropertyChanged = TryCast(_ActiveObject, INotifyPropertyChanged)
                If previousNotify IsNot Nothing Then
                    RemoveHandler previousNotify.PropertyChanged, AddressOf ListenToCubeEdits
                End If
                _ActiveObject = cell.GridRow.DataItem

                ' Without a row data item, no filtering, locking or change listening is set up.
                If Not _ActiveObject Is Nothing Then
                    If Not _Data Is Nothing Then
                        ' Rebuilt on every edit, so each row sees only the items matching its own
                        ' filter value.
                        Dim filteredData As New BindingList(Of Object)
                        ' List items (rows)
                        For Each listO As Object In _Data
                            ' Check if list item/row has current unit
                            Dim rowValue As Object = If(_FilterProperty Is Nothing, Nothing, CallByName(listO, _FilterProperty, vbGet))
                            Dim activeValue As Object = If(_FilterProperty Is Nothing, Nothing, CallByName(_ActiveObject, _FilterProperty, vbGet))
                            ' Equals also matches when both values are Nothing.
                            If Equals(rowValue, activeValue) Then
                                filteredData.Add(listO)
                            End If
                        Next
                        MyBase.DataSource = filteredData
                        ' Set the DropDownHeight of the editor to fit the number of rows.
                        ' In case of a null datasource, the minimum height is used to give the dropdown an initial, non-zero size,
                        ' so the user is notified that items could appear.
                        MyBase.DropDownHeight = If(filteredData Is Nothing, _MinHeight, Math.Min(Math.Max(filteredData.Count * _RowHeight, _MinHeight), _MaxHeight))
                    End If

                    ' Lock combobox (if requested)
                    SetReadOnly(_LockComboBoxField, _ActiveObject)

                    ' When changes are made to the GridRow DataItem, the editor is not updated and cleared
                    ' because a user has locked it and filled the cell with values. So here, we subscribe to some
                    ' notification to update te locking status and re-initialize editing components.
                    ' The numebr of changes we listen to is limitted only to those affecting the editor state.
                    Dim iNotifyObject As INotifyPropertyChangedNotification = TryCast(_ActiveObject, INotifyPropertyChangedNotification)
                    If iNotifyObject IsNot Nothing Then
                        AddHandler CType(iNotifyObject, INotifyPropertyChanged).PropertyChanged, AddressOf ListenToCubeEdits
                    End If
                Else
                    Exit Sub
                End If

            Catch ex As MissingMemberException
                ' A configured property name that the item type lacks ends up here and is rethrown
                ' with a common message.
                Throw New Exception(My.Resources.Common_DataBinding_MissingMemberException)
            End Try
        End Sub

#Region "PrivateMethods"
        Private Sub ComboBox_FormatValue(sender As Object, e As TreeConvertEventArgs)
            ' Only Double values are converted or rounded; other types show unchanged.
            If TypeOf e.Value Is Double Then
                Dim value As Double = CDbl(e.Value)
                If Not _DisplayBaseUnits AndAlso _UnitConverter IsNot Nothing Then
                    value = _UnitConverter.ConvertFromBase(value)
                End If
                ' e.Value is replaced only when a rounding provider is set; without one, the cell
                ' keeps the unconverted Double.
                If _RoundingProvider IsNot Nothing Then
                    e.Value = _RoundingProvider.RoundToString(value)
                End If
            End If
        End Sub

        Private Sub SetReadOnly(lockComboBoxField As String, activeStep As Object)
            ' An empty or missing field name leaves the cell's current ReadOnly state as it is.
            If lockComboBoxField Is Nothing OrElse activeStep Is Nothing Then
                Exit Sub
            End If
            If String.IsNullOrEmpty(lockComboBoxField) Then
                Exit Sub
            End If

            MyBase.EditorCell.ReadOnly = CBool(CallByName(activeStep, lockComboBoxField, vbGet))
        End Sub

        Private Sub ListenToCubeEdits(sender As Object, e As PropertyChangedEventArgs)
            Dim argEvent = TryCast(e, PropertyNotificationEventArgs)
            ' All properties are listened too. The list is reduced to relevant ones.
            If argEvent Is Nothing OrElse argEvent.Item IsNot _ActiveObject Then
                Exit Sub
            End If

            ' Any property change on that row re-reads the lock, whichever property it was.
            SetReadOnly(_LockComboBoxField, _ActiveObject)
        End Sub

        Private Sub UpdateDropDownHeight(sender As Object, e As EventArgs)
            MyBase.DropDownHeight = If(_Data Is Nothing, _MinHeight, Math.Min(Math.Max(_Data.Count * _RowHeight, _MinHeight), _MaxHeight))
        End Sub
#End Region

    End Class
End Namespace
