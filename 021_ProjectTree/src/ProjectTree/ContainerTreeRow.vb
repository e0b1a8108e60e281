' Gives container rows an open icon while expanded and a closed one while collapsed, both taken
' from ContainerNodeDefaults. Each expand or collapse is written back to the node's Expanded flag,
' so a rebuilt row starts with the matching icon.
Namespace ProjectTree
    <System.ComponentModel.LicenseProvider(GetType(Global.Licensing.LicenseKeyProvider))> Public Class ContainerTreeRow
        Inherits ProjectTreeRow

        Shared Sub New()
            System.ComponentModel.LicenseManager.Validate(GetType(ContainerTreeRow))
        End Sub

        Public Sub New(ByVal node As NodeClass.AbstractProjectTreeNode, ByVal defaults As ContainerNodeDefaults)
            MyBase.New(node, defaults)
        End Sub

        Protected Overrides Sub OnExpandChanging(ByVal expanded As Boolean, ByVal action As DevComponents.AdvTree.eTreeAction)
            If (Not expanded) Then
                Me.Cells(0).Images.Image = CType(Me._defaults, ContainerNodeDefaults).getIcon(Me._node.Status, (Me._node.Enabled And Enabled))
                Me._node.Expanded = False
            Else
                Me.Cells(0).Images.Image = CType(Me._defaults, ContainerNodeDefaults).getOpenIcon(Me._node.Status, (Me._node.Enabled And Enabled))
                Me._node.Expanded = True
            End If
        End Sub

        Protected Overrides Sub AddCell()
            MyBase.AddCell()

            ' The base constructor calls this override after setting _node and _defaults, so a
            ' node saved as expanded shows its open icon from the start; the base cell is built
            ' first and only its image is swapped.
            If (Me._node.Expanded) Then
                Me.Cells(0).Images.Image = CType(Me._defaults, ContainerNodeDefaults).getOpenIcon(Me._node.Status, (Me._node.Enabled And Enabled))
            End If
        End Sub
    End Class
End Namespace
