Partial Public Class CostModelManager
    Inherits ChildFormSuperClass

    Private Sub AdvTree1_NodeDrop(sender As Object, e As DevComponents.AdvTree.TreeDragDropEventArgs)
        ' Every file is checked before any is moved: a missing source file or an existing target
        ' cancels the whole drop, so no file moves while its node stays where it was.
        For Each item In AdvTree1.SelectedNodes
            Dim checkedItem = TryCast(TryCast(item, DevComponents.AdvTree.Node)?.Tag, CostModelManagedItem)
            If checkedItem IsNot Nothing AndAlso (Not IO.File.Exists(checkedItem.Filename) OrElse IO.File.Exists(System.IO.Path.Combine(e.NewParentNode.TagString, New IO.FileInfo(checkedItem.Filename).Name))) Then
                e.Cancel = True
                Return
            End If
        Next
        For Each item In AdvTree1.SelectedNodes
            Dim node = TryCast(item, DevComponents.AdvTree.Node)

            If node IsNot Nothing Then
                Dim managedItem = TryCast(node.Tag, CostModelManagedItem)

                If managedItem IsNot Nothing Then
                    Dim oldFileName = managedItem.Filename
                    ' Target is the drop parent's TagString folder plus the file's name, e.g.
                    ' "C:\Models\Pit" plus "a.cst" gives "C:\Models\Pit\a.cst".
                    Dim newFilename = System.IO.Path.Combine(e.NewParentNode.TagString, New IO.FileInfo(managedItem.Filename).Name)
                    IO.File.Move(oldFileName, newFilename)

                    ' Keeps the item's path in step with the moved file so a later drop reads
                    ' the new location.
                    managedItem.Filename = newFilename
                End If
            End If
        Next
    End Sub
End Class
