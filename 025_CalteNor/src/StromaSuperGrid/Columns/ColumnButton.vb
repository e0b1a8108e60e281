Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls
Imports System.ComponentModel
Imports System.Drawing

Namespace StromaSuperGrid.Columns
    Partial Public Class ColumnButton
        Inherits GridColumn
        ''' <summary>
        ''' Raised only through ButtonPressed, with this column as sender and the pressed cell
        ''' inside the arguments.
        ''' </summary>
        Public Event OnButtonPressed As OnButtonPressedEventHandler
        ''' <summary>
        ''' Set once in the constructor; being ReadOnly, it cannot change afterwards.
        ''' </summary>
        Public ReadOnly Property ValueWhenNotPressed As String
        Public Delegate Sub OnButtonPressedEventHandler(ByVal sender As Object, ByVal args As ColumnButtonPressedEventArgs)
        Public ReadOnly Property ValueWhenPressed As String
        Private _Image As Image
        Private _ImagePressed As Image

        ''' <summary>
        ''' A column of image buttons: a cell shows image until pressed, then imagePressed, and
        ''' holds valueWhenNotPressed or valueWhenPressed.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal image As Image, ByVal imagePressed As Image, ByVal valueWhenNotPressed As String, ByVal valueWhenPressed As String)
            MyBase.New(name)
            _Image = image
            _ImagePressed = imagePressed
            Me.ValueWhenNotPressed = valueWhenNotPressed
            Me.ValueWhenPressed = valueWhenPressed
            ' The grid builds each cell's CellEditor_Button from this type, with EditorParams as
            ' the arguments it passes when constructing it.
            EditorType = GetType(CalteNor.StromaSuperGrid.CellEditor.CellEditor_Button)
            ' The editor receives the pressed image as its hover image and only the pressed value;
            ' the value when not pressed stays on this column's ValueWhenNotPressed property.
            EditorParams = New Object() {New CalteNor.StromaSuperGrid.CellEditor.ButtonInputArguments() With {.Image = image, .ImageHover = imagePressed, .ValueWhenPressed = valueWhenPressed}}
        End Sub

        ''' <summary>
        ''' Raises OnButtonPressed with the cell. Handlers run before this method returns.
        ''' </summary>
        Public Sub ButtonPressed(cell As GridCell)
            ' Handlers run synchronously. If no handler is attached, raising the event does
            ' nothing.
            RaiseEvent OnButtonPressed(Me, New ColumnButtonPressedEventArgs(cell))
        End Sub

        Partial Public Class ColumnButtonPressedEventArgs
            Inherits EventArgs
            ''' <summary>
            ''' Read-write, so a handler can replace the cell that later handlers see.
            ''' </summary>
            Public Property ButtonCell As GridCell

            Public Sub New(ByVal cell As GridCell)
                ButtonCell = cell
            End Sub
        End Class
    End Class
End Namespace
