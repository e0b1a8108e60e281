' Runs one chosen bulk operation on the checked rings, holes, charges or priming points of the
' active scenario, and puts the rings back if the dialog is not confirmed. The constructor
' snapshots the ring states before anything changes. Choosing an operation builds the operation
' object and its parameter control, then rebuilds the selection tree for the object kind that
' operation targets. OK and Apply both run the operation, but only closing with OK keeps the
' changes: every other close restores the snapshots, including changes already made with Apply.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports CalteNor
Imports UUBase.Common.Core.Interfaces

Public Class BulkOpForm

    Public Class Settings
        Implements IBindableObject

        ''' <summary>
        ''' Unit system the selection tree displays values in; SetupFiltering reads it each time the
        ''' tree is rebuilt.
        ''' </summary>
        Public Property Metric As UUBase.Common.Math.UnitEnumerations.GeneralUnitType

        Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements IBindableObject.PropertyChanged

        Public Function Clone() As IBindableObject Implements IBindableObject.Clone
            ' The copy carries only Metric, the one value this class holds.
            Return New Settings() With {.Metric = Metric}
        End Function

        Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
            ' Relies on an implicit conversion, so the item passed in is expected to be a Settings
            ' instance.
            Dim item_converted As Settings = item
            Me.Metric = item_converted.Metric
        End Sub
    End Class


    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum BulkOperation
        <LocalizableDescription("str_Delete")> Delete
        <LocalizableDescription("str_Delete_Hole")> DeleteHoles
        <LocalizableDescription("str_Delete_Charge")> DeleteCharges
        <LocalizableDescription("str_Delete_Priming_Point")> DeletePrimePoints
        <LocalizableDescription("str_Change_Hole_Diameters")> ChangeHoleDiameter
        <LocalizableDescription("str_Split_Charge")> SplitCharge
    End Enum

    Public Enum ContextLevel
        Scenario
        Stope
        Ring
    End Enum

    ''' <summary>
    ''' Indexed by the integer value of a BulkOperation, so its order must match the enum's
    ''' declaration order. For example, DeletePrimePoints is 3, which picks PrimePoint, and
    ''' SplitCharge is 5, which picks Hole.
    ''' </summary>
    Public Shared ReadOnly ShowHolesInBulkOperation() As SelectableRingObjectsTree.LeavesNode = New SelectableRingObjectsTree.LeavesNode() {
            SelectableRingObjectsTree.LeavesNode.All,
            SelectableRingObjectsTree.LeavesNode.Hole,
            SelectableRingObjectsTree.LeavesNode.Charge,
            SelectableRingObjectsTree.LeavesNode.PrimePoint,
            SelectableRingObjectsTree.LeavesNode.Hole,
            SelectableRingObjectsTree.LeavesNode.Hole}


    Dim _Scenario As Scenario
    Dim _Level As ContextLevel

    ''' <summary>
    ''' Leaf kind shown in the tree for the current operation; the display settings handler reuses
    ''' it when it rebuilds the tree.
    ''' </summary>
    Dim _selectedNode As SelectableRingObjectsTree.LeavesNode
    Dim _parameters As Settings

#Region "IBindableFormData"

    ''' <summary>
    ''' Original notification text, kept so the Delete option can append its note to this base text
    ''' instead of to a previously modified message.
    ''' </summary>
    Dim _message As String
    ''' <summary>
    ''' One snapshot per ring set, each mapping a ring entity to its cached copy. It is filled once
    ''' in the constructor and never refreshed, so Apply does not move the restore point.
    ''' </summary>
    Dim _oldstates As List(Of Dictionary(Of RingEntity, RingEntity))
    ''' <summary>
    ''' Operation for the current combo selection; it stays Nothing until an operation has been
    ''' chosen.
    ''' </summary>
    Dim _op As AbstractBulkOp
    Dim _parameterUI As UserControl
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Bulk operations on the rings of the active scenario (or of its active ring set): the chosen operation runs on
    ''' the checked rings, holes, charges or priming points; the rings come back as they were unless the form is
    ''' closed with OK.
    ''' </summary>
    Sub New(globalSettings As GlobalSettings, level As ContextLevel)
        MyBase.New(globalSettings)
        InitializeComponent()
        _Scenario = _global.ActiveProject.ActiveScenario
        _Level = level
        _parameters = New Settings() With {.Metric = UUBase.Common.Math.UnitEnumerations.GeneralUnitType.Project}
        _message = NotificationLabel1.Message
        ' The snapshot is taken before any operation can run, so a cancel restores the rings as
        ' they were when the dialog opened.
        StoreAllRingStates(level)
        AddHandler Me.FormClosing, AddressOf BulkOpForm_FormClosing
        ' DeleteHoles is the operation preselected in the combo.
        cmbSelectOp.Initialize(GetType(BulkOperation), BulkOperation.DeleteHoles)
    End Sub
