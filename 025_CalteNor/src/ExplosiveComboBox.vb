' Shows a list of explosives in a multi-column drop-down. Each explosive is wrapped in a list item
' object, and the wrappers are kept in a binding list that becomes the data source. One shared
' placeholder item always sits first in that list. Initialize builds the list and must run before
' an unknown explosive can be appended through SelectedExplosive. InitialExplosive selects through
' SelectedExplosive, and UpdateBackColor compares the current selection with it to set
' isValueChanged and the back color.
Imports System.Drawing
Imports DevComponents.DotNetBar.Controls
Imports calmeZo.Utilities.Strings
Imports System.ComponentModel
Imports UUBase.Common.Core

Public Class ExplosiveComboBox : Inherits CalteNor.ComboBoxWithRequiredInput
    Implements INotifyPropertyChanged

#Region "Database Binding"
    ''' <summary>
    ''' Single placeholder wrapping Nothing. isEmptyExplosiveSelected and SelectEmptyExplosive
    ''' compare by reference against this instance, and EmptyItemText renames it, so it is never
    ''' replaced.
    ''' </summary>
    Private m_ExplosiveListItemObject As New ExplosiveListItemObject(Nothing)
    ''' <summary>
    ''' Stays Nothing until Initialize runs, so UpdateUnitSystem returns early and Explosives
    ''' returns an empty list until then.
    ''' </summary>
    Private m_ExplosiveListItemObjects As BindingList(Of ExplosiveListItemObject)
#End Region

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public so callers can raise notifications too; inside this class only isValueChanged raises
    ''' it.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private m_DisplayBaseUnits As Boolean = False
    Public Property DisplayBaseUnits As Boolean
        Get
            Return m_DisplayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' Skipping an unchanged value avoids walking every item again.
            If value = Me.m_DisplayBaseUnits Then
                Return
            End If
            Me.m_DisplayBaseUnits = value
            UpdateUnitSystem()
        End Set
    End Property
    ''' <summary>
    ''' Updates only the items that already exist. Items created later get the flag when they are
    ''' constructed.
    ''' </summary>
    Private Sub UpdateUnitSystem()
        If (Me.m_ExplosiveListItemObjects Is Nothing) Then
            Return
        End If
        Dim item As ExplosiveListItemObject = Nothing
        For Each item In Me.m_ExplosiveListItemObjects
            If Not item Is Nothing Then
                item.DisplayBaseUnits = DisplayBaseUnits
            End If
        Next
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedExplosive As Explosive
        Get
            Dim selected As ExplosiveListItemObject = TryCast(MyBase.SelectedItem, ExplosiveListItemObject)
            If (Not selected Is Nothing) Then
                Return selected.Explosive
            End If
            Return Nothing
        End Get
        Set(ByVal value As Explosive)

#If CONFIG <> _COMPAKT_READER Then 
            ' In builds other than the reader configuration, a null value leaves the current
            ' selection untouched.
            If (value Is Nothing) Then
                Return
            End If
#End If

            Dim item As ExplosiveListItemObject = Nothing
            ' Matches with Explosive.Equals and stops at the first hit. Items whose Explosive is
            ' Nothing never match.
            For Each item In MyBase.Items
                Dim itemExplosive As Explosive = item.Explosive
                If (Not itemExplosive Is Nothing AndAlso itemExplosive.Equals(value)) Then
                    MyBase.SelectedItem = item
                    Return
                End If
            Next

            '// The explosive was not found in the list, add now
            If (String.IsNullOrEmpty(value.Name) OrElse String.IsNullOrEmpty(value.ID)) Then
                ' An explosive with no name or no ID is neither found nor added, so the previous
                ' selection stays.
                Return
            End If

            Dim newItem As New ExplosiveListItemObject(value) With {
                .DisplayBaseUnits = Me.m_DisplayBaseUnits
            }

            ' Adding to the bound BindingList makes the new entry appear in the drop-down. Update
            ' repaints the control before the new entry is selected.
            Me.m_ExplosiveListItemObjects.Add(newItem)
            MyBase.Update()
            MyBase.SelectedItem = newItem
        End Set
    End Property

