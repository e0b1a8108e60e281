' A settings page for a bulk operation, where the user picks the distance unit. The constructor
' hands the shared settings to the base class, keeps the scope and the operation, then builds the
' controls. The unit combo starts at the current Metric value, and every change is written back
' into the same settings object. Both tree nodes point to the general tab, and the overrides give
' the base class the page's root node, tab and panel.
Imports calmeZo.UI.Controls

Public Class BulkOpTreeViewDisplaySettingsSection

#Region " Fields "

    Private _contextLevel As BulkOpForm.ContextLevel
    Private _bulkOperation As BulkOpForm.BulkOperation

#End Region

#Region " Initialisation "

    ''' <summary>The page of the bulk operation's display settings (its distance unit) for a scope and an operation.</summary>
    Public Sub New(ByVal gs As GlobalSettings, ByVal context As BulkOpForm.ContextLevel, ByVal bulkOp As BulkOpForm.BulkOperation, ByVal settings As BulkOpForm.Settings)
        MyBase.New(gs, settings)
        InitializeComponent()
        _contextLevel = context
        _bulkOperation = bulkOp
        ' This runs after InitializeComponent because it uses the designer's controls.
        InitializeControls()
    End Sub

    ''' <summary>
    ''' Lists the tree levels above the current scope, then the levels below the hole level the
    ''' operation shows. For example, Stope scope with Hole gives Project, Scenario, Charge and
    ''' PrimePoint. An unhandled scope or level throws NotImplementedException.
    ''' </summary>
    Private Function AvailableEnums(ByVal CurrentScope As BulkOpForm.ContextLevel, _
                                    ByVal bulkOp As BulkOpForm.BulkOperation) As List(Of [Enum])

        Dim avail As New List(Of [Enum])

        Select Case CurrentScope

            Case BulkOpForm.ContextLevel.Scenario
                avail.Add(SelectableRingObjectsTree.LeavesNode.Project)
            Case BulkOpForm.ContextLevel.Stope
                avail.Add(SelectableRingObjectsTree.LeavesNode.Project)
                avail.Add(SelectableRingObjectsTree.LeavesNode.Scenario)
            Case BulkOpForm.ContextLevel.Ring
                avail.Add(SelectableRingObjectsTree.LeavesNode.Project)
                avail.Add(SelectableRingObjectsTree.LeavesNode.Scenario)
                avail.Add(SelectableRingObjectsTree.LeavesNode.Stope)
            Case Else
                Throw New NotImplementedException
        End Select

        Select Case BulkOpForm.ShowHolesInBulkOperation(bulkOp)
            Case SelectableRingObjectsTree.LeavesNode.Hole
                avail.Add(SelectableRingObjectsTree.LeavesNode.Charge)
                avail.Add(SelectableRingObjectsTree.LeavesNode.PrimePoint)
            Case SelectableRingObjectsTree.LeavesNode.Charge
                avail.Add(SelectableRingObjectsTree.LeavesNode.PrimePoint)
            ' PrimePoint is the lowest level, so nothing is added below it.
            Case SelectableRingObjectsTree.LeavesNode.PrimePoint

            Case Else
                Throw New NotImplementedException
        End Select

        Return avail

    End Function

    Private Sub InitializeControls()
        Dim settings As BulkOpForm.Settings = _settings
        cmbUnitMeasure.Initialize(GetType(UUBase.Common.Math.UnitEnumerations.GeneralUnitType), settings.Metric, 0)
        ' The handler is attached only after Initialize has set the starting value.
        AddHandler cmbUnitMeasure.SelectedIndexChanged, AddressOf cmbMetric_distanceDebug_SelectedIndexChanged
        node_parent.Tag = tab_general
        node_general.Tag = tab_general
    End Sub

#End Region

#Region " Abstract Overrides "

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {Me.tab_general}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {Me.SuperTabControlPanel_General}
    End Function


    Private Sub cmbMetric_distanceDebug_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' DirectCast throws if _settings is not a BulkOpForm.Settings.
        DirectCast(_settings, BulkOpForm.Settings).Metric = cmbUnitMeasure.SelectedEnumValue
    End Sub

#End Region

End Class
