' Routes context-menu commands from the project tree to the matching dialog, export routine or
' direct model change on the main form. The runtime type of the first node in the event picks a
' branch, and the action carried by the event picks the command inside it. Multi-select branches
' gather the objects of every node of that type, while single-object branches read only the first
' node. Many branches first make the clicked scenario, ring set or blast active on the shared
' global settings, because the forms they open take only those settings and read their target from
' them. After the type dispatch, a final block applies lock or unlock to every ring when the
' selection is made up only of ring nodes, and refreshes the CAD viewport and layout views.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data.Common
Imports System.IO
Imports Aegis.ExportImport.RuleExportImport
Imports Aegis.Extensions
Imports Aegis.Forms
Imports Aegis.GraphicsExporters
Imports Aegis.GraphicsManager
Imports DevComponents.DotNetBar.SuperGrid
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.XtraGrid.Views.BandedGrid.Handler
Imports calmeZo.Aegis.Base.GeographicCoordinateSystem
Imports calmeZo.Aegis.Base.Delegates
Imports calmeZo.Aegis.Extensions
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.UI.Assets
Imports calmeZo.Aegis.UI.RunSheets
Imports calmeZo.GlobalResources
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.Utilities
Imports calmeZo.Utilities.DateTimeExtensions
Imports calmeZo.Utilities.Enums
Imports calmeZo.Utilities.Reflection
Imports calmeZo.Utilities.Strings
Imports UU_CAD
Imports UU_CAD.UU_Win
Imports UU_CAD.UU_Win.CADCamera
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Geometry.SpatialIndex
Imports UUBase.Common.Math.MeshIntersectionGeometry
Imports UUBase.User
Imports UUBase.User.ReportGenerator
Imports UUBase.User.UserForms
Imports calmeZo.UI.Controls
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI.Forms
Imports calmeZo.Utilities.Drawing
Imports UUBase.User.UserForms.ChartTabs
Imports UUBase.User.UserForms.ReportPreview
Imports calmeZo.Aegis.Base.Common
Imports calmeZo.Aegis.DBAdmin.Drill
Imports System.Runtime.InteropServices
Imports DevExpress.Utils.Commands
Imports DevExpress.Utils.Drawing
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Collections
Imports Aegis.ProjectFileManagement
Imports UU_CAD.Displayables
Imports calmeZo.Aegis.DBAdmin

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm, System.ComponentModel.INotifyPropertyChanged

#Region "Methods"

