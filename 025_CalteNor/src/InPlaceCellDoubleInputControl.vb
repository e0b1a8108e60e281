' A numeric DoubleInput editor that SuperGrid hosts inside a cell for in-place editing. The grid
' first calls InitializeContext, which binds the cell, loads its value, sets the enabled state
' from the cell's read-only flag and applies the style's font and text colour. After that, each
' value change is written back to the cell unless SuspendUpdate is set. Mouse and key events that
' the grid forwards go to the base DoubleInput handlers. Background painting and CellRender are
' handed back to the bound cell.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports DevComponents.Editors
''' <summary>
''' In place control for editing numeric cells without the additional properties found in the NumericUpDown cell.
''' </summary>
Public Class InPlaceCellDoubleInputControl
    Inherits DoubleInput
    Implements IGridCellEditControl
    ''' <summary>
    ''' Stays Nothing until EditorCell or InitializeContext assigns it. OnPaintBackground,
    ''' OnCellMouseDown, CellRender and the EditorValueChanged setter all use it without a null
    ''' check.
    ''' </summary>
    Private _Cell As GridCell
    Private _Panel As EditorPanel
    Private _CellBitmap As Bitmap
    ''' <summary>
    ''' Backs EditorValueChanged. InitializeContext clears this field directly, so resetting it
    ''' never calls SetEditorDirty.
    ''' </summary>
    Private _EditValueChanged As Boolean
    ''' <summary>
    ''' Backs SuspendUpdate. While it is True, OnValueChanged leaves the cell untouched.
    ''' </summary>
    Private _InProgress As Boolean
    Private _StretchBehavior As StretchBehavior
    Protected Overrides Sub OnValueChanged(e As EventArgs)
        MyBase.OnValueChanged(e)
        ' Every change made while updates are not suspended is written through to the cell at
        ' once, so EditorCell must be assigned before the value is first set or changed.
        If Not Me.SuspendUpdate Then
            Me.EditorCell.Value = MyBase.Value
        End If
    End Sub
    ''' <summary>
    ''' The cell paints the background so the editor blends with the cell's own visual style.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As System.Windows.Forms.PaintEventArgs)
        Me._Cell.PaintEditorBackground(e, Me)
    End Sub
    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
    End Sub
    Public Sub CellKeyDown(e As System.Windows.Forms.KeyEventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CellKeyDown
        MyBase.OnKeyDown(e)
    End Sub
    Public Sub OnCellMouseDown(e As System.Windows.Forms.MouseEventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseDown
        ' The cell is made active before the base control handles the press, so the click is
        ' processed in an active cell.
        Me._Cell.SetActive(True)
        MyBase.OnMouseDown(e)
    End Sub
    Public Sub OnCellMouseEnter(e As EventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseEnter
        MyBase.OnMouseEnter(e)
    End Sub
    Public Sub OnCellMouseLeave(e As EventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseLeave
        MyBase.OnMouseLeave(e)
    End Sub
    Public Sub OnCellMouseMove(e As System.Windows.Forms.MouseEventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseMove
        MyBase.OnMouseMove(e)
    End Sub
    Public Sub OnCellMouseUp(e As System.Windows.Forms.MouseEventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseUp
        MyBase.OnMouseUp(e)
    End Sub
    ''' <summary>
    ''' Returns False with no side effects. OnValueChanged has already pushed each change to the
    ''' cell, so there is nothing held here to commit.
    ''' </summary>
    Public Overridable Function BeginEdit(ByVal selectAll As Boolean) As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.BeginEdit
        Return False
    End Function
    Public Overridable Function CancelEdit() As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CancelEdit
        Return False
    End Function
    Public Overridable Function EndEdit() As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EndEdit
        Return False
    End Function
    Public Property EditorValue As Object Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorValue
        Get
            Return MyBase.Value
        End Get
        Set(value As Object)
            ' The value is parsed from its string form with Double.TryParse under the current
            ' culture. For example, "3.5" becomes 3.5, while Nothing or "abc" leaves the previous
            ' value in place. Setting MyBase.Value raises OnValueChanged, which writes the value
            ' back to the cell.
            Dim newValue As Double
            If Not value Is Nothing Then
                If Double.TryParse(value.ToString(), newValue) Then
                    MyBase.Value = newValue
                End If
            End If
        End Set
    End Property
    Public Overridable Property EditorValueChanged As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorValueChanged
        Get
            Return Me._EditValueChanged
        End Get
        Set(value As Boolean)
            ' Only a real change of state acts. Going from False to True marks the cell's editor
            ' dirty once, and repeated True assignments do nothing more. Setting False only clears
            ' the flag.
            If Me._EditValueChanged <> value Then
                Me._EditValueChanged = value
                If value Then Me.EditorCell.SetEditorDirty(Me)
            End If
        End Set
    End Property
    Public Overridable ReadOnly Property EditorFormattedValue As String Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorFormattedValue
        Get
            ' Formats the boxed Double from EditorValue with ToString, so the decimal separator
            ' follows the current culture.
            Return Me.EditorValue.ToString
        End Get
    End Property
    Public ReadOnly Property EditorValueType As Type Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorValueType
        Get
            Return GetType(String)
        End Get
    End Property
    Public ReadOnly Property ValueChangeBehavior As DevComponents.DotNetBar.SuperGrid.ValueChangeBehavior Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.ValueChangeBehavior
        Get
            Return DevComponents.DotNetBar.SuperGrid.ValueChangeBehavior.InvalidateRender
        End Get
    End Property
    Public Property EditorCell As DevComponents.DotNetBar.SuperGrid.GridCell Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorCell
        Get
            Return Me._Cell
        End Get
        Set(value As DevComponents.DotNetBar.SuperGrid.GridCell)
            Me._Cell = value
        End Set
    End Property
    Public Property EditorCellBitmap As System.Drawing.Bitmap Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorCellBitmap
        Get
            Return Me._CellBitmap
        End Get
        Set(value As System.Drawing.Bitmap)
            ' Any earlier bitmap is disposed before the new one is stored, so the control takes
            ' ownership of each bitmap it is given.
            If Not Me._CellBitmap Is Nothing Then
                Me._CellBitmap.Dispose()
            End If
            Me._CellBitmap = value
        End Set
    End Property
    Public Sub CellRender(ByVal g As System.Drawing.Graphics) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CellRender
        ' The cell does the rendering, with this editor passed in as the control to draw.
        Me.EditorCell.CellRender(Me, g)
    End Sub
    Public ReadOnly Property CellEditMode As DevComponents.DotNetBar.SuperGrid.CellEditMode Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CellEditMode
        Get
            Return DevComponents.DotNetBar.SuperGrid.CellEditMode.InPlace
        End Get
    End Property
    Public ReadOnly Property CanInterrupt As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CanInterrupt
        Get
            Return True
        End Get
    End Property
    Public Property EditorPanel As EditorPanel Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorPanel
        Get
            Return Me._Panel
        End Get
        Set(value As EditorPanel)
            Me._Panel = value
        End Set
    End Property
    Public Function GetProposedSize(ByVal g As System.Drawing.Graphics, ByVal cell As GridCell, ByVal style As CellVisualStyle, ByVal constraintSize As System.Drawing.Size) As System.Drawing.Size Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.GetProposedSize
        ' Ignores the graphics, cell, style and constraint and proposes the control's current
        ' size.
        Return Me.Size
    End Function
    Public Overridable Sub InitializeContext(ByVal cell As GridCell, ByVal style As CellVisualStyle) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.InitializeContext
        ' The cell must be set first. Assigning EditorValue can raise OnValueChanged, which writes
        ' to EditorCell, and the Enabled line also reads it. The dirty flag is cleared afterwards,
        ' so loading the cell's own value does not count as an edit.
        Me.EditorCell = cell
        Me.EditorValue = cell.Value
        Me.Enabled = Not Me.EditorCell.ReadOnly
        Me._EditValueChanged = False
        ' With no style, the font and colour from the previous context are kept.
        If Not style Is Nothing Then
            Me.Font = style.Font
            Me.ForeColor = style.TextColor
        End If
    End Sub
    Public ReadOnly Property StretchBehavior As DevComponents.DotNetBar.SuperGrid.StretchBehavior Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.StretchBehavior
        Get
            Return Me._StretchBehavior
        End Get
    End Property
    Public Property SuspendUpdate As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.SuspendUpdate
        Get
            Return Me._InProgress
        End Get
        Set(value As Boolean)
            Me._InProgress = value
        End Set
    End Property
    Public Function WantsInputKey(ByVal key As System.Windows.Forms.Keys, ByVal gridWantsKey As Boolean) As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.WantsInputKey
        ' The editor takes a key only when the grid does not want it, so keys the grid claims,
        ' such as those used for navigation, stay with the grid.
        Return Not gridWantsKey
    End Function
End Class
