' Shows one scenario's block-model evaluation in three linked views: a ring tree, a results grid
' and a CAD view port whose controller is built from the evaluation's meshes and the parent
' scenario. The constructor wires the same evaluation into all three, so they share the state held
' in _Rings, _scenario and BmeCadController. A tree selection change passes the highlighted object
' first to the grid, then to HighlightRing. HighlightRing clears the previous highlight before
' marking the rings and meshes of the new choice.
Imports Aegis.BlockModelEvaluation
Imports CalteNor.Common.Databinding

Public Class BME_PropertiesForm
    ''' <summary>
    ''' The evaluation being shown, set once in the constructor; it supplies the meshes for the view
    ''' port controller, for clearing and for highlighting.
    ''' </summary>
    Private _Rings As BlockModelEvaluationRings
    Private BmeCadController As BMECADViewportController
    ''' <summary>
    ''' The evaluation's ParentScenario; HighlightRing searches its ring sets for the ring entity to
    ''' highlight.
    ''' </summary>
    Private _scenario As Scenario

    ''' <summary>
    ''' The switch of the ring highlight and of the zoom bindings: on.
    ''' </summary>
    Private Shared ReadOnly SIMULATE As Boolean = True

    ''' <summary>
    ''' Names of the view port's zoom commands that the zoom buttons bind to.
    ''' </summary>
    Private NotInheritable Class Properties
        ''' <summary>
        ''' Each constant is passed as both string arguments of Add in SetUpZoomDatabinding, so the
        ''' two names always match.
        ''' </summary>
        Public Const ZoomFitSelection As String = "ZoomFitSelection"
        Public Const ZoomFitDrawingExtents As String = "ZoomFitDrawingExtents"
        Public Const ZoomFitVisibleEntities As String = "ZoomFitVisibleEntities"
        Public Const ZoomFitSelectedEntities As String = "ZoomFitSelectedEntities"
        Public Const ZoomBox As String = "ZoomBox"
        Public Const ZoomWindow As String = "ZoomWindow"
        Public Const PanCommand As String = "PanCommand"
        Public Const ZoomInCommand As String = "ZoomInCommand"
        Public Const ZoomOutCommand As String = "ZoomOutCommand"
        Public Const ZoomCenterCommand As String = "ZoomCenterCommand"
        Public Const ZoomScaleCommand As String = "ZoomScaleCommand"
        Public Const ZoomObjectCommand As String = "ZoomObjectCommand"
        Public Const ZoomPreviousCommand As String = "ZoomPreviousCommand"
        Public Const ZoomRealTimeCommand As String = "ZoomRealTimeCommand"
    End Class

    ''' <summary>
    ''' The properties window of a scenario's block-model evaluation (its tree node's Properties):
    ''' the evaluated rings and meshes in the tree, the results of the chosen one in the grid, and
    ''' the scenario's rings with the evaluation's volume meshes in the view port.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, evaluation As BlockModelEvaluationRings)
        MyBase.New(globalSettings)
        InitializeComponent()
        _Rings = evaluation
        _scenario = evaluation.ParentScenario
        ' Needs _Rings and _scenario assigned first, since the controller is built from the
        ' evaluation's meshes and the scenario.
        BmeCadController = New BMECADViewportController(_Rings.GetAllMeshes(), _scenario)
        ViewportWithOptions1.Controller = BmeCadController
        DisplayRingsTree.BlockModelEvaluation = _Rings
        EvaluationResultsGrid.Initialize()
        EvaluationResultsGrid.BME = _Rings
        ' The help handler is attached here, not through a Handles clause.
        AddHandler Me.HelpButtonClicked, AddressOf BME_PropertiesForm_Help
    End Sub

    Private Sub BME_PropertiesForm_Help(sender As Object, e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_BLOCK_MODEL_EVALUATION_PROPERTIES_WINDOW)
    End Sub

    Private Sub ZoomFit_Selection()
        ViewportWithOptions1.CadViewport.ZoomFit()
    End Sub

    ''' <summary>
    ''' bind to properties for the zoom fit buttons
    ''' </summary>
    Private Sub SetUpZoomDatabinding()
        ' SIMULATE is a shared read-only True, so this body always runs.
        If SIMULATE Then
            ' All fourteen commands are registered under the single AegisProperties.CadViewport
            ' binding property, each against the view port's CadViewport.
            With _globalBindings.BindingProperty(AegisProperties.CadViewport)
                Dim cadViewportController = ViewportWithOptions1.CadViewport
                .Add(cadViewportController, Properties.ZoomFitSelection,
                     Properties.ZoomFitSelection)
                .Add(cadViewportController, Properties.ZoomFitDrawingExtents,
                     Properties.ZoomFitDrawingExtents) 'zoomextents
                .Add(cadViewportController, Properties.ZoomFitVisibleEntities,
                     Properties.ZoomFitVisibleEntities) 'zoomvisibleentities
                .Add(cadViewportController, Properties.ZoomFitSelectedEntities,
                     Properties.ZoomFitSelectedEntities) 'zoomselectedentities
                .Add(cadViewportController, Properties.ZoomBox,
                     Properties.ZoomBox) 'ZoomBox
                .Add(cadViewportController, Properties.ZoomWindow,
                     Properties.ZoomWindow) 'ZoomWindow
                .Add(cadViewportController, Properties.PanCommand,
                     Properties.PanCommand) 'Pan
                .Add(cadViewportController, Properties.ZoomInCommand,
                     Properties.ZoomInCommand) 'zoomin
                .Add(cadViewportController, Properties.ZoomOutCommand,
                     Properties.ZoomOutCommand) 'zoomout
                .Add(cadViewportController, Properties.ZoomCenterCommand,
                     Properties.ZoomCenterCommand) 'zoomcenter
                .Add(cadViewportController, Properties.ZoomScaleCommand,
                     Properties.ZoomScaleCommand) 'zoomscale
                .Add(cadViewportController, Properties.ZoomObjectCommand,
                    Properties.ZoomObjectCommand) 'zoomobject
                .Add(cadViewportController, Properties.ZoomPreviousCommand,
                      Properties.ZoomPreviousCommand) 'zoomprevious
                .Add(cadViewportController, Properties.ZoomRealTimeCommand,
                      Properties.ZoomRealTimeCommand) 'zoomrealtime
            End With
        End If
    End Sub

    Private Sub DisplayRingsTree_SelectedItemChanged(sender As Object, e As EventArgs) _
        Handles DisplayRingsTree.SelectedItemChanged
        ' GetHighlightedObject is called again on the next line; the grid and the view port
        ' receive the result of separate calls.
        Dim chosenObject As Object = DisplayRingsTree.GetHighlightedObject
        EvaluationResultsGrid.SetActiveItem(DisplayRingsTree.GetHighlightedObject)
        HighlightRing(chosenObject)
    End Sub

    Private Sub ClearHighlightedRings()
        ' Resetting the controller's ring entity as well as the mesh flags ensures no highlight
        ' from the earlier choice survives.
        BmeCadController.HighlightedRingEntity = Nothing

        ' Null entries are skipped; every other mesh is deselected, so only meshes picked by the
        ' caller stay selected.
        For Each mesh As AegisMesh In _Rings.GetAllMeshes
            If Not (mesh Is Nothing) Then mesh.Selected = False
        Next
    End Sub

    Private Sub HighlightRing(ByVal ringObject As Object)
        If SIMULATE Then
            Dim cvsRing As UUBase.Common.Core.Ring
            Dim meshResult As MeshResults
            Dim activeRingSet As RingSet
            Dim foundEntity As Boolean = False
            Dim bmeEntity As RingEntity
            ' The chosen object may be a Ring, a MeshResults or neither; for anything else only
            ' the clearing below takes effect.
            cvsRing = TryCast(ringObject, UUBase.Common.Core.Ring)
            meshResult = TryCast(ringObject, MeshResults)
            ClearHighlightedRings()

            ' Rings are matched by reference (Is), not by value. The first matching entity across
            ' the ring sets wins, and the flag ends both loops. If none matches, the controller
            ' keeps no highlighted entity.
            If cvsRing IsNot Nothing Then
                'try to find ring by ringentity
                For Each activeRingSet In _scenario.RingSets
                    For Each bmeEntity In activeRingSet.RingEntities
                        If bmeEntity.Ring Is cvsRing Then
                            BmeCadController.HighlightedRingEntity = bmeEntity
                            foundEntity = True
                            Exit For
                        End If
                    Next
                    If foundEntity Then Exit For
                Next
                ' Runs whether or not an entity was found, so a ring with no entity in the
                ' scenario still gets all its evaluated volume meshes selected.
                For Each mesh In _Rings.GetAllMeshResults(cvsRing)
                    mesh.VolumeMesh.Selected = True
                Next
            End If
            ' A chosen mesh result selects only its own volume mesh and leaves the controller
            ' without a highlighted ring entity.
            If meshResult IsNot Nothing Then
                meshResult.VolumeMesh.Selected = True
            End If
        End If
    End Sub

End Class