#Region "Event Handlers"

    ''' <summary>
    ''' Handle an action invoked on nodes of the Project tree
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ProjectTreeControl_NodeActionInvoked(ByVal sender As Object, ByVal e As ProjectTree.ProjectTreeNodeEventArgs) Handles ProjectTreeControl.NodeActionInvoked
        'Check what kind of object the Nodes in the e.Nodes collection is/are.
        Dim objType As Type = If(e.Nodes IsNot Nothing AndAlso e.Nodes.Count > 0, e.Nodes(0).GetType(), Nothing)

        ' Matching is by exact type equality, so a node whose class derives from one of these
        ' types does not match its base branch and falls through to Case Else, where its expansion
        ' is toggled. In a mixed selection only the first node's type counts; multi-select
        ' branches then filter the rest with TypeOf and ignore nodes of other types. The empty
        ' case for explosive, rock and mine nodes exists so that those nodes reach neither a
        ' command nor the expansion toggle.
        Select Case objType
            '********************************************************************************************
            ' Items that have no menu options
            '
            Case GetType(ProjectTree.NodeClass.GenericProjectTreeNode(Of UUBase.Common.Core.Explosive)),
                 GetType(ProjectTree.NodeClass.GenericProjectTreeNode(Of UUBase.Common.Core.Rock)),
                 GetType(ProjectTree.NodeClass.GenericProjectTreeNode(Of UUBase.Common.Core.Mine))

            Case GetType(PlaneNode)
                ' Collects the plane of every selected PlaneNode. Properties and visualization
                ' need exactly one plane, grouping and ungrouping apply to all of them, and edit
                ' and clone use only the first. The first node is a PlaneNode whenever this branch
                ' runs, so the list always holds at least one plane.
                Dim planes As New List(Of AegisPlane)
                For Each nd As ProjectTree.NodeClass.AbstractProjectTreeNode In e.Nodes
                    If TypeOf nd Is PlaneNode Then planes.Add(DirectCast(nd, PlaneNode).Plane)
                Next
                Select Case e.Action
                    Case PlaneNode.VIEW_PROPERTIES_COMMAND
                        ' With two or more planes selected, Exit Select leaves only the inner
                        ' Select, so the command does nothing and control continues after the
                        ' outer Select.
                        If planes.Count <> 1 Then
                            Exit Select
                        End If
                        ShowChildForm(New PlaneProperties(_globalSettings, (planes(0)), My.Resources.UI_Strings.str_Properties, Me.CadViewport))
                    Case PlaneNode.GROUP_PLANE_COMMAND
                        ' The dialog receives the selected planes and every AegisPlane in the
                        ' project, so it can offer the group names already in use. It is shown
                        ' modally, so Group is read only after the user closes it.
                        Dim selectGroupForm As New SelectItemGroup(planes, _globalSettings.ActiveProject.CADPlanes.OfType(Of AegisPlane)())
                        selectGroupForm.ShowDialog(Me)
                        For Each aPlane As AegisPlane In planes
                            ' A Nothing Group leaves every plane's existing group unchanged. Any
                            ' other value, an empty string included, is assigned to all selected
                            ' planes.
                            If selectGroupForm.Group IsNot Nothing Then
                                aPlane.GroupName = selectGroupForm.Group
                            End If
                        Next
                    Case PlaneNode.REMOVE_GROUP_COMMAND
                        For Each aPlane As AegisPlane In planes
                            ' A plane leaves its group here by having its group name set to
                            ' String.Empty, not to Nothing.
                            aPlane.GroupName = String.Empty
                        Next
                    ' Edit and clone act on the first collected plane only. First() cannot fail
                    ' here, because the first node is always a PlaneNode and so is always
                    ' collected.
                    Case PlaneNode.EDIT_COMMAND
                        'Create edit plane property Form.
                        Dim editPlaneForm As New PlaneEditor(_globalSettings, planes.First(), Me.CadViewport)
                        ShowChildForm(editPlaneForm)
                    Case PlaneNode.CLONE_COMMAND
                        ' The clone is added through the active project, so the copy becomes part
                        ' of the project's plane collection.
                        Me.GlobalSettings.ActiveProject.AddClonedPlane(planes.First())
                    Case PlaneNode.VISUALIZATION_COMMAND
                        If planes.Count <> 1 Then
                            Exit Select
                        End If
                        ' The visualization state is a shared instance. The plane is set on it
                        ' before StateManager switches to it, so the state already holds its
                        ' target when it becomes active.
                        ChangePlaneVisualizationState.getInstance().Plane = planes.Item(0)
                        StateManager.ChangeState(ChangePlaneVisualizationState.getInstance())
                    Case PlaneNode.CREATE_RING_COMMAND
                        'Create a ring(s) from Plane(s) of selected surfaces.
                        Dim ringsFromPlanesForm As New CreateRingsFromPlanesForm(planes, _globalSettings.ActiveProject.ActiveScenario.ActiveRingSet)
                        ' Every collected plane is passed along with the active ring set of the
                        ' active scenario. Center is called after ShowChildForm has shown the
                        ' form.
                        ShowChildForm(ringsFromPlanesForm)
                        ringsFromPlanesForm.Center()
                End Select

                '********************************************************************************************
                ' Handle requests for RingSets
                '
            Case GetType(RingSetNode)
                ' Ring set commands use the first selected node only. The backsight export further
                ' down is the one command that reads every selected ring set.
                Dim aRingSetNode As RingSetNode = DirectCast(e.Nodes(0), RingSetNode)
                Dim aRingSet As RingSet = aRingSetNode.RingSet

                ' Also set the ring set that was right clicked on to be the active RingSet
                _globalSettings.ActiveProject.ActiveScenario = aRingSet.Scenario
                ' The scenario is set first and the ring set second, because ActiveRingSet is set
                ' on whatever ActiveScenario now returns. In the reverse order the ring set would
                ' be made active on the previously active scenario. This runs for every action,
                ' including ones that match no case below.
                _globalSettings.ActiveProject.ActiveScenario.ActiveRingSet = aRingSet

                Select Case e.Action
                    Case RingSetNode.PROPERTIES_COMMAND
                        ' The False flag here is the same one that CHANGE_SCENARIO and the
                        ' parameter forms vary. The properties form gets the clicked ring set
                        ' directly.
                        ShowChildForm(New RingsetProperties2(_globalSettings, aRingSet, False))
                    Case RingSetNode.SHOW_UNDRILLED_HOLES_COMMAND
                        Dim usForm As New UnDrilledHolesForm(_globalSettings, aRingSet)
                        ' The undrilled holes form is modal and owned by the main form. It is
                        ' given the ring set explicitly.
                        usForm.ShowDialog(Me)
                    Case RingSetNode.SHOW_IMPORTED_SURVEY_FILES_COMMAND
                        Dim surveyForm As New SurveyedHoles_PropertiesForm(_globalSettings)
                        ' Surveyed-hole files are shown from the settings alone; the clicked ring
                        ' set is not passed.
                        surveyForm.ShowDialog(Me)
                    Case RingSetNode.IREDES_COMMAND
                        ' The IREDES export is handed the ring set, the main form and the
                        ' settings. Any file dialog or message it raises is therefore owned by
                        ' this form.
                        Global.Actions.IREDESActions.ExportStopeToIREDESFile(aRingSet, Me, _globalSettings)
                    Case RingSetNode.EXPORT_HOLE_COLLARS_COMMAND
                        ExportHoleCollars(aRingSet)
                    Case RingSetNode.EXPORT_HOLE_TOES_COMMAND
                        ExportHoleToes(aRingSet)
                    Case RingSetNode.EXPORT_STOPE_COMMAND
                        ' Stope and hole exports receive the ring set together with its ID. The
                        ' ring-level hole export further down passes its parent ring set's ID in
                        ' the same position.
                        ExportStopeData(aRingSet, aRingSet.ID)
                    Case RingSetNode.DATAMINE_COMMAND
                        ExportHoles(aRingSet, aRingSet.ID)
                    Case RingSetNode.EXPORT_RING_POINTS_COMMAND
                        ExportRingPoints(aRingSet)
                    Case RingSetNode.EXPORT_RING_OUTLINE_COMMAND
                        ShowChildForm(New ExportRingOutlinesToCSVForm(_globalSettings, aRingSet))
                    Case RingSetNode.EXPORT_RING_MARKERS_COMMAND
                        ExportRingMarkers(aRingSet)
                    Case RingSetNode.EXPORT_LASER_LINES_COMMAND
                        ExportLaserLines(aRingSet)
                    Case RingSetNode.EXPORT_CHARGE_POINTS
                        ExportChargePoints(aRingSet)
                    Case RingSetNode.UPLOAD_STOPE_TO_LANSAREN_COMMAND
                        UploadToLansaren(aRingSet)
                    Case RingSetNode.EXPORT_LASER_LINES_AND_RING_MARKERS_COMMAND
                        ExportLaserLinesAndRingMarkers(aRingSet)
                    Case RingSetNode.EXPORT_RING_PIVOT_MARKERS_COMMAND
                        ExportPivotMarkers(aRingSet)
                    Case RingSetNode.ISOSURFACE_COMMAND
                        ShowChildForm(New IsosurfaceRingsForm(_globalSettings, aRingSet))
                    Case RingSetNode.RENAME_ALL_HOLES_COMMAND
                        RenameRingSetHoles(aRingSet)
                    Case RingSetNode.DELETE_MULTIPLE_RINGS_COMMAND
                        ' DeleteMultipleRings takes only the settings, so any ring set it works on
                        ' comes from them. The clicked ring set was made active at the top of this
                        ' branch.
                        ShowChildForm(New DeleteMultipleRings(_globalSettings, False))
                    Case RingSetNode.CHANGE_SCENARIO_COMMAND
                        Dim moveRingSetForm As New MoveRingsetToDifferentScenario(_globalSettings, aRingSet)
                        ' CanTransferRingSet is asked before the form is shown. When it returns
                        ' False, the form is built but never displayed.
                        If Not moveRingSetForm.CanTransferRingSet() Then Exit Select
                        ShowChildForm(moveRingSetForm)
                    Case RingSetNode.GENERATE_RING_OUTLINES_COMMAND
                        Dim outlinesForm As New GenerateRingOutlinesForm(_globalSettings, aRingSet)
                        ShowChildForm(outlinesForm)
                    Case RingSetNode.CONNECT_RING_OUTLINES_COMMAND
                        Dim bridgeForm As New BridgeRingOutlinesForm(_globalSettings, aRingSet)
                        ShowChildForm(bridgeForm)
                    Case RingSetNode.CHANGE_REFERENCE_LINE_COMMAND
                        ' The reference line, drilling, priming and loading forms, and the
                        ' apply-to-multiple forms below, all receive only the settings. They
                        ' therefore depend on the active scenario and ring set that were set at
                        ' the top of this branch.
                        ShowChildForm(New ChangeReferenceLine(_globalSettings))
                    Case RingSetNode.DRILLING_PARAMETERS_COMMAND
                        ShowChildForm(New ChangeDrillParameters(_globalSettings, True))
                    Case RingSetNode.PRIMING_PARAMETERS_COMMAND
                        ShowChildForm(New ChangePrimingParameters1(_globalSettings, True))
                    Case RingSetNode.LOADING_PARAMETERS_COMMAND
                        ShowChildForm(New ChangeLoadingParameters(_globalSettings, True))
                    Case RingSetNode.CHANGE_EXPLOSIVE_TYPE_COMMAND
                        ' The same form serves both explosive type and hole diameter changes; the
                        ' AspectToChange value chooses which property it edits.
                        ShowChildForm(New ApplyToMultipleForm(_globalSettings, ApplyToMultipleForm.AspectToChange.ExplosiveType))
                    Case RingSetNode.CHANGE_HOLE_DIAMETER_COMMAND
                        ShowChildForm(New ApplyToMultipleForm(_globalSettings, ApplyToMultipleForm.AspectToChange.HoleDiameter))
                    Case RingSetNode.MOVE_RINGS_COMMAND
                        ' The null-conditional chain yields Nothing when the settings, project,
                        ' scenario or ring set is missing, and the move form is then not opened.
                        If _globalSettings?.ActiveProject?.ActiveScenario?.ActiveRingSet Is Nothing Then Exit Select
                        ShowChildForm(New MoveRings(_globalSettings))
                    Case RingSetNode.IMPORT_SURVEYED_HOLES_FILE
                        ShowChildForm(New SurveyedHoles_FileImportForm2(_globalSettings, aRingSet))
                    Case RingSetNode.IMPORT_SURVEYED_HOLES_MANUAL
                        ShowChildForm(New SurveyedHoles_ManualImportForm2(_globalSettings, aRingSet))
                    Case RingSetNode.BULK_OP_COMMAND
                        ' Bulk operations open at stope level here, at scenario level for
                        ' scenarios, and at ring level for rings.
                        ShowChildForm(New BulkOpForm(_globalSettings, BulkOpForm.ContextLevel.Stope))
                    Case RingSetNode.LOCKRINGSET_COMMAND
                        ' The lock state is changed on the model first. The viewport is then
                        ' invalidated and both layout controls are refreshed, so the drawn lock
                        ' state matches the data.
                        aRingSet.ManuallyUpdateHoleLocked(True)
                        CadViewport.Invalidate()
                        StopeLayoutControl_other.UpdateView()
                        HoleLayoutControl.UpdateView()
                    Case RingSetNode.UNLOCKRINGSET_COMMAND
                        aRingSet.ManuallyUpdateHoleLocked(False)
                        CadViewport.Invalidate()
                        StopeLayoutControl_other.UpdateView()
                        HoleLayoutControl.UpdateView()
                    Case RingSetNode.APPEND_RINGS_COMMAND
                        ' CreateRingSet5 is given the existing ring set here to append rings to
                        ' it. The scenario command passes False in the same position instead.
                        ShowChildForm(New CreateRingSet5(_globalSettings, CadViewport, aRingSet))
                    Case RingSetNode.EXPORT_RING_SET_BACKSIGHT_POINTS
                        ' Unlike the other ring set commands, the backsight export takes every
                        ' selected node. TryCast skips nodes of other types in a mixed selection.
                        Dim retriveRingSets = e.Nodes
                        ' If the collection is Nothing, the ?. makes the comparison Nothing, which
                        ' If treats as False. Only a non-null empty collection exits here, and
                        ' Exit Sub also skips the lock block at the end.
                        If retriveRingSets?.Count() = 0 Then
                            Exit Sub
                        End If
                        Dim lstSelectedRingSets As New List(Of RingSet)
                        For Each node In retriveRingSets
                            Dim retriverRingSetNode As RingSetNode = TryCast(node, RingSetNode)
                            If retriverRingSetNode IsNot Nothing Then lstSelectedRingSets.Add(retriverRingSetNode.RingSet)
                        Next
                        ExportBacksightPoints(lstSelectedRingSets)
                End Select

                '********************************************************************************************
                ' Handle multiselect requests for Paths
                '
            Case GetType(PathNode)
                ' Collects the path of every selected PathNode. Offset, export and grouping use
                ' all of them, while extrude, clone, edit and properties read the first node.
                Dim paths As New List(Of AegisPath)
                For Each nd As ProjectTree.NodeClass.AbstractProjectTreeNode In e.Nodes
                    If TypeOf nd Is PathNode Then paths.Add(DirectCast(nd, PathNode).Path)
                Next

                Select Case e.Action
                    Case PathNode.OFFSET_COMMAND
                        ' TransformForm takes paths first and meshes second. Here the mesh array
                        ' is empty; the mesh branches pass the paths empty instead.
                        ShowChildForm(New TransformForm(_globalSettings, paths.ToArray(), {}))
                    Case PathNode.EXTRUDE_COMMAND
                        Dim outLine As AegisPath = DirectCast(e.Nodes(0), PathNode).Path
                        ' The extruded geometry is wrapped as an Unspecified mesh named from the
                        ' resources and added to CADMeshes. Because of that type, it is among the
                        ' meshes that the wireframe Clear All command removes.
                        Dim outMesh As New AegisMesh(CadViewport.extrude(outLine), My.Resources.UI_Strings.str_Extruded, AegisMesh.MeshType.Unspecified)
                        _globalSettings.ActiveProject.CADMeshes.Add(outMesh)
                    Case PathNode.EXPORT_COMMAND
                        ShowChildForm(New ExportLinesForm(_globalSettings, paths))
                    Case PathNode.SWITCH_DIRECTION_COMMAND
                        ' Declaring the loop variable as PathNode casts each node in the
                        ' selection, and Flip is then called on each one.
                        For Each nde As PathNode In e.Nodes
                            nde.Flip()
                        Next
                    Case PathNode.CLONE_COMMAND
                        Dim aPath As AegisPath = DirectCast(e.Nodes(0), PathNode).Path
                        ' The clone is added through the active project, so it joins the project's
                        ' polylines.
                        Me.GlobalSettings.ActiveProject.AddClonedPolyline(aPath)
                    Case PathNode.EDIT_COMMAND
                        Dim pathEditor As New PathEditor(_globalSettings, paths.First)
                        ShowChildForm(pathEditor)
                    Case PathNode.GROUP_POLYLINE_COMMAND
                        ' Candidate groups come from every path in the project. Assignment follows
                        ' the same rule as for planes: a Nothing Group changes nothing.
                        Dim selectForm As New SelectItemGroup(paths, _globalSettings.ActiveProject.GetProjectPaths)
                        selectForm.ShowDialog(Me)

                        For Each aPath As AegisPath In paths
                            If selectForm.Group IsNot Nothing Then
                                aPath.GroupName = selectForm.Group
                            End If
                        Next
                    Case PathNode.REMOVE_GROUP_COMMAND
                        For Each aPath As AegisPath In paths
                            aPath.GroupName = String.Empty
                        Next
                    ' An action with no value is treated the same as the explicit properties
                    ' command, and both open the properties of the first path.
                    Case Nothing, PathNode.VIEW_PROPERTIES_COMMAND
                        Dim aPath As AegisPath = DirectCast(e.Nodes(0), PathNode).Path

                        ' Create properties form
                        Dim polylineForm As New Aegis.Forms.Properties_Forms.PolylineProperties(_globalSettings, aPath)
                        ShowChildForm(polylineForm)
                End Select

                '********************************************************************************************
                ' Handle predefined sets of items (Ring, Bit, Drill Rig, Reporting)

            Case GetType(DrillRigNode)
                ' Every drill rig command acts on the first selected node only.
                Dim aDrillRig As UUBase.Common.Core.DrillRig = DirectCast(e.Nodes(0), DrillRigNode).DrillRig
                Select Case e.Action
                    Case Nothing, DrillRigNode.VIEW_PROPERTIES_COMMAND
                        ' Using disposes the read-only view once the modal dialog closes.
                        Using readOnlyView As New Aegis.DBAdmin.Drill.DrillRigReadOnlyView(_globalSettings, aDrillRig)
                            readOnlyView.ShowDialog(Me)
                        End Using
                    Case DrillRigNode.VIEW_ROTATION_CONVENTION_COMMAND
                        ' The same convention form serves rotation and dump; the
                        ' ConventionNotation argument chooses which angle convention it shows.
                        Using conventionView As New ChangeDrillsAngularConvention(_globalSettings, aDrillRig, ChangeDrillsAngularConvention.ConventionNotation.Rotation)
                            conventionView.ShowDialog(Me)
                        End Using
                    Case DrillRigNode.VIEW_DUMP_CONVENTION_COMMAND
                        Using conventionView As New ChangeDrillsAngularConvention(_globalSettings, aDrillRig, ChangeDrillsAngularConvention.ConventionNotation.Dump)
                            conventionView.ShowDialog(Me)
                        End Using
                    Case DrillRigNode.BIT_DIAMETERS_COMMAND
                        ' Both guards exit the whole handler rather than the Select, so the lock
                        ' block after the Select does not run either. The diameters form is given
                        ' the active ring set's ID, not the clicked rig, which is why an active
                        ' ring set with a drill is required.
                        If _globalSettings.ActiveProject Is Nothing OrElse _globalSettings.ActiveProject.ActiveScenario Is Nothing Then
                            Exit Sub
                        End If
                        If _globalSettings.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing OrElse _globalSettings.ActiveProject.ActiveScenario.ActiveRingSet.Drill Is Nothing Then
                            Exit Sub
                        End If
                        ShowChildForm(New Aegis.DBAdmin.Drill.DrillDiametersForm3(_globalSettings, _globalSettings.ActiveProject.ActiveScenario.ActiveRingSet.ID))
                    Case DrillRigNode.ADD_TO_DATABASE_COMMAND
                        ' A generic helper adds the clicked rig to the repository's drill rig
                        ' collection, with the main form as the dialog owner.
                        DatabaseDialogHelpers(Of UUBase.Common.Core.DrillRig).AddItemToDatabase(_globalSettings.ActiveRepository.DrillRigs, _globalSettings, Me, aDrillRig)
                End Select

            Case GetType(ProjectNode)
                ' Metric and imperial simply set the project's Metric flag. Any action not listed,
                ' Nothing included, opens the project form.
                Select Case e.Action
                    Case ProjectNode.SAVE_COMMAND
                        ' The project node menu allows the user to save the project
                        SaveAs(False)
                    Case ProjectNode.REPORT_MANAGER_COMMAND
                        ShowChildForm(New ProjectReportsManager(_globalSettings))
                    Case ProjectNode.ADD_COMPARISON_COMMAND
                        ShowChildForm(New CreateComparisonForm2(_globalSettings))
                    Case ProjectNode.METRIC_COMMAND
                        _globalSettings.ActiveProject.Metric = True
                    Case ProjectNode.ADD_SCENARIO_COMMAND
                        CreateScenario()
                    Case ProjectNode.IMPERIAL_COMMAND
                        _globalSettings.ActiveProject.Metric = False
                    Case Else
                        ShowChildForm(New ProjectForm5(_globalSettings, False))
                End Select

            Case GetType(BlockModelNode)
                ' Every action on a block model node opens the same properties form.
                ShowChildForm(New BlockModelProperties2(_globalSettings))

            Case GetType(ComparisonNode)
                ' Every action on a comparison node opens the comparison form for the first
                ' selected node.
                ShowChildForm(New ComparisonForm2(_globalSettings, DirectCast(e.Nodes(0), ComparisonNode).Comparison))

            Case GetType(BlockModelEvaluationNode)
                Select Case e.Action
                    Case BlockModelEvaluationNode.PROPERTIES_COMMAND
                        ' Only the properties command is handled, and it uses the first selected
                        ' node.
                        Dim retriveBME As BlockModelEvaluationNode = DirectCast(e.Nodes.First(), BlockModelEvaluationNode)
                        ShowChildForm(New BME_PropertiesForm(_globalSettings, retriveBME.BlockModelEvaluation))
                End Select

            Case GetType(MeshGroupNode)
                ' The meshes come from the group node itself rather than from the selection, and
                ' only the first selected group node is used.
                Dim meshes As List(Of AegisMesh) = DirectCast(e.Nodes.First(), MeshGroupNode).GetMeshes()

                Select Case e.Action
                    Case MeshGroupNode.EXPORT_COMMAND
                        ShowChildForm(New ExportMeshes(_globalSettings, CadViewport, meshes))

                    Case MeshGroupNode.MESH_PROPERTIES_COMMAND
                        ' Two separate checks pick the form: exactly one mesh opens the
                        ' single-wireframe form, more than one opens the multi-mesh form, and an
                        ' empty group opens neither.
                        If meshes.Count = 1 Then
                            ShowChildForm(New WireframeProperties7(_globalSettings, meshes(0), My.Resources.UI_Strings.str_Wireframe_Properties))
                        End If
                        If meshes.Count > 1 Then
                            ShowChildForm(New MeshPropertiesForm(_globalSettings, meshes, My.Resources.UI_Strings.str_Wireframe_Properties))
                        End If

                    Case MeshGroupNode.OFFSET_COMMAND
                        ShowChildForm(New TransformForm(_globalSettings, {}, meshes.ToArray()))
                    Case MeshGroupNode.UNGROUP_COMMAND
                        ' Ungrouping clears the group name on every mesh of the group.
                        For Each m As AegisMesh In meshes
                            m.GroupName = String.Empty
                        Next
                End Select

            Case GetType(PolylineGroupNode)
                ' The polylines come from the first selected group node, as for mesh groups.
                Dim linearPaths As List(Of AegisPath) = DirectCast(e.Nodes.First(), PolylineGroupNode).GetPolylines()

                Select Case e.Action
                    Case PolylineGroupNode.OFFSET_COMMAND
                        ShowChildForm(New TransformForm(_globalSettings, linearPaths.ToArray(), {}))
                    Case PolylineGroupNode.EXPORT_COMMAND
                        ShowChildForm(New ExportLinesForm(_globalSettings, linearPaths))
                    Case PolylineGroupNode.SWITCH_DIRECTION_COMMAND
                        ' Each selected node is cast to PolylineGroupNode and flipped as a whole
                        ' group.
                        For Each nde As PolylineGroupNode In e.Nodes
                            nde.Flip()
                        Next
                    Case PolylineGroupNode.UNGROUP_COMMAND
                        For Each aPath As AegisPath In linearPaths
                            aPath.GroupName = String.Empty
                        Next
                    Case PolylineGroupNode.GROUP_COMMAND
                        ' The group dialog offers every project path as a candidate. A Nothing
                        ' result leaves all group names as they are.
                        Dim groupForm As New SelectItemGroup(linearPaths, _globalSettings.ActiveProject.GetProjectPaths)
                        groupForm.ShowDialog(Me)

                        For Each aPath As AegisPath In linearPaths
                            If groupForm.Group IsNot Nothing Then
                                aPath.GroupName = groupForm.Group
                            End If
                        Next
                End Select


            Case GetType(RingSetReferenceLineNode)
                ' Reference line commands use the first selected node. The edit command also
                ' passes the node itself to the editor.
                Dim aRefLineNode As RingSetReferenceLineNode = DirectCast(e.Nodes(0), RingSetReferenceLineNode)
                Dim aPolyline As AegisPath = aRefLineNode.Path

                Select Case e.Action
                    Case Nothing, RingSetReferenceLineNode.VIEW_PROPERTIES_COMMAND
                        Dim polylineForm As New Aegis.Forms.Properties_Forms.PolylineProperties(_globalSettings, aPolyline)
                        ShowChildForm(polylineForm)
                    Case RingSetReferenceLineNode.EDIT_COMMAND
                        ShowChildForm(New RingSetReferenceLinePathEditor2(_globalSettings, aPolyline, aRefLineNode))
                    Case RingSetReferenceLineNode.EXPORT_COMMAND
                        ' The export form takes a list, so the single reference line is wrapped in
                        ' one.
                        Dim polyList As New List(Of AegisPath)
                        polyList.Add(aPolyline)

                        ShowChildForm(New ExportLinesForm(_globalSettings, polyList))
                    Case RingSetReferenceLineNode.SWITCH_DIRECTION_COMMAND
                        ' Flip is called on every selected node, each cast to
                        ' RingSetReferenceLineNode.
                        For Each nde As RingSetReferenceLineNode In e.Nodes
                            nde.Flip()
                        Next
                    Case RingSetReferenceLineNode.CLONE_COMMAND
                        ' Cloning is skipped when there are no global settings; otherwise the
                        ' reference line is cloned as an ordinary project polyline.
                        If Me.GlobalSettings IsNot Nothing Then
                            Me.GlobalSettings.ActiveProject.AddClonedPolyline(aRefLineNode.Path)
                        End If
                End Select

            Case GetType(MeshNode)
                ' Collects the mesh of every selected MeshNode, so export, offset, properties and
                ' grouping all act on the whole selection.
                Dim meshes As New List(Of AegisMesh)
                For Each nd As ProjectTree.NodeClass.AbstractProjectTreeNode In e.Nodes
                    If TypeOf nd Is MeshNode Then
                        meshes.Add(DirectCast(nd, MeshNode).Mesh)
                    End If
                Next
                Select Case e.Action
                    Case MeshNode.EXPORT_COMMAND
                        ShowChildForm(New ExportMeshes(_globalSettings, CadViewport, meshes))
                    Case MeshNode.OFFSET_COMMAND
                        ShowChildForm(New TransformForm(_globalSettings, {}, meshes.ToArray()))
                    Case MeshNode.MESH_PROPERTIES_COMMAND
                        ' As for mesh groups, a single mesh opens the single-wireframe form and
                        ' two or more open the multi-mesh form.
                        If meshes.Count = 1 Then
                            ShowChildForm(New WireframeProperties7(_globalSettings, meshes(0), My.Resources.UI_Strings.str_Wireframe_Properties))
                        End If
                        If meshes.Count > 1 Then
                            ShowChildForm(New MeshPropertiesForm(_globalSettings, meshes, My.Resources.UI_Strings.str_Wireframe_Properties))
                        End If
                    ' This case is matched against the constant declared on MeshProjectTreeNode,
                    ' not on MeshNode.
                    Case ProjectTree.NodeClass.MeshProjectTreeNode.GROUP_MESHES_COMMAND
                        Dim groupForm As New SelectItemGroup(meshes, _globalSettings.ActiveProject.CADMeshes.OfType(Of AegisMesh)())
                        groupForm.ShowDialog(Me)
                        For Each msh As AegisMesh In meshes
                            ' Here a Nothing group leaves the loop at once, so no mesh is changed.
                            ' The effect is the same as the per-item check used for planes and
                            ' paths.
                            If groupForm.Group Is Nothing Then Exit For
                            msh.GroupName = groupForm.Group
                        Next
                    Case MeshNode.REMOVE_GROUP_COMMAND
                        For Each msh As AegisMesh In meshes
                            msh.GroupName = String.Empty
                        Next
                End Select

            Case GetType(ScalarFieldEntityNode)
                ' Both scalar field commands work on the blast of the first node and receive the
                ' viewport and StateManager.
                Dim aBlast As Blast = DirectCast(e.Nodes.First(), ScalarFieldEntityNode).Blast

                Select Case e.Action
                    Case ScalarFieldEntityNode.BEST_FIT_COMMAND
                        ShowChildForm(New BestFitForm2(_globalSettings, aBlast, CadViewport, StateManager))
                    Case ScalarFieldEntityNode.SPECIFIC_ISOVALUE_COMMAND
                        ShowChildForm(New MeshFieldForm2(_globalSettings, aBlast, CadViewport, StateManager))
                End Select


            Case GetType(CostsAppliedNode)
                Dim aNode As CostsAppliedNode = DirectCast(e.Nodes(0), CostsAppliedNode)
                ' Every action on a costs node opens the scenario costs form for the first node's
                ' applied costs.
                ShowChildForm(New ScenarioCostsForm(_globalSettings, aNode.CostsApplied))
            Case GetType(CommentsNode)
                Dim commentNode As CommentsNode = DirectCast(e.Nodes(0), CommentsNode)
                ' Only comments attached to a Scenario open a form. For any other attached object
                ' the action does nothing.
                If TypeOf commentNode.AttachedObject Is Scenario Then
                    Dim commentScenario As Scenario = DirectCast(commentNode.AttachedObject, Scenario)

                    ' The True flag matches what the scenario comments command passes, while the
                    ' scenario properties command passes False.
                    ShowChildForm(New ScenarioProperties2(_globalSettings, commentScenario, True))
                End If

            Case GetType(ScenarioNode)
                ' The scenario is taken from the first node. Unlike ring set and ring nodes, it is
                ' made active only by the cases that do so explicitly.
                Dim aScenario As Scenario = DirectCast(e.Nodes(0), ScenarioNode).Scenario

                Select Case e.Action
                    Case ScenarioNode.CREATE_BLAST_COMMAND
                        ' Blast creation targets the form's ActiveScenario rather than the clicked
                        ' scenario, and it runs through ProjectDesignerActions.ExecuteCommand.
                        ProjectDesignerActions.ExecuteCommand(Me, New AddNewBlastToScenarioCommand(Me.ActiveScenario))
                    Case ScenarioNode.CREATE_RING_SET_COMMAND
                        ' Passing False instead of a ring set makes CreateRingSet5 create a new
                        ' ring set rather than append to one.
                        ShowChildForm(New CreateRingSet5(_globalSettings, CadViewport, False))
                    Case ScenarioNode.CLONE_SCENARIO_COMMAND
                        CloneScenario(DirectCast(e.Nodes(0), ScenarioNode).Scenario)
                    Case ScenarioNode.PROPERTIES_COMMAND
                        ' The clicked scenario is made active before the form opens, and the form
                        ' is then given the active scenario.
                        _globalSettings.ActiveProject.ActiveScenario = DirectCast(e.Nodes(0), ScenarioNode).Scenario
                        ShowChildForm(New ScenarioProperties2(_globalSettings, _globalSettings.ActiveProject.ActiveScenario, False))
                    Case ScenarioNode.COMMENTS
                        _globalSettings.ActiveProject.ActiveScenario = DirectCast(e.Nodes(0), ScenarioNode).Scenario
                        ShowChildForm(New ScenarioProperties2(_globalSettings, _globalSettings.ActiveProject.ActiveScenario, True))
                    Case ScenarioNode.IREDES_COMMAND
                        ' The scenario-level exports below mirror the ring set and ring exports,
                        ' with the scenario passed in place of a ring set or ring.
                        Global.Actions.IREDESActions.ExportScenarioToIREDESFile(aScenario, Me, _globalSettings)
                    Case ScenarioNode.EXPORT_HOLE_COLLARS_COMMAND
                        ExportHoleCollars(aScenario)
                    Case ScenarioNode.EXPORT_HOLE_TOES_COMMAND
                        ExportHoleToes(aScenario)
                    Case ScenarioNode.DATAMINE_COMMAND
                        ExportHoles(aScenario, aScenario.ID)
                    Case ScenarioNode.EXPORT_RING_POINTS_COMMAND
                        ExportRingPoints(aScenario)
                    Case ScenarioNode.EXPORT_RING_MARKERS_COMMAND
                        ExportRingMarkers(aScenario)
                    Case ScenarioNode.EXPORT_LASER_LINES_COMMAND
                        ExportLaserLines(aScenario)
                    Case ScenarioNode.EXPORT_LASER_LINES_AND_RING_MARKERS_COMMAND
                        ExportLaserLinesAndRingMarkers(aScenario)
                    Case ScenarioNode.EXPORT_RING_PIVOT_MARKERS_COMMAND
                        ExportPivotMarkers(aScenario)
                    Case ScenarioNode.EXPORT_CHARGE_POINTS
                        ExportChargePoints(aScenario)
                    Case ScenarioNode.IMPORT_RINGS_FROM_FILE
                        ' The import form is shown modelessly with the main form passed in, so
                        ' this handler returns while it stays open.
                        Dim importRingsForm As New ImportRings(_globalSettings, aScenario, Me)
                        importRingsForm.Show()
                    Case ScenarioNode.APPLY_COST_MODEL
                        ' The clicked scenario is made active first, because _apply_cost_dialog is
                        ' given no scenario.
                        _globalSettings.ActiveProject.ActiveScenario = DirectCast(e.Nodes(0), ScenarioNode).Scenario
                        _apply_cost_dialog()
                    Case ScenarioNode.REMOVE_COST_MODEL
                        ' Unlike applying a cost model, this does not change the active scenario
                        ' before the dialog opens.
                        _remove_cost_dialog()
                    Case ScenarioNode.BULK_OP_COMMAND
                        ShowChildForm(New BulkOpForm(_globalSettings, BulkOpForm.ContextLevel.Scenario))
                    Case Else
                        ' Any other action just makes the clicked scenario active.
                        _globalSettings.ActiveProject.ActiveScenario = DirectCast(e.Nodes(0), ScenarioNode).Scenario
                End Select

            Case GetType(ReportNode)
                ' Report commands use the first selected node, together with the scenario, ring
                ' set and blast it carries.
                Dim aReportNode As ReportNode = DirectCast(e.Nodes(0), ReportNode)
                Select Case e.Action
                    Case ReportNode.RECOVER_TEMPLATE_COMMAND
                        ' RehydrateReport builds a Report from the stored binary form. Using
                        ' disposes it once recovery or export finishes, since nothing keeps it
                        ' afterwards.
                        Using hydratedReport As Report = aReportNode.BinaryReport.RehydrateReport()
                            RecoverTemplate(hydratedReport)
                        End Using
                    Case ReportNode.EXPORT_TABLE_DATA_COMMAND
                        Using hydratedReport As Report = aReportNode.BinaryReport.RehydrateReport()
                            ExportFilterTableCsv(hydratedReport, aReportNode.Scenario, aReportNode.RingSet, aReportNode.Blast)
                        End Using
                    Case ReportNode.EXPORT_HOLE_TABLE_AND_RING_VIEW_DATA
                        Using hydratedReport As Report = aReportNode.BinaryReport.RehydrateReport()
                            ExportFilterAndRingViewTableCsv(hydratedReport, aReportNode.Scenario, aReportNode.RingSet, aReportNode.Blast)
                        End Using
                    Case Else
                        If Me._globalSettings IsNot Nothing Then ' Implying this is for editing the Report page and not for running a report
                            ' In edit mode the binary report opens in the editor and Exit Select
                            ' ends the case. In read-only mode, or with no settings, control falls
                            ' through to the print preview.
                            If Not Me._globalSettings.ReadOnlyMode Then OpenBinaryReportInEditor(aReportNode.BinaryReport, Me._globalSettings, aReportNode.Scenario, aReportNode.RingSet, aReportNode.Blast, Me) : Exit Select
                        End If

                        ' Unlike the cases above, this report is not put in a Using block, because
                        ' the print document built on it is passed on to the preview.
                        Dim aReport As Report = aReportNode.BinaryReport.RehydrateReport()
                        Dim printDocument As New ReportPrintDocument(aReport)
                        printDocument.SuspendMeasurement = True ' Prevents re-measuring of report page thus speeding up performance

                        ' The four context objects are assigned while measurement is suspended, so
                        ' each assignment does not set off a re-measure. Measurement resumes only
                        ' after all four are set.
                        printDocument.RingSet = aReportNode.RingSet
                        printDocument.Scenario = aReportNode.Scenario
                        printDocument.Project = _globalSettings.InteractionObject.ActiveProject
                        printDocument.Blast = aReportNode.Blast

                        printDocument.SuspendMeasurement = False
                        printDocument.SelectionIndex = 0

                        'Some printing configuration settings aren't being persistently stored in the PrintDocument object, but are being stored in the object's child objects, e.g. paper size is stored in DefaultPageSettings.
                        printDocument.PaperSize = aReport.PaperSize
                        ' The paper size is written to the document, its default page settings and
                        ' the printer's default page settings, and orientation is copied from the
                        ' report.
                        printDocument.DefaultPageSettings.PaperSize = aReport.PaperSize
                        printDocument.DefaultPageSettings.Landscape = aReport.Landscape
                        printDocument.PrinterSettings.DefaultPageSettings.PaperSize = aReport.PaperSize
                        ' The page range is set to cover the whole report: for a Report.Count of
                        ' 4, the minimum and from page are 1 and the maximum and to page are 4.
                        printDocument.PrinterSettings.MinimumPage = 1
                        printDocument.PrinterSettings.FromPage = 1
                        printDocument.PrinterSettings.MaximumPage = printDocument.Report.Count
                        printDocument.PrinterSettings.ToPage = printDocument.Report.Count

                        ' The configured document is handed to the shared print helper for
                        ' preview.
                        Aegis.Common.PrintHelper.DisplayPrintPreview(printDocument)
                End Select

            Case GetType(PointAssetCollectionNode)
                Select Case e.Action
                    Case PointAssetCollectionNode.ClearAllCommand
                        ' Nothing is removed unless the user answers Yes.
                        If MessageBox.Show(Me,
                            String.Format(My.Resources.UI_Strings.str_RemoveAllPoints0AreYouSure, Environment.NewLine),
                            My.Resources.UI_Strings.str_RemoveAllPoints,
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                            ' ToList takes a snapshot, so removing items one at a time does not
                            ' change the collection being enumerated.
                            For Each item In _globalSettings.ActiveProject.PointAssets.ToList()
                                _globalSettings.ActiveProject.PointAssets.Remove(item)
                            Next
                        End If
                    Case PointAssetCollectionNode.ImportPointsCommand
                        ' The import form receives the project's Metric flag and the string map.
                        Dim importForm As New ImportPoints(Me, _globalSettings.ActiveProject.Metric, _globalSettings.StringMap)
                        importForm.Show()
                        _globalSettings.ActiveProject.PointAssets.AddRange(importForm.Points)
                End Select

            Case GetType(PointAssetNode)
                ' Collects the point of every selected PointAssetNode. Grouping acts on all of
                ' them, and properties on the first node only.
                Dim selectedPoints As New List(Of PointAsset)
                For Each nd As ProjectTree.NodeClass.AbstractProjectTreeNode In e.Nodes
                    If TypeOf nd Is PointAssetNode Then selectedPoints.Add(DirectCast(nd, PointAssetNode).Point)
                Next

                Select Case e.Action
                    Case PointAssetNode.GroupCommand
                        ' Every project point is passed as a candidate so the dialog can list
                        ' existing groups. A Nothing Group leaves every point unchanged.
                        Dim groupForm As New SelectItemGroup(selectedPoints, _globalSettings.ActiveProject.PointAssets)
                        groupForm.ShowDialog(Me)
                        For Each pt In selectedPoints
                            If groupForm.Group IsNot Nothing Then
                                pt.GroupName = groupForm.Group
                            End If
                        Next
                    Case PointAssetNode.RemoveGroupCommand
                        For Each pt In selectedPoints
                            pt.GroupName = String.Empty
                        Next
                    Case PointAssetNode.ViewPropertiesCommand
                        Dim pointNode As PointAssetNode = DirectCast(e.Nodes(0), PointAssetNode)
                        ' The properties form opens for the first selected node only.
                        ShowChildForm(New Aegis.Forms.Properties_Forms.PointProperties(_globalSettings, pointNode.Point))
                End Select

            Case GetType(PointAssetGroupNode)
                ' The points come from the first selected group node.
                Dim points = DirectCast(e.Nodes.First(), PointAssetGroupNode).GetPoints()

                Select Case e.Action
                    Case PointAssetGroupNode.UngroupCommand
                        For Each point In points
                            point.GroupName = String.Empty
                        Next
                    Case PointAssetGroupNode.GroupCommand
                        ' Regrouping follows the same rule as elsewhere: a Nothing Group leaves
                        ' every group name as it is.
                        Dim groupForm As New SelectItemGroup(points, _globalSettings.ActiveProject.PointAssets)
                        groupForm.ShowDialog(Me)
                        For Each pt In points
                            If groupForm.Group IsNot Nothing Then
                                pt.GroupName = groupForm.Group
                            End If
                        Next
                End Select

            Case GetType(PlaneGroupNode)
                ' The planes come from the first selected plane group node, and ungroup and
                ' regroup act on all of them.
                Dim planes = DirectCast(e.Nodes.First(), PlaneGroupNode).GetPlanes()

                Select Case e.Action
                    Case PlaneGroupNode.UNGROUP_COMMAND
                        For Each p In planes
                            p.GroupName = String.Empty
                        Next
                    Case PlaneGroupNode.GROUP_COMMAND
                        Dim groupForm As New SelectItemGroup(planes, _globalSettings.ActiveProject.CADPlanes.OfType(Of AegisPlane)())
                        groupForm.ShowDialog(Me)
                        For Each pln In planes
                            If groupForm.Group IsNot Nothing Then
                                pln.GroupName = groupForm.Group
                            End If
                        Next
                End Select

            Case GetType(BreakMeshNode)
                ' Both the mesh and its blast are read from the first selected node.
                Dim breakMesh As AegisMesh = DirectCast(e.Nodes.First(), BreakMeshNode).Mesh
                Dim breakBlast As Blast = DirectCast(e.Nodes.First(), BreakMeshNode).Blast
                Select Case e.Action
                    Case BreakMeshNode.ADD_TO_DRAWING_COMMAND
                        'Get a unique name for the new mesh.
                        Dim newMSHname As String = breakBlast.Id
                        ' The Ids of every loaded mesh are gathered so the proposal can avoid
                        ' them.
                        Dim loadedMSHNames = _globalSettings.ActiveProject.GetAllMeshes.Select(Function(m) m.Id).ToList()
                        ' GetUniqueName checks the blast Id against the loaded Ids and returns a
                        ' name to propose.
                        Dim newName As String = newMSHname.GetUniqueName(loadedMSHNames, True, 1, False)
                        ' The input box is prefilled with the proposed name, and the user may
                        ' change it.
                        Dim meshName As String = DialogFactory.InputBox(My.Resources.UI_Strings.str_Name_, My.Resources.UI_Strings.str_NameWireframe, newName, False)
                        ' A Nothing result from the input box ends the case without adding a mesh.
                        If meshName Is Nothing Then Exit Select
                        ' The break mesh is added as a new Unspecified mesh, so the wireframe
                        ' Clear All command would later remove it along with the others.
                        _globalSettings.ActiveProject.CADMeshes.Add(New AegisMesh(breakMesh, meshName, AegisMesh.MeshType.Unspecified))

                    Case BreakMeshNode.EXPORT_COMMAND
                        ' The export form takes a collection, so the single mesh is wrapped in a
                        ' one-element array.
                        ShowChildForm(New ExportMeshes(_globalSettings, CadViewport, New AegisMesh() {breakMesh}))
                    Case BreakMeshNode.PROPERTIES_COMMAND
                        ShowChildForm(New WireframeProperties7(_globalSettings, breakMesh, My.Resources.UI_Strings.str_Wireframe_Properties))

                End Select

            Case GetType(WireframeCollectionNode)
                Select Case e.Action
                    Case WireframeCollectionNode.IMPORT_COMMAND
                        ' The import form gets the viewport as well as the settings.
                        ShowChildForm(New ImportWireframes(_globalSettings, CadViewport))

                    Case WireframeCollectionNode.CLEAR_ALL_COMMAND
                        If MessageBox.Show(Me,
                            String.Format(My.Resources.UI_Strings.str_Remove_all_wireframes_Are_you_sure, Environment.NewLine),
                            My.Resources.UI_Strings.str_Remove_All_Wireframes,
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                            ' Only entries that are AegisMesh with type Unspecified are removed;
                            ' other mesh types stay. ToList snapshots them before any removal.
                            Dim items = _globalSettings.ActiveProject.CADMeshes.Where(Function(m) TypeOf m Is AegisMesh AndAlso DirectCast(m, AegisMesh).Type = AegisMesh.MeshType.Unspecified).ToList()
                            For Each item In items
                                _globalSettings.ActiveProject.CADMeshes.Remove(item)
                            Next
                        End If
                End Select

            Case GetType(PlaneCollectionNode)
                Select Case e.Action
                    Case PlaneCollectionNode.CLEAR_ALL_COMMAND
                        If MessageBox.Show(Me,
                            My.Resources.UI_Strings.str_Remove_all_planes_Are_you_sure,
                            My.Resources.UI_Strings.str_Remove_All_Planes,
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                            For Each item In _globalSettings.ActiveProject.CADPlanes.Where(Function(p) Not (TypeOf p Is AegisPlane)).ToList()
                                _globalSettings.ActiveProject.CADPlanes.Remove(item)
                            Next
                        End If
                End Select
            Case GetType(PolylineCollectionNode)
                Select Case e.Action
                    Case PolylineCollectionNode.IMPORT_COMMAND
                        ' Polyline import needs only the settings.
                        ShowChildForm(New ImportPolylineForm(_globalSettings))
                    Case PolylineCollectionNode.CLEAR_ALL_COMMAND
                        If MessageBox.Show(Me,
                            String.Format(My.Resources.UI_Strings.str_Remove_all_polylines_Are_you_sure, Environment.NewLine),
                            My.Resources.UI_Strings.str_Remove_All_Polylines,
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                            Dim deletePolylines = _globalSettings.ActiveProject.CADPaths.Where(Function(p) Not (TypeOf p Is AegisPath)).ToList()
                            For Each item In deletePolylines
                                _globalSettings.ActiveProject.CADPaths.Remove(item)
                            Next
                        End If
                End Select

            Case GetType(BlastNode)
                ' Each selected BlastNode contributes its NodeObject cast to Blast. Only the
                ' isosurface command reads this list, and it uses the first entry.
                Dim blasts As New List(Of Blast)
                For Each nd As ProjectTree.NodeClass.AbstractProjectTreeNode In e.Nodes
                    If TypeOf nd Is BlastNode Then blasts.Add(DirectCast(DirectCast(nd, BlastNode).NodeObject, Blast))
                Next
                ' Blast commands use an If chain rather than a Select; an action that matches none
                ' of them falls to the final Else and just activates the blast.
                If e.Action = BlastNode.ISOSURFACE_COMMAND Then
                    'Create an isosurface form with pre-loaded parameters.
                    Me.ActiveBlast = blasts(0)
                    ShowChildForm(New IsosurfaceForm(_globalSettings, CadViewport, blasts(0)))
                ElseIf e.Action = BlastNode.PROPERTIES_COMMAND Then
                    'Show properties for the selected blast.
                    Dim aNode = DirectCast(e.Nodes(0), BlastNode)
                    ' The scenario is made active before the blast, so ActiveBlast is set on the
                    ' node's own scenario. The properties form then reads the blast from the
                    ' settings.
                    _globalSettings.ActiveProject.ActiveScenario = aNode.Scenario
                    _globalSettings.ActiveProject.ActiveScenario.ActiveBlast =
                    DirectCast(aNode.NodeObject, Blast)
                    ShowChildForm(New BlastProperties5(_globalSettings))

                ElseIf e.Action = BlastNode.EDIT_BLAST_COMMAND Then
                    Dim aNode = DirectCast(e.Nodes(0), BlastNode)
                    ' Editing activates the node's scenario but not the blast; the blast is passed
                    ' to the form directly.
                    _globalSettings.ActiveProject.ActiveScenario = aNode.Scenario
                    ShowChildForm(New CreateBlastForm2(_globalSettings, DirectCast(aNode.NodeObject, Blast)))
                ElseIf e.Action = BlastNode.MERGE_BLAST_COMMAND Then
                    Dim aNode = DirectCast(e.Nodes(0), BlastNode)
                    Dim targetBlast As Blast = DirectCast(aNode.NodeObject, Blast)
                    Dim selectionForm As New BlastMultiSelectionForm(_globalSettings, aNode.Scenario, targetBlast, My.Resources.UI_Strings.str_MergeBlasts, My.Resources.UI_Strings.str_Merge1)
                    ' The selection dialog is modal, so SelectedBlasts is read only after it
                    ' closes. A Nothing result exits the whole handler, skipping the lock block
                    ' too.
                    selectionForm.ShowDialog(Me)
                    If selectionForm.SelectedBlasts Is Nothing Then
                        Exit Sub
                    End If
                    ' The merge command is created and executed directly, not through
                    ' ProjectDesignerActions.ExecuteCommand as blast creation is.
                    Call New MergeBlastsCommand(targetBlast, selectionForm.SelectedBlasts, aNode.Scenario).Execute()
                Else
                    Dim aNode = DirectCast(e.Nodes(0), BlastNode)
                    ' Same scenario-then-blast order as the properties command, without opening a
                    ' form.
                    _globalSettings.ActiveProject.ActiveScenario = aNode.Scenario
                    _globalSettings.ActiveProject.ActiveScenario.ActiveBlast = DirectCast(aNode.NodeObject, Blast)
                End If
            Case GetType(RingNode)
                ' The ring's scenario is made active, then its ring set becomes that scenario's
                ' active set, then the ring becomes the selected ring. This runs for every action,
                ' so forms given only the settings see the clicked ring.
                Dim aRing As RingEntity = DirectCast(e.Nodes(0), RingNode).RingEntity
                _globalSettings.ActiveProject.ActiveScenario = aRing.RingSet.Scenario
                aRing.RingSet.Scenario.ActiveRingSet = aRing.RingSet
                aRing.RingSet.SelectedRing = aRing
                Select Case e.Action
                    Case RingNode.PROPERTIES_COMMAND
                        ShowChildForm(New RingProperties3(_globalSettings, aRing, False))
                    Case RingNode.IREDES_COMMAND
                        Global.Actions.IREDESActions.ExportRingEntityToIREDESFile(aRing, Me)
                    Case RingNode.EXPORT_HOLE_COLLARS_COMMAND
                        ExportHoleCollars(aRing)
                    Case RingNode.EXPORT_HOLE_TOES_COMMAND
                        ExportHoleToes(aRing)
                    Case RingNode.DATAMINE_COMMAND
                        ' The hole export takes the parent ring set's ID, as the ring set and
                        ' scenario versions take their own ID.
                        ExportHoles(aRing, aRing.RingSet.ID)
                    Case RingNode.EXPORT_CHARGE_POINTS
                        ExportChargePoints(aRing)
                    Case RingNode.EXPORT_RING_POINTS
                        ExportRingPoints(aRing)
                    Case RingNode.EXPORT_BACKSIGHT_POINTS
                        ' Like the ring set version, the backsight export collects every selected
                        ' RingNode, and TryCast skips nodes of other types.
                        Dim retriveRings = e.Nodes
                        If retriveRings?.Count() = 0 Then
                            Exit Sub
                        End If
                        Dim lstSelectedRings As New List(Of RingEntity)
                        For Each node In retriveRings
                            Dim retriverRingNode As RingNode = TryCast(node, RingNode)
                            If retriverRingNode IsNot Nothing Then lstSelectedRings.Add(retriverRingNode.RingEntity)
                        Next
                        ExportBacksightPoints(lstSelectedRings)
                    Case RingNode.EXPORT_RING_OUTLINE_COMMAND
                        ShowChildForm(New ExportRingOutlinesToCSVForm(_globalSettings, aRing))
                    Case RingNode.ISOSURFACE_COMMAND
                        ShowChildForm(New IsosurfaceRingsForm(_globalSettings, aRing))
                    Case RingNode.COPY_HOLES_TO_COMMAND
                        ShowChildForm(New CopyActiveRing2(_globalSettings, aRing, False))
                    Case RingNode.DELETE_MULTIPLE_HOLES_COMMAND
                        ' The form opens only when the ring has at least one hole; Not (count > 0)
                        ' also turns away a negative count.
                        If Not RingEntityCalculations.GetHoleCount(aRing) > 0 Then Exit Select
                        ' DeleteMultipleHoles gets only the settings, so it relies on the ring
                        ' selected at the top of this branch.
                        ShowChildForm(New DeleteMultipleHoles(_globalSettings))
                    Case RingNode.BULK_OP_COMMAND
                        ShowChildForm(New BulkOpForm(_globalSettings, BulkOpForm.ContextLevel.Ring))

                    Case RingNode.EXTEND_CONTRACT_HOLES_COMMAND
                        ' Extending or contracting holes needs at least one hole, and the ring is
                        ' passed directly.
                        If Not RingEntityCalculations.GetHoleCount(aRing) > 0 Then Exit Select
                        ShowChildForm(New ExtendContractHoles(_globalSettings, aRing))

                    Case RingNode.DELETE_MULTIPLE_CHARGES_COMMAND
                        ' The same guard applies to charges, using the charge count instead of the
                        ' hole count.
                        If Not RingEntityCalculations.GetChargeCount(aRing) > 0 Then Exit Select
                        ShowChildForm(New DeleteMultipleCharges(_globalSettings))
                    Case RingNode.EXPORT_HOLE_PIVOTS_COMMAND
                        ExportPivotMarkers(aRing)
                    Case RingNode.LOCKRING_COMMAND
                        ' The first ring is locked here. If every selected node is a RingNode, the
                        ' block after the Select locks it again along with the rest.
                        aRing.ManuallyUpdateHoleLocked(True)
                        CadViewport.Invalidate()
                        StopeLayoutControl_other.UpdateView()
                        HoleLayoutControl.UpdateView()
                    Case RingNode.UNLOCKRING_COMMAND
                        ' Unlocking follows the same path as locking, with False passed and the
                        ' same refresh calls.
                        aRing.ManuallyUpdateHoleLocked(False)

                        'Make sure to force CadNavigator to update its entity locksets so there are no issues with triggering BulkOp onto ring.
                        CadViewport.Invalidate()

                        'Need to force navigator to update UI to show ring children .IsDisplayed bool lock status in color.
                        StopeLayoutControl_other.UpdateView()
                        HoleLayoutControl.UpdateView()

                End Select

            Case Else
                ' Any node type not listed above only toggles its own expansion.
                e.Nodes(0).Expanded = Not (e.Nodes(0).Expanded)

        End Select


        ' ********************************************************************************************
        '   Now we check a global case which applies to mixed multi-selects
        '

        ' ********************************************************************************************
        ' Multi-select locking mechanism
        '
        If e.Nodes.Where(Function(node) TypeOf node Is RingNode).Count() = e.Nodes.Count() Then
            If e.Action = RingNode.LOCKRING_COMMAND OrElse e.Action = RingNode.UNLOCKRING_COMMAND Then
                For Each nd As ProjectTree.NodeClass.AbstractProjectTreeNode In e.Nodes
                    If TypeOf nd Is RingNode Then
                        Dim rNode As RingNode = DirectCast(nd, RingNode)
                        ' The comparison passes True for lock and False for unlock, so one loop
                        ' serves both commands.
                        rNode.RingEntity.ManuallyUpdateHoleLocked(e.Action = RingNode.LOCKRING_COMMAND)
                    End If
                Next
            End If

            'Force Navigator to synch graphic states with dataset.
            CadViewport.Invalidate()
            ' The viewport is invalidated and both layout views refreshed, so the drawn lock state
            ' matches the rings.
            StopeLayoutControl_other.UpdateView()
            HoleLayoutControl.UpdateView()
        End If

    End Sub

#End Region


#End Region
End Class
