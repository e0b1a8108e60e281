''' <summary>
''' Names of the view-port properties that a form's global bindings tie to its own CAD view port
''' (RecursiveDataBindingController.BindingProperty / Add): the bound object's view port, and each
''' property of the view port by the name it has on the control.
''' </summary>
Public NotInheritable Class AegisProperties

    Private Sub New()
    End Sub

    Public Const CadViewport As String = "CadViewport"
    Public Const CadViewportDynamicRenderScene As String = "DynamicRenderScene"
    Public Const CadViewportStaticRenderScene As String = "StaticRenderScene"
    Public Const CadViewportSelectedSingleObject As String = "SelectedSingleObject"
    Public Const CadViewportActiveHandle As String = "ActiveHandle"
    Public Const CadViewportSingleManipulationBegun As String = "SingleManipulationBegun"
    Public Const CadViewportSingleManipulationFinished As String = "SingleManipulationFinished"
    Public Const CadViewportMeshManipulationBegun As String = "MeshManipulationBegun"
    Public Const CadViewportMeshManipulationFinished As String = "MeshManipulationFinished"
    Public Const CadViewportPolylineChanged As String = "PolylineChanged"
    Public Const CadViewportSelectionBoxVisible As String = "SelectionBoxVisible"
    Public Const CadViewportSelectionChangeBegun As String = "SelectionChangeBegun"
    Public Const CadViewportSelectionChangeFinished As String = "SelectionChangeFinished"
    Public Const CadViewportSelectionMode As String = "SelectionMode"
    Public Const CadViewportSelectedMesh As String = "SelectedMesh"
    Public Const CadViewportMeshSelectionMode As String = "MeshSelectionMode"
    Public Const CadViewportSelectedMeshId As String = "SelectedMeshId"
    Public Const CadViewportHoveredMeshId As String = "HoveredMeshId"
    Public Const CadViewportSelectedMeshTolerance As String = "SelectedMeshTolerance"
    Public Const CadViewportHoveredMeshTolerance As String = "HoveredMeshTolerance"

End Class