#End Region

#Region "BulkOps Initialization"
    Private Sub SetupParameterGroupControl()
        ' Without a parameter control, the group shows the notification label in its place.
        If Me._parameterUI IsNot Nothing Then
            parameterGroup.Controls.Clear()
            parameterGroup.Controls.Add(Me._parameterUI)
            Me._parameterUI.Dock = DockStyle.Fill
        Else
            parameterGroup.Controls.Clear()
            parameterGroup.Controls.Add(NotificationLabel1)
        End If
    End Sub
    Private Sub StoreAllRingStates(context As ContextLevel)
        Me._oldstates = New List(Of Dictionary(Of RingEntity, RingEntity))

        ' Scenario level snapshots every ring set. Other levels snapshot only the active ring set,
        ' and nothing at all if there is none.
        If (context = ContextLevel.Scenario) Then
            For Each stope_iterator In _global.ActiveProject.ActiveScenario.RingSets
                Me._oldstates.Add(RingsetCaching.GetCachedRingEntities(stope_iterator.RingEntities.ToList, True))
            Next
        Else
            If (Not _Scenario.ActiveRingSet Is Nothing) Then
                'Caches only the active ring set
                Me._oldstates.Add(RingsetCaching.GetCachedRingEntities(_Scenario.ActiveRingSet.RingEntities.ToList, True))
            End If
        End If
    End Sub
    Private Sub SetAllRingsToInitialState()
        'RECOVER STATE
        If Me._oldstates.Count > 1 Then

            For Each oldState In Me._oldstates

                ' The snapshot does not store its ring set, so the set is reached through its
                ' first ring. An empty snapshot has no ring to restore and is skipped.
                If oldState.Count = 0 Then Continue For
                Dim ring = oldState.Keys.First
                RingsetCaching.LoadRingEntities(ring.RingSet.RingEntities.ToList, oldState)
            Next
        Else
            If Not (Me._Scenario.ActiveRingSet Is Nothing) Then
                RingsetCaching.LoadRingEntities(Me._Scenario.ActiveRingSet.RingEntities.ToList, Me._oldstates.First)
            End If
        End If
    End Sub
#End Region

#Region "BulkOps SetupFiltering"
    Private Sub SetupFiltering(context As ContextLevel, node As SelectableRingObjectsTree.LeavesNode, unit As UUBase.Common.Math.UnitEnumerations.GeneralUnitType)

        ' Project falls back to the active project's own Metric flag; any other unit value throws.
        Select Case unit
            Case UUBase.Common.Math.UnitEnumerations.GeneralUnitType.Metric
                SelectableRingObjects.IsMetric = True  'metric
            Case UUBase.Common.Math.UnitEnumerations.GeneralUnitType.Imperial
                SelectableRingObjects.IsMetric = False  'Imperial
            Case UUBase.Common.Math.UnitEnumerations.GeneralUnitType.Project
                SelectableRingObjects.IsMetric = _global.ActiveProject.Metric
            Case Else
                Throw New NotImplementedException
        End Select

        ' Context picks the tree root: Scenario is the whole scenario, Stope is the active ring
        ' set, and Ring (and anything else) is the active ring set's selected ring.
        Select Case context
            Case ContextLevel.Scenario
                SelectableRingObjects.BuildTree(Me._Scenario, Nothing, node)
            Case ContextLevel.Stope
                SelectableRingObjects.BuildTree(Me._Scenario.ActiveRingSet, node)
            Case ContextLevel.Ring
                SelectableRingObjects.BuildTree(Me._Scenario.ActiveRingSet.SelectedRing, node)
            Case Else
                SelectableRingObjects.BuildTree(Me._Scenario.ActiveRingSet.SelectedRing, node)
        End Select
    End Sub
#End Region

#Region "BulkOps Selection"
    ''' <summary>
    ''' Only the three targeted delete operations get a specific target. Delete, and any other
    ''' value, maps to NotSpecific.
    ''' </summary>
    Private Function ConvertBulkOperationsToDeleteTragetObject(operation As BulkOperation) As DeleteMultipleRingObjects.TargetObject

        Dim op As BulkOperation = operation

        Select Case op
            Case BulkOperation.DeleteHoles
                Return DeleteMultipleRingObjects.TargetObject.Hole
            Case BulkOperation.DeleteCharges
                Return DeleteMultipleRingObjects.TargetObject.Charge
            Case BulkOperation.DeletePrimePoints
                Return DeleteMultipleRingObjects.TargetObject.PrimingPoint
            Case Else
                Return DeleteMultipleRingObjects.TargetObject.NotSpecific
        End Select
    End Function
#End Region