#Region "Initial Item"
    Public Const PI_INITIAL_EXPLOSIVE As String = "InitialExplosive"
    Protected _initialExplosive As Explosive

    <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property InitialExplosive As Explosive
        Get
            Return Me._initialExplosive
        End Get
        Set(ByVal value As Explosive)
            ' Compares references, so an equal but distinct object is still stored and reselected.
            If value Is Me._initialExplosive Then
                Return
            End If
            Me._initialExplosive = value
            ' Selecting through SelectedExplosive appends the initial explosive if it is not yet
            ' in the list.
            Me.SelectedExplosive = Me._initialExplosive
        End Set
    End Property

    Private m_InitialValueHighlight As Boolean = False
    <DefaultValue(False)> _
    Public Property InitialValueHighlight As Boolean
        Get
            Return Me.m_InitialValueHighlight
        End Get
        Set(ByVal value As Boolean)
            If (value = Me.m_InitialValueHighlight) Then
                Return
            End If
            Me.m_InitialValueHighlight = value
            ' Recomputes isValueChanged and the back color at once.
            Me.UpdateBackColor()
        End Set
    End Property
#End Region

#Region "SQL Support"
    ''' <summary>
    ''' Provides the explosives contained in the list
    ''' </summary>
    Public ReadOnly Property Explosives() As System.Collections.Generic.List(Of Explosive)
        Get
            If (Me.m_ExplosiveListItemObjects Is Nothing) Then
                Return (New System.Collections.Generic.List(Of Explosive))
            End If

            ' The placeholder is part of the list, so its Explosive comes first in the result.
            Return (From n In Me.m_ExplosiveListItemObjects Select n.Explosive).ToList()
        End Get
    End Property
#End Region

#Region "Is Selected Explosive Empty"
    ''' <summary>
    ''' Determines whether or not the the SelectedItem in the ComboBox is set to the
    ''' earlier placed EmptyExplosive object.
    ''' </summary>
    ''' <remarks>
    ''' This function is required, because if the Empty explosive object is checked for being null or
    ''' string empty. The ComboBox will try to update the SelectedIndexChanged property through binding.
    ''' As was never able to determine the source of this error, instead this function really helped
    ''' over watching for the lingering changes.
    ''' </remarks>
    Public ReadOnly Property isEmptyExplosiveSelected As Boolean
        Get
            ' Checks identity with the placeholder instead of testing for a null or empty name.
            Return (MyBase.SelectedItem Is m_ExplosiveListItemObject)
        End Get
    End Property

    Private m_IsValueChanged As Boolean = False

    ''' <summary>
    ''' Determines whether or not the value has changed from the initial explosive
    ''' </summary>
    Public Property isValueChanged() As Boolean
        Get
            Return Me.m_IsValueChanged
        End Get
        Private Set(ByVal value As Boolean)

            ' PropertyChanged fires only when the flag actually flips.
            If (value = Me.m_IsValueChanged) Then
                Return
            End If

            Me.m_IsValueChanged = value
            OnPropertyChanged(PI_IS_VALUE_CHANGED)
        End Set
    End Property
#End Region

