' Resets the mesh-selection combo box when a button-change event is handled, after marking the
' mesh as double-sided and enabling the viewport.
Imports DevComponents.DotNetBar.Controls

Public Class PrototypeVoxelizeMeshForm
    Private m_viewport As UU_CAD.CADViewportControl
    Private m_id As String
    Private m_tag As String
    Private m_ct As Threading.CancellationTokenSource
    Private m_t As Threading.Thread

    Private haveColor As Boolean
    Private isDoubleSided As Boolean

    Private Sub ButtonChangedEventHandler(sender As Object, e As EventArgs)
        isDoubleSided = True
        m_viewport.Enabled = True
        FillListOfMeshs()
    End Sub

    Private Sub FillListOfMeshs()
        ' The selection handler is detached while the items are cleared and the display member is
        ' set, so clearing does not raise it; reattaching afterwards also keeps repeated calls
        ' from subscribing it more than once.
        RemoveHandler ComboSelectedMesh.SelectedValueChanged, AddressOf Me.FillTextBoxesWithCurrenntyBarUnits
        ComboSelectedMesh.Items.Clear()
        ComboSelectedMesh.DisplayMember = "MeshIdent"
        AddHandler ComboSelectedMesh.SelectedValueChanged, AddressOf Me.FillTextBoxesWithCurrenntyBarUnits
    End Sub

    Private Sub FillTextBoxesWithCurrenntyBarUnits(sender As Object, e As EventArgs)
    End Sub

End Class
