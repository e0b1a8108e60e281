Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls
Imports System.ComponentModel
Imports System.Drawing

Namespace StromaSuperGrid.Columns
    Partial Public Class ColumnButton
        Inherits GridColumn
        Public Event OnButtonPressed As OnButtonPressedEventHandler
        Public ReadOnly Property ValueWhenNotPressed As String
        Public Delegate Sub OnButtonPressedEventHandler(ByVal sender As Object, ByVal args As ColumnButtonPressedEventArgs)
        Public ReadOnly Property ValueWhenPressed As String
        Private _Image As Image
        Private _ImagePressed As Image

        ''' <summary>
        ''' Raises OnButtonPressed with the cell. Handlers run before this method returns.
        ''' </summary>
        Public Sub ButtonPressed(cell As GridCell)
            RaiseEvent OnButtonPressed(Me, New ColumnButtonPressedEventArgs(cell))
        End Sub

        Partial Public Class ColumnButtonPressedEventArgs
            Inherits EventArgs
            Public Property ButtonCell As GridCell
        End Class
    End Class
End Namespace
