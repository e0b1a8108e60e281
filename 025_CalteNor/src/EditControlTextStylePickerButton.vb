' Hosts a text style picker inside a SuperGrid cell by implementing the grid's cell edit control
' interface directly. The grid calls InitializeContext to bind a cell. After that, the picker's
' selected style serves as the editor value, and the cell's ReadOnly flag decides whether the
' picker is enabled. Mouse and key calls from the cell are forwarded to the picker's own handlers,
' and CellRender draws the picker through the cell. Editing is non-modal, and the cell becomes
' dirty only when EditorValueChanged turns True.
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.ObjectStyles

Public Class EditControlTextStylePickerButton
  Inherits CustomTextStylePickerButton
  Implements IGridCellEditControl

  ''' <summary>
  ''' While the picker's list is expanded, the grid may not interrupt the edit.
  ''' </summary>
  Public ReadOnly Property CanInterrupt As Boolean Implements IGridCellEditControl.CanInterrupt
    Get
      Return Not Expanded
    End Get
  End Property

  Public ReadOnly Property CellEditMode As CellEditMode Implements IGridCellEditControl.CellEditMode
    Get
      Return CellEditMode.NonModal
    End Get
  End Property

  Public Property EditorCell() As GridCell Implements IGridCellEditControl.EditorCell

  Public Property EditorCellBitmap() As Bitmap Implements IGridCellEditControl.EditorCellBitmap

  Public ReadOnly Property EditorFormattedValue As String Implements IGridCellEditControl.EditorFormattedValue
    Get
      ' The formatted text is the selected style's ToString, so a style must be selected whenever
      ' the grid asks for it.
      Return SelectedTextStyle.ToString
    End Get
  End Property

  Public Property EditorPanel() As EditorPanel Implements IGridCellEditControl.EditorPanel

  Public Property EditorValue As Object Implements IGridCellEditControl.EditorValue
    Get
      Return SelectedTextStyle
    End Get
    Set(ByVal value As Object)
      ' The grid's value is handed to SelectedTextStyle as is, so the value should be a TextStyle.
      SelectedTextStyle = value
    End Set
  End Property

  Private _valueChanged As Boolean
  Public Property EditorValueChanged As Boolean Implements IGridCellEditControl.EditorValueChanged
    Get
      Return _valueChanged
    End Get
    Set(ByVal value As Boolean)
      'Should dirty the cell when value changes in-place...
      If value <> _valueChanged Then
        _valueChanged = value
        If value Then EditorCell.SetEditorDirty(Me)
      End If
    End Set
  End Property

  Public ReadOnly Property EditorValueType As Type Implements IGridCellEditControl.EditorValueType
    Get
      Return GetType(TextStyle)
    End Get
  End Property

  Public ReadOnly Property StretchBehavior As StretchBehavior Implements IGridCellEditControl.StretchBehavior
    Get
      Return StretchBehavior.None
    End Get
  End Property

  Public Property SuspendUpdate As Boolean Implements IGridCellEditControl.SuspendUpdate

  Public ReadOnly Property ValueChangeBehavior As ValueChangeBehavior Implements IGridCellEditControl.ValueChangeBehavior
    Get
      ' A value change makes the grid recompute layout rather than only repaint.
      Return ValueChangeBehavior.InvalidateLayout
    End Get
  End Property

  Public Sub CellRender(ByVal g As Graphics) Implements IGridCellEditControl.CellRender
    If EditorCell IsNot Nothing Then
      ' The image is built from the selected style only while Image is Nothing. Later renders
      ' reuse that image even after the selection changes.
      If Me.Image Is Nothing Then Me.Image = SelectedTextStyleImage()
      EditorCell.CellRender(Me, g)
    End If
  End Sub

  Public Sub CellKeyDown(ByVal e As KeyEventArgs) Implements IGridCellEditControl.CellKeyDown
    Me.OnKeyDown(e)
  End Sub

  Public Sub InitializeContext(ByVal cell As GridCell, ByVal style As Style.CellVisualStyle) Implements IGridCellEditControl.InitializeContext
    EditorCell = cell
    Me.Enabled = Not EditorCell.ReadOnly
    Dim ts As TextStyle = TryCast(EditorCell.Value, TextStyle)
    ' The comparison is by reference, so the same style object is not reassigned. A cell value
    ' that is not a TextStyle clears the selection to Nothing.
    If SelectedTextStyle IsNot ts Then SelectedTextStyle = ts
    ' This writes the field rather than the property, so binding a new cell resets the flag
    ' without dirtying that cell.
    _valueChanged = False
  End Sub

  Public Sub OnCellMouseMove(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseMove
    Me.OnMouseMove(e)
  End Sub

  Public Sub OnCellMouseEnter(ByVal e As EventArgs) Implements IGridCellEditControl.OnCellMouseEnter
    Me.OnMouseEnter(e)
  End Sub

  Public Sub OnCellMouseLeave(ByVal e As EventArgs) Implements IGridCellEditControl.OnCellMouseLeave
    Me.OnMouseLeave(e)
  End Sub

  Public Sub OnCellMouseUp(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseUp
    Me.OnMouseUp(e)
  End Sub

  Public Sub OnCellMouseDown(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseDown
    Me.OnMouseDown(e)
  End Sub

  Public Function BeginEdit(ByVal selectAll As Boolean) As Boolean Implements IGridCellEditControl.BeginEdit
    Return False
  End Function

  Public Function EndEdit() As Boolean Implements IGridCellEditControl.EndEdit
    Return False
  End Function

  Public Function CancelEdit() As Boolean Implements IGridCellEditControl.CancelEdit
    Return False
  End Function

  Public Function GetProposedSize(ByVal g As Graphics, ByVal cell As GridCell, ByVal style As Style.CellVisualStyle, ByVal constraintSize As Size) As Size Implements IGridCellEditControl.GetProposedSize
    ' The constraint, cell and style are ignored; the proposed size is always the control's
    ' current size.
    Return MyBase.Size
  End Function

  Public Function WantsInputKey(ByVal key As Keys, ByVal gridWantsKey As Boolean) As Boolean Implements IGridCellEditControl.WantsInputKey
    ' If True, InputKey is sent to the Grid's PreProcessMessage
    Return Not gridWantsKey
  End Function

End Class
