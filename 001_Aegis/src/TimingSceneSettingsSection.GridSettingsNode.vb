' Exposes the node_grid tree node read-only, so callers can read it but not replace it.
Partial Public Class TimingSceneSettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    Public ReadOnly Property GridSettingsNode() As DevComponents.AdvTree.Node
        Get
            Return node_grid
        End Get
    End Property
End Class