#Region "Empty combobox item"
    Public Const PI_IS_VALUE_CHANGED As String = "isValueChanged"
    ''' <summary>
    ''' Stored as Object and read back through CStr.
    ''' </summary>
    Private m_EmptyItemText As Object

    Public Property EmptyItemText As String
        Get
            Return CStr(Me.m_EmptyItemText)
        End Get
        Set(ByVal value As String)
            Me.m_EmptyItemText = value
            ' Copies the text into the placeholder so the empty entry shows it.
            Me.m_ExplosiveListItemObject.EmptyExplosiveName = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Each call replaces the item list: the placeholder first, then the non-empty explosives
    ''' sorted by Name. Its whole body is compiled out in the reader configuration.
    ''' </summary>
    Public Sub Initialize(ByVal explosives As IEnumerable(Of Explosive), ByVal displayBaseUnits As Boolean)


#If CONFIG <> _COMPAKT_READER Then
        ' Set directly instead of through DisplayBaseUnits, because each new item receives the
        ' flag when it is constructed.
        Me.m_DisplayBaseUnits = displayBaseUnits

        Dim columns = New System.Collections.Generic.List(Of String) From {
                ExplosiveListItemObject.PI_NAME,
                ExplosiveListItemObject.PI_DENSITY,
                ExplosiveListItemObject.PI_MANUFACTURER
            }

        ' The column names and the headers below are in the same order, so header i labels column
        ' i.
        Me.DropDownColumns = columns.ConvertToCsvList()
        Me.DropDownColumnsHeaders = System.String.Join(Environment.NewLine, My.Resources.Strings.str_Name, My.Resources.Strings.str_Density, My.Resources.Strings.str_Manufacturer)
        Me.EnablePopupResize = True
        Me.DropDownWidth = 480
        Me.DropDownHeight = 250

        ' Every column created from the data gets an automatic width and sorting.
        AddHandler Me.DataColumnCreated,
            Sub(sender, e)
                e.ColumnHeader.Width.AutoSize = True
                e.ColumnHeader.Width.AutoSizeMinHeader = True
                e.ColumnHeader.SortingEnabled = True
            End Sub

        Me.m_ExplosiveListItemObjects = New BindingList(Of ExplosiveListItemObject)()

        'Add the empty explosive item as the first entry of the combo box
        Me.m_ExplosiveListItemObjects.Add(m_ExplosiveListItemObject)

        ' For example, explosives named B and A give the list placeholder, A, B. Explosives whose
        ' isEmpty is true are dropped.
        If (Not explosives Is Nothing AndAlso explosives.Count > 0) Then
            Dim ordered = From n In explosives Order By n.Name
            For Each o In ordered
                If (Not o.isEmpty) Then
                    Me.m_ExplosiveListItemObjects.Add(New ExplosiveListItemObject(o) With {
                            .DisplayBaseUnits = displayBaseUnits
                        })
                End If
            Next
        End If

        ' The data source is set last, so binding sees the complete list.
        MyBase.DataSource = Me.m_ExplosiveListItemObjects
#End If

    End Sub

    Public Sub SelectEmptyExplosive()
        MyBase.SelectedItem = m_ExplosiveListItemObject
    End Sub

    Public Sub ClearSelection()
        ' Leaves nothing selected. This is different from selecting the placeholder, so
        ' isEmptyExplosiveSelected becomes False.
        MyBase.SelectedItem = Nothing
    End Sub

    Protected Overrides Sub UpdateBackColor()
        If MyBase.Enabled Then
            If (Me.InitialValueHighlight) Then
                ' Updated only while highlighting is on; otherwise the last value stays.
                ' Object.Equals treats two Nothing values as equal.
                Me.isValueChanged = (Not Object.Equals(Me.SelectedExplosive, Me.InitialExplosive))
            End If
            ' The highlight color is used only when ShowRequriedInput is on and either the
            ' placeholder is selected or, with highlighting on, the selection still equals
            ' InitialExplosive. Otherwise the color is white. Example: highlight on and selection
            ' equal to the initial value gives isValueChanged False, so the highlight color is
            ' used.
            Me.BackColor = If(((MyBase.ShowRequriedInput AndAlso Me.isEmptyExplosiveSelected) OrElse (MyBase.ShowRequriedInput AndAlso (Not Me.isValueChanged AndAlso Me.InitialValueHighlight))), Color.FromArgb(255, 251, 237), Color.White)
        Else
            Me.BackColor = MyBase.GetDisabledColor()
        End If
    End Sub
End Class
