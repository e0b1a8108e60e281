Imports System.Collections.ObjectModel
Imports System.ComponentModel

''' <summary>
''' The rings of a ring set, one row each with a check box: the checked rings (<see cref="Rings"/>) are those a
''' multi-ring form works on. Rows can be marked (edited, surveyed, in a blast, locked), and locked rings can be
''' made uncheckable. The selected ring is the ring the "before", "after" and "active" selections count from.
''' </summary>
Public Class MultiRingSelectionControl
    Inherits UserControl

    Private Shared ReadOnly EditedColor As Color = Color.DarkOrange
    Private Shared ReadOnly SurveyedColor As Color = Color.SeaGreen
    Private Shared ReadOnly BlastColor As Color = Color.RoyalBlue
    Private Shared ReadOnly LockedColor As Color = Color.Gray

    ''' <summary>The user selected another row.</summary>
    Public Event SelectedRingChanged(sender As Object, e As EventArgs)

    Private WithEvents _list As ListView
    Private ReadOnly _rings As New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of RingEntity)
    Private _dataSource As IEnumerable(Of RingEntity)
    Private _ringSet As RingSet
    Private _selectedRing As RingEntity
    Private _makeLockedRingsUncheckable As Boolean
    Private _rebuilding As Boolean

    Public Sub New()
        _list = New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .CheckBoxes = True, .FullRowSelect = True,
                                   .HideSelection = False, .HeaderStyle = ColumnHeaderStyle.None, .MultiSelect = True}
        _list.Columns.Add(String.Empty)
        Controls.Add(_list)
    End Sub

#Region "What is shown"
    ''' <summary>The checked rings, in the order of the rows.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Rings As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of RingEntity)
        Get
            Return _rings
        End Get
    End Property

    ''' <summary>The ring set whose rings are listed.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RingSet As RingSet
        Get
            Return _ringSet
        End Get
        Set(value As RingSet)
            _ringSet = value
            If value IsNot Nothing AndAlso _selectedRing Is Nothing Then _selectedRing = value.SelectedRing
            RebuildRingRows()
        End Set
    End Property

    ''' <summary>The rings listed when they are not those of <see cref="RingSet"/> (Nothing: the ring set's rings).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataSource As IEnumerable(Of RingEntity)
        Get
            Return _dataSource
        End Get
        Set(value As IEnumerable(Of RingEntity))
            _dataSource = value
            RebuildRingRows()
        End Set
    End Property

    ''' <summary>The active ring: the row shown selected.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedRing As RingEntity
        Get
            Return _selectedRing
        End Get
        Set(value As RingEntity)
            _selectedRing = value
            For Each item As ListViewItem In _list.Items
                item.Selected = item.Tag Is value
            Next
        End Set
    End Property

    ''' <summary>Locked rings (all their holes locked) cannot be checked.</summary>
    <DefaultValue(False)>
    Public Property MakeLockedRingsUncheckable As Boolean
        Get
            Return _makeLockedRingsUncheckable
        End Get
        Set(value As Boolean)
            _makeLockedRingsUncheckable = value
            If value Then
                For Each item As ListViewItem In _list.Items
                    If IsLocked(item) Then item.Checked = False
                Next
            End If
        End Set
    End Property

    ''' <summary>Lists the rings again (after rings were added or removed), keeping the checks of those that remain.</summary>
    Public Sub RebuildRingRows()
        Dim listed As IEnumerable(Of RingEntity) = If(_dataSource, If(_ringSet?.RingEntities, Enumerable.Empty(Of RingEntity)()))
        Dim wasChecked As New HashSet(Of RingEntity)(_rings)
        _rebuilding = True
        _list.BeginUpdate()
        _list.Items.Clear()
        For Each ringEntity As RingEntity In listed
            Dim item As New ListViewItem(ringEntity.Id) With {.Tag = ringEntity, .Checked = wasChecked.Contains(ringEntity)}
            item.Selected = ringEntity Is _selectedRing
            _list.Items.Add(item)
        Next
        _list.Columns(0).Width = -2
        _list.EndUpdate()
        _rebuilding = False
        UpdateRings()
    End Sub

    Private Function Ring(item As ListViewItem) As RingEntity
        Return CType(item.Tag, RingEntity)
    End Function

    Private Function IsLocked(item As ListViewItem) As Boolean
        Return Ring(item).AllHolesAreLocked
    End Function
#End Region

