Partial Public Class CostModelManager
    Inherits ChildFormSuperClass

    Private Sub AdvTree1_NodeDrop(sender As Object, e As DevComponents.AdvTree.TreeDragDropEventArgs)
        For Each item In AdvTree1.SelectedNodes
            Dim node = TryCast(item, DevComponents.AdvTree.Node)

            If node IsNot Nothing Then
                Dim managedItem = TryCast(node.Tag, CostModelManagedItem)

                If managedItem IsNot Nothing Then
                    Dim oldFileName = managedItem.Filename
                    ' Target is the drop parent's TagString folder plus the file's name, e.g.
                    ' "C:\Models\Pit" plus "a.cst" gives "C:\Models\Pit\a.cst".
                    Dim newFilename = System.IO.Path.Combine(e.NewParentNode.TagString, New IO.FileInfo(managedItem.Filename).Name)
                    ' A missing source file ends the handler without cancelling, so the
                    ' remaining selected nodes are not moved.
                    If Not IO.File.Exists(managedItem.Filename) Then
                        Return
                    End If
                    ' Cancels the whole drop, but files moved earlier in this loop stay moved.
                    If IO.File.Exists(newFilename) Then
                        e.Cancel = True
                        Return
                    End If
                    IO.File.Move(oldFileName, newFilename)

                    ' Keeps the item's path in step with the moved file so a later drop reads
                    ' the new location.
                    managedItem.Filename = newFilename
                End If
            End If
        Next
    End Sub
End Class
