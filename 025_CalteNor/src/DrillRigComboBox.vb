' Lists drill rigs in a multi-column drop-down, each wrapped in a list item object, with an
' optional placeholder item that holds no rig. Initialize must run first: it sets the columns,
' builds the binding list sorted by ID and binds it as the data source. SelectedDrill and
' InitialDrill translate between rigs and list items, and SelectedDrill appends a rig it cannot
' find if that rig has a non-empty ID. UpdateBackColor compares the selection with InitialDrill to
' set isValueChanged, which raises PropertyChanged, and picks the background from the
' required-input and highlight state.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common.Core
Imports calmeZo.Utilities.Strings

Public Class DrillRigComboBox
	Inherits ComboBoxWithRequiredInput
	Implements INotifyPropertyChanged
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	Public Sub OnPropertyChanged(ByVal str As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
	End Sub
	''' <summary>
	''' The single placeholder item with no rig; isEmptyDrillSelected compares by reference, so it
	''' must be this instance that Initialize puts in the list.
	''' </summary>
	Private emptyDrill As New DrillRigListItemObject(Nothing)
	Private _bindingList As New BindingList(Of DrillRigListItemObject)
	Protected _initialDrill As DrillRig
	Public Const PI_INITIAL_EXPLOSIVE As String = "InitialDrill"
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property SelectedDrill() As DrillRig
		Get
				Dim drill As DrillRigListItemObject = TryCast(SelectedItem, DrillRigListItemObject)
					If drill IsNot Nothing Then
						Return drill.DrillRig
					Else
						Return Nothing
					End If
		End Get
		Set(ByVal value As DrillRig)
				' Assigning Nothing leaves the current selection as it is; use ClearSelection or
				' SelectEmptyDrill to deselect.
				If value Is Nothing Then
					Return
				End If
				' Matching uses DrillRig.Equals, so an equal rig that is a different instance
				' still selects the existing item rather than adding a duplicate.
				For Each item As DrillRigListItemObject In Items
					Dim expl As DrillRig = item.DrillRig
						If expl Is Nothing OrElse Not expl.Equals(value) Then
							Continue For
						End If
					SelectedItem = item
					Return
				Next item
				' A rig not found in the list is appended and selected only when its ID is
				' non-empty; otherwise the selection does not change.
				If Not value.ID Is Nothing AndAlso value.ID <> String.Empty Then
					Dim item = New DrillRigListItemObject(value) With {.DisplayBaseUnits = _displayBaseUnits}
					_bindingList.Add(item)
					Update()
					SelectedItem = item
				End If
		End Set
	End Property
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property InitialDrill() As DrillRig
		Get
			Return _initialDrill
		End Get
		Set(ByVal value As DrillRig)
			' Reference comparison, so assigning the same instance again skips reselection;
			' assigning Nothing is stored but does not change the selection.
			If value Is _initialDrill Then
				Return
			End If
			_initialDrill = value
			SelectedDrill = _initialDrill
		End Set
	End Property
	Private _initialValueHighlight As Boolean = False
	<DefaultValue(False)> _
	Public Property InitialValueHighlight() As Boolean
		Get
			Return _initialValueHighlight
		End Get
		Set(ByVal value As Boolean)
			If value = _initialValueHighlight Then
				Return
			End If
			_initialValueHighlight = value
			UpdateBackColor()
		End Set
	End Property
	Public ReadOnly Property Drills() As List(Of DrillRig)
		Get
			If _bindingList Is Nothing Then
				Return New List(Of DrillRig)()
			End If
			' When the placeholder is listed, it contributes a Nothing entry to the result.
			Return _bindingList.Select(Function(x) x.DrillRig).ToList()
		End Get
	End Property
	Public ReadOnly Property isEmptyDrillSelected() As Boolean
		Get
			Return SelectedItem Is emptyDrill
		End Get
	End Property
	Private _isValueChanged As Boolean = False
	Public Const PI_IS_VALUE_CHANGED As String = "isValueChanged"
	Public Property isValueChanged() As Boolean
		Get
			Return _isValueChanged
		End Get
		Private Set(ByVal value As Boolean)
			If value = _isValueChanged Then
				Return
			End If
			_isValueChanged = value
			OnPropertyChanged(PI_IS_VALUE_CHANGED)
		End Set
	End Property
	Public Sub Initialize(ByVal drills As IEnumerable(Of DrillRig), ByVal displayBaseUnits As Boolean, ByVal showEmpty As Boolean)
				_displayBaseUnits = displayBaseUnits
				' Column names must match the public property names of DrillRigListItemObject so
				' the drop-down can read them.
				Dim propList As New List(Of String) From { _
					"Name", _
					"Manufacturer" _
				}
				MyBase.DropDownColumns = propList.ConvertToCsvList()
				MyBase.DropDownColumnsHeaders = String.Join(Environment.NewLine, New String(){My.Resources.Strings.str_Name})
				MyBase.EnablePopupResize = True
				AddHandler DataColumnCreated, Sub(sender, e)
					e.ColumnHeader.Width.AutoSize = True
					e.ColumnHeader.Width.AutoSizeMinHeader = True
					e.ColumnHeader.SortingEnabled = True
				End Sub
				' Replaces the binding list, so rigs appended earlier by SelectedDrill are dropped
				' on each call.
				If showEmpty Then
					_bindingList = New BindingList(Of DrillRigListItemObject)() From { _
						emptyDrill _
					}
				Else
					_bindingList = New BindingList(Of DrillRigListItemObject)()
				End If
				If drills IsNot Nothing AndAlso drills.Count() > 0 Then
					Dim objects = drills.OrderBy(Function(x) x.ID)
					For Each rig As DrillRig In objects
						' Rigs equal to a default-constructed DrillRig, judged by DrillRig's
						' Equals, are left out.
						If Equals(New DrillRig(), rig) Then
							Continue For
						End If
						_bindingList.Add(New DrillRigListItemObject(rig) With {.DisplayBaseUnits = displayBaseUnits})
					Next rig
				End If
				DataSource = _bindingList
	End Sub
	Public Sub SelectEmptyDrill()
		SelectedItem = emptyDrill
	End Sub
	Public Sub ClearSelection()
		SelectedIndex = -1
	End Sub
	Protected Overrides Sub UpdateBackColor()
		If InitialValueHighlight Then
			' The shared Equals handles Nothing on either side, so with no selection and no
			' InitialDrill the value counts as unchanged.
			isValueChanged = Not Equals(SelectedDrill, InitialDrill)
		End If
		' Checked in order: not required gives white; no selection or the placeholder gives the
		' tint; a changed value, or highlighting turned off, gives white; otherwise the unchanged
		' initial value keeps the tint. For example, with highlighting on and the initial rig
		' still selected, isValueChanged is False and the tint stays.
		If Not ShowRequriedInput Then
			BackColor = Color.White
		ElseIf SelectedIndex < 0 OrElse isEmptyDrillSelected Then
			BackColor = Color.FromArgb(255, 251, 237)
		ElseIf isValueChanged OrElse Not InitialValueHighlight Then
			BackColor = Color.White
		Else
			BackColor = Color.FromArgb(255, 251, 237)
		End If
	End Sub
	Private _displayBaseUnits As Boolean
End Class

''' <summary>
''' A bindable row for one rig; a Nothing rig makes it the placeholder, whose text comes from
''' EmptyDrillName.
''' </summary>
Public Class DrillRigListItemObject
	Implements INotifyPropertyChanged
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	Public Sub OnPropertyChanged(ByVal str As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
	End Sub

    Public Property EmptyDrillName() As String
		Get
				Return _emptyDrillName
		End Get
		Set(ByVal value As String)
				If (String.Equals(_emptyDrillName, value)) Then
					Return
				End If
				_emptyDrillName = value
				' The notification is raised only for the placeholder, because Name shows
				' _emptyDrillName only when there is no rig.
				If _drill Is Nothing Then
					OnPropertyChanged(PI_NAME)
				End If
		End Set
	End Property
	Public Sub New(ByVal drill As DrillRig)
		_drill = drill
	End Sub
	Private _displayBaseUnits As Boolean
	Private _drill As DrillRig
	Public Property DisplayBaseUnits() As Boolean
		Get
				Return _displayBaseUnits
		End Get
		Set(ByVal value As Boolean)
				If _displayBaseUnits = value Then
					Return
				End If
				_displayBaseUnits = value
				OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
		End Set
	End Property
	Public ReadOnly Property DrillRig() As DrillRig
		Get
				Return _drill
		End Get
	End Property
	''' <returns>name of drill or EmptyDrillName when the DirllRig is empty</returns>
	Public ReadOnly Property Name() As String
		Get
				If _drill IsNot Nothing Then
					Return _drill.ID
				Else
					Return _emptyDrillName
				End If
		End Get
	End Property
	Public ReadOnly Property Manufacturer() As String
		Get
				If _drill IsNot Nothing Then
					Return _drill.Manufacturer
				Else
					' The placeholder shows its name in the Manufacturer column too.
					Return _emptyDrillName
				End If
		End Get
	End Property
	Public Const PI_NAME As String = "Name"
	Public Const PI_MANUFACTURER As String = "Manufacturer"
	Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"
	Public ReadOnly Property ID() As String
		Get
				If _drill IsNot Nothing Then
					Return _drill.ID
				Else
					' The placeholder reports an empty ID rather than Nothing.
					Return String.Empty
				End If
		End Get
	End Property
	Public Overrides Function ToString() As String
		' The text shown for a row is the rig's ID, or the placeholder name.
		Return Name
	End Function
	Public Const PI_ID As String = "Id"
	Private _emptyDrillName As String
End Class