#Region "Checking"
    Private Sub SetChecks(isChecked As Func(Of Integer, ListViewItem, Boolean))
        _rebuilding = True
        For i As Integer = 0 To _list.Items.Count - 1
            _list.Items(i).Checked = isChecked(i, _list.Items(i))
        Next
        _rebuilding = False
        UpdateRings()
    End Sub

    Private Function IndexOf(ring As RingEntity) As Integer
        For i As Integer = 0 To _list.Items.Count - 1
            If _list.Items(i).Tag Is ring Then Return i
        Next
        Return -1
    End Function

    ''' <summary>The row the "before" and "after" selections count from: the selected row, else the active ring.</summary>
    Private Function ReferenceIndex() As Integer
        If _list.SelectedIndices.Count > 0 Then Return _list.SelectedIndices(0)
        Return IndexOf(_selectedRing)
    End Function

    Public Sub SelectAll()
        SetChecks(Function(i, item) True)
    End Sub

    Public Sub ClearSelection()
        SetChecks(Function(i, item) False)
    End Sub

    Public Sub InvertSelection()
        SetChecks(Function(i, item) Not item.Checked)
    End Sub

    ''' <summary>Checks the first, third, fifth ... rows and unchecks the others.</summary>
    Public Sub SelectEven()
        SetChecks(Function(i, item) i Mod 2 = 0)
    End Sub

    ''' <summary>Checks the active ring.</summary>
    Public Sub SelectActiveRing()
        Dim index As Integer = IndexOf(_selectedRing)
        If index >= 0 Then SetChecks(Function(i, item) item.Checked OrElse i = index)
    End Sub

    ''' <summary>Checks the rings up to the active ring, that ring included, and unchecks the rest.</summary>
    Public Sub SelectBeforeActive()
        Dim index As Integer = IndexOf(_selectedRing)
        SetChecks(Function(i, item) i <= index)
    End Sub

    ''' <summary>Checks the rings from the active ring on, that ring included, and unchecks the rest.</summary>
    Public Sub SelectAfterActive()
        Dim index As Integer = IndexOf(_selectedRing)
        SetChecks(Function(i, item) index >= 0 AndAlso i >= index)
    End Sub

    ''' <summary>Checks the rings up to the selected row, that row included, and unchecks the rest.</summary>
    Public Sub SelectAllBeforeSelected()
        Dim index As Integer = ReferenceIndex()
        SetChecks(Function(i, item) i <= index)
    End Sub

    ''' <summary>Checks the rings from the selected row on, that row included, and unchecks the rest.</summary>
    Public Sub SelectAllAfterSelected()
        Dim index As Integer = ReferenceIndex()
        SetChecks(Function(i, item) index >= 0 AndAlso i >= index)
    End Sub

    Private Sub _list_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles _list.ItemCheck
        If e.NewValue = CheckState.Checked AndAlso _makeLockedRingsUncheckable AndAlso IsLocked(_list.Items(e.Index)) Then
            e.NewValue = CheckState.Unchecked
        End If
    End Sub

    Private Sub _list_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles _list.ItemChecked
        If Not _rebuilding Then UpdateRings()
    End Sub

    Private Sub _list_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _list.SelectedIndexChanged
        If _list.SelectedItems.Count = 1 AndAlso _list.SelectedItems(0).Tag IsNot _selectedRing Then
            _selectedRing = Ring(_list.SelectedItems(0))
            RaiseEvent SelectedRingChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>Brings <see cref="Rings"/> in step with the checks (each change raises its CollectionChanged).</summary>
    Private Sub UpdateRings()
        Dim isChecked As New List(Of RingEntity)
        For Each item As ListViewItem In _list.Items
            If item.Checked AndAlso Not (_makeLockedRingsUncheckable AndAlso IsLocked(item)) Then isChecked.Add(Ring(item))
        Next
        For Each ringEntity In _rings.ToList()
            If Not isChecked.Contains(ringEntity) Then _rings.Remove(ringEntity)
        Next
        For i As Integer = 0 To isChecked.Count - 1
            If Not _rings.Contains(isChecked(i)) Then _rings.Insert(Math.Min(i, _rings.Count), isChecked(i))
        Next
    End Sub
#End Region

#Region "Marking"
    Private Sub Mark(isMarked As Func(Of RingEntity, Boolean), color As Color)
        For Each item As ListViewItem In _list.Items
            If isMarked(Ring(item)) Then item.ForeColor = color
        Next
    End Sub

    Public Sub ClearMarkings()
        For Each item As ListViewItem In _list.Items
            item.ForeColor = _list.ForeColor
        Next
    End Sub

    ''' <summary>Marks the rings whose holes, charges or primers were edited by hand (as the predicate tells).</summary>
    Public Sub MarkRingsAsEdited(isEdited As Func(Of RingEntity, Boolean))
        Mark(isEdited, EditedColor)
    End Sub

    ''' <summary>Marks the rings that hold surveyed holes.</summary>
    Public Sub MarkRingsAsSurveyed()
        Mark(Function(r) r.ContainsSurveyedHoles, SurveyedColor)
    End Sub

    ''' <summary>Marks the rings that belong to a blast of the scenario.</summary>
    Public Sub MarkBlastRings()
        Dim blasts = _ringSet?.Scenario?.Blasts
        If blasts Is Nothing Then Return
        Mark(Function(r) blasts.Any(Function(b) b.RingEntities.Contains(r)), BlastColor)
    End Sub

    ''' <summary>Marks the rings all of whose holes are locked.</summary>
    Public Sub MarkRingsAsLocked()
        Mark(Function(r) r.AllHolesAreLocked, LockedColor)
    End Sub
#End Region

End Class