#Region "BulkOps Execution"
    Private Sub ExecuteOperation()

        If Me._op IsNot Nothing Then
            ' The operation receives the rings that have checked items in the tree.
            Me._op.DoProcess(SelectableRingObjects.GetSelectedRingsWithChecked)
        End If

        If TypeOf Me._parameterUI Is IBulkParameter Then

            'save edited parameters
            CType(Me._parameterUI, IBulkParameter).SaveParameter()
        End If

        ' The project is marked dirty even when no operation was set, since changes may still be
        ' reverted on close.
        _global.ActiveProject.IsDirty = True
    End Sub

#End Region

#Region "Event handlers"

#Region "Ok / Cancel / Apply"
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        'execute bulk opperations
        ExecuteOperation()

        'no need to undo, return status ok, changes accepted...
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Me.ExecuteOperation()
        ' The tree is rebuilt after applying so it shows the changed rings. These changes are
        ' still reverted unless the dialog later closes with OK.
        SetupFiltering(Me._Level, BulkOpForm.ShowHolesInBulkOperation(CType(cmbSelectOp.SelectedEnumValue, BulkOperation)), _parameters.Metric)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'there should be no change to the selected nodes or rings.
        'dialog will be deallocated after DialogResult is returned
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmbSelectOp_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSelectOp.SelectedIndexChanged
        Dim selectedOperation = CType(cmbSelectOp.SelectedEnumValue, BulkOperation)
        Me._selectedNode = BulkOpForm.ShowHolesInBulkOperation(selectedOperation)

        Select Case selectedOperation
            ' The three targeted deletes need no parameters; their target kind comes from
            ' ConvertBulkOperationsToDeleteTragetObject.
            Case BulkOperation.DeleteHoles, BulkOperation.DeleteCharges, BulkOperation.DeletePrimePoints
                NotificationLabel1.Message = Me._message
                'show nothing
                Me._parameterUI = Nothing
                Me._op = New DeleteMultipleRingObjects(ConvertBulkOperationsToDeleteTragetObject(selectedOperation), Me._Scenario)
            Case BulkOperation.Delete
                ' Appends a note to the saved base message, so switching options never stacks
                ' notes.
                NotificationLabel1.Message = Me._message & My.Resources.UI_Strings.str_This_operation_only_affects_Holes
                'show nothing
                Me._parameterUI = Nothing
                Me._op = New DeleteMultipleRingObjects(ConvertBulkOperationsToDeleteTragetObject(selectedOperation), Me._Scenario)
            Case BulkOperation.ChangeHoleDiameter
                Me._parameterUI = New BulkOpChangeHoleDiameter(Me._Scenario.ActiveRingSet)
                ' The same control instance is passed to the operation, and ExecuteOperation later
                ' saves its edited values.
                Me._op = New ChangeHoleDiameters(Me._Scenario, Me._parameterUI)

            Case BulkOperation.SplitCharge
                Me._parameterUI = New BulkOpSplitCharge(_global)
                Me._op = New BulkSplitCharges(Me._Scenario, Me._parameterUI)
            Case Else
                Throw New NotImplementedException
        End Select
        ' The parameter group must be refreshed before the tree is rebuilt for the new leaf kind.
        SetupParameterGroupControl()
        SetupFiltering(Me._Level, Me._selectedNode, _parameters.Metric)
    End Sub

    Private Sub BulkOpForm_FormClosing(sender As Object, e As FormClosingEventArgs)
        'recover state if no ok => any other button of DialogBox resulted in the formClosing event
        If Me.DialogResult <> DialogResult.OK Then
            SetAllRingsToInitialState()
        End If
    End Sub
#End Region

#Region "GUI events"
    Private Sub btn_collapse_Click(sender As Object, e As EventArgs) Handles btn_collapse.Click
        SelectableRingObjects.ToggleExpandCollapseNode()
        ' Keeps the button's checked state in step with the tree's expand state after the toggle.
        btn_collapse.Checked = SelectableRingObjects.IsExpandAll
    End Sub

    Private Sub btn_displaySettings_Click(sender As Object, e As EventArgs) Handles btn_displaySettings.Click

        ' The shared _parameters object is handed to the dialog, and its Metric is read again
        ' afterwards, so a rebuilt tree uses whatever unit _parameters then holds.
        Using display_settings As BulkOpTreeViewDisplaySettings = BulkOpTreeViewDisplaySettings.Create(
            _global, Me._Level, CType(cmbSelectOp.SelectedEnumValue, BulkOperation), _parameters)
            If (DialogResult.OK = display_settings.ShowDialog(Me)) Then
                SetupFiltering(Me._Level, Me._selectedNode, _parameters.Metric)
            End If
        End Using

    End Sub
#End Region

#End Region

End Class
