Imports System.Windows.Forms

Namespace Aegis.Resources

    ''' <summary>A localizable form takes its texts and layout from its .resx (ComponentResourceManager).</summary>
    Public Class FormResourcesTests

        <Fact>
        Public Sub NameAndDescriptionDialogOpensWithItsLayout()
            ' The dialog that names a new item (report editor, database forms).
            Using dialog As New Global.Aegis.IdAndDescriptionDialog3("Rename", "Ring 1", "", New List(Of String), "Exists")
                dialog.PerformLayout()
                Dim panel = dialog.Controls(0)
                Dim shown = panel.Controls.Cast(Of Control)().ToList()
                Assert.Equal("OK", shown.Single(Function(c) c.Name = "okButton").Text)
                For Each c In shown
                    Assert.True(panel.ClientRectangle.Contains(c.Bounds), c.Name & " lies outside the dialog")
                    Assert.DoesNotContain(shown, Function(o) o IsNot c AndAlso o.Bounds.IntersectsWith(c.Bounds))
                Next
            End Using
        End Sub

    End Class

End Namespace
