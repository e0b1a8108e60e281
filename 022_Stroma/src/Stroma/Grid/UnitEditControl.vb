Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style

Namespace Stroma.Grid
''' <summary>
''' The cell editor of a DoubleColumn, on the CellDoubleInput box: the cell holds its value in base
''' units, and the editor shows it and takes it typed in the unit of the column's converter (in base
''' units while DisplayBaseUnits is set), rounded by the column's rounding provider.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Friend Class UnitEditControl
   Inherits CellDoubleInput
   Implements IGridCellEditControl

   ''' <summary>
   ''' The cell being edited, set by InitializeContext or EditorCell; FormatValue reads its
   ''' AllowEdit when the column rounds but RoundWhenCellEditable is off.
   ''' </summary>
   Private mCell As GridCell
   ''' <summary>
   ''' TryCast leaves this Nothing when the cell's column is not a DoubleColumn; values then pass
   ''' through unconverted, zero shows empty and no rounding applies.
   ''' </summary>
   Private mColumn As DoubleColumn
   ''' <summary>
   ''' Cleared at the end of InitializeContext, so loading the cell's value does not count as a user
   ''' change; otherwise it changes only through EditorValueChanged.
   ''' </summary>
   Private mValueChanged As Boolean
   ''' <summary>
   ''' While True, TextChanged does not mark the cell's editor dirty.
   ''' </summary>
   Private mSuspendUpdate As Boolean

   ''' <summary>Whether values are typed and shown in base units.</summary>
   Public Property DisplayBaseUnits As Boolean

   ''' <summary>The base-unit value of a value typed in the editor's unit.</summary>
   Public Function ToBaseValue(ByVal value As Double) As Double
      ' With base units shown or no converter the value passes through unchanged; FromBaseValue is
      ' the inverse, so the two stay paired for display and storage.
      If DisplayBaseUnits OrElse mColumn Is Nothing OrElse mColumn.UnitConverter Is Nothing Then Return value
      Return mColumn.UnitConverter.ConvertToBase(value)
   End Function

   Private Function FromBaseValue(ByVal value As Double) As Double
      If DisplayBaseUnits OrElse mColumn Is Nothing OrElse mColumn.UnitConverter Is Nothing Then Return value
      Return mColumn.UnitConverter.ConvertFromBase(value)
   End Function

   ''' <summary>The text of a cell value: empty for no value, the ignored text, NaN and (unless shown) zero.</summary>
   Private Function FormatValue(ByVal value As Object) As String
      If value Is Nothing OrElse TypeOf value Is DBNull Then Return String.Empty
      ' The ignored text is matched against the raw value's string form before any parsing, so it
      ' is hidden even when it is not a number.
      If mColumn IsNot Nothing AndAlso mColumn.IgnoreText IsNot Nothing AndAlso mColumn.IgnoreText.Equals(Convert.ToString(value)) Then Return String.Empty
      Dim number As Double
      If TypeOf value Is String Then
         ' A string that does not parse is shown as it stands, so the user's text stays visible.
         If Not Double.TryParse(CStr(value), number) Then Return CStr(value)
      Else
         number = Convert.ToDouble(value)
      End If
      If Double.IsNaN(number) Then Return String.Empty
      ' Zero is tested on the base value, before conversion to the display unit.
      If number = 0 AndAlso (mColumn Is Nothing OrElse Not mColumn.ShowZeroValue) Then Return String.Empty
      number = FromBaseValue(number)
      ' Rounding applies to the converted number; with RoundWhenCellEditable off, only cells that
      ' cannot be edited are rounded and editable ones show full precision.
      If mColumn IsNot Nothing AndAlso mColumn.RoundingProvider IsNot Nothing AndAlso (mColumn.RoundWhenCellEditable OrElse Not mCell.AllowEdit) Then
         Return mColumn.RoundingProvider.RoundToString(number)
      End If
      Return number.ToString()
   End Function

   Private Sub UnitEditControl_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
      ' Text set while loading is skipped here, so only real typing marks the editor dirty.
      If Not mSuspendUpdate AndAlso mCell IsNot Nothing Then mCell.SetEditorDirty(Me)
   End Sub

   ''' <summary>
   ''' The base-unit value of the typed text; no value for empty or ignored text. Text that is no
   ''' number is given as it stands, and the grid's data check refuses it.
   ''' </summary>
   Public Property EditorValue As Object Implements IGridCellEditControl.EditorValue
      Get
         Dim text As String = Me.Text
         ' Empty or ignored text gives Nothing, so the cell gets no value rather than zero.
         If String.IsNullOrEmpty(text) OrElse (mColumn IsNot Nothing AndAlso text.Equals(mColumn.IgnoreText)) Then Return Nothing
         Dim number As Double
         ' Non-numeric text goes back as a String despite EditorValueType being Double.
         If Not Double.TryParse(text, number) Then Return text
         ' Example: with DisplayBaseUnits set, typing 2.5 returns 2.5 unchanged; otherwise the
         ' converter maps it back to base units.
         Return ToBaseValue(number)
      End Get
      Set(ByVal value As Object)
         ' Setting Text raises TextChanged, which marks the editor dirty unless mSuspendUpdate is
         ' set.
         Me.Text = FormatValue(value)
      End Set
   End Property

   Public ReadOnly Property EditorFormattedValue As String Implements IGridCellEditControl.EditorFormattedValue
      Get
         If mCell Is Nothing Then Return Me.Text
         ' Formats the stored cell value, not the typed text, so it shows what the cell holds.
         Return FormatValue(mCell.Value)
      End Get
   End Property

   Public Sub InitializeContext(ByVal cell As GridCell, ByVal style As CellVisualStyle) Implements IGridCellEditControl.InitializeContext
      ' mCell and mColumn are set first because FormatValue, called through EditorValue below,
      ' reads both.
      mCell = cell
      mColumn = TryCast(cell.GridColumn, DoubleColumn)
      ' For a column that is not a DoubleColumn the previous DisplayBaseUnits setting is kept.
      If mColumn IsNot Nothing Then DisplayBaseUnits = mColumn.DisplayBaseUnits
      mSuspendUpdate = True
      ' Finally clears the suspension even if formatting throws, so later typing still marks the
      ' cell dirty.
      Try
         EditorValue = cell.Value
      Finally
         mSuspendUpdate = False
      End Try
      mValueChanged = False
   End Sub

   Public Property EditorValueChanged As Boolean Implements IGridCellEditControl.EditorValueChanged
      Get
         Return mValueChanged
      End Get
      Set(ByVal value As Boolean)
         mValueChanged = value
      End Set
   End Property

   Public Property SuspendUpdate As Boolean Implements IGridCellEditControl.SuspendUpdate
      Get
         Return mSuspendUpdate
      End Get
      Set(ByVal value As Boolean)
         mSuspendUpdate = value
      End Set
   End Property

   Public Property EditorCell As GridCell Implements IGridCellEditControl.EditorCell
      Get
         Return mCell
      End Get
      Set(ByVal value As GridCell)
         mCell = value
      End Set
   End Property

   Public Property EditorCellBitmap As Bitmap Implements IGridCellEditControl.EditorCellBitmap
   Public Property EditorPanel As EditorPanel Implements IGridCellEditControl.EditorPanel

   Public ReadOnly Property EditorValueType As Type Implements IGridCellEditControl.EditorValueType
      Get
         Return GetType(Double)
      End Get
   End Property

   Public ReadOnly Property CanInterrupt As Boolean Implements IGridCellEditControl.CanInterrupt
      Get
         Return True
      End Get
   End Property

   Public ReadOnly Property CellEditMode As CellEditMode Implements IGridCellEditControl.CellEditMode
      Get
         Return CellEditMode.InPlace
      End Get
   End Property

   Public ReadOnly Property StretchBehavior As StretchBehavior Implements IGridCellEditControl.StretchBehavior
      Get
         Return StretchBehavior.Both
      End Get
   End Property

   Public ReadOnly Property ValueChangeBehavior As ValueChangeBehavior Implements IGridCellEditControl.ValueChangeBehavior
      Get
         Return ValueChangeBehavior.InvalidateRender
      End Get
   End Property

   Public Function GetProposedSize(ByVal g As Graphics, ByVal cell As GridCell, ByVal style As CellVisualStyle, ByVal constraintSize As Size) As Size Implements IGridCellEditControl.GetProposedSize
      Return PreferredSize
   End Function

   Public Function BeginEdit(ByVal selectAll As Boolean) As Boolean Implements IGridCellEditControl.BeginEdit
      ' Selects all text in the inner box only when asked; starting an edit always succeeds.
      If selectAll Then tbxValue.SelectAll()
      Return True
   End Function

   Public Function EndEdit() As Boolean Implements IGridCellEditControl.EndEdit
      ' Nothing is committed here; the grid reads the value through EditorValue.
      Return True
   End Function

   Public Function CancelEdit() As Boolean Implements IGridCellEditControl.CancelEdit
      Return True
   End Function

   Public Sub CellRender(ByVal g As Graphics) Implements IGridCellEditControl.CellRender
      ' Drawing is handed back to the cell, which renders with this editor.
      If mCell IsNot Nothing Then mCell.CellRender(Me, g)
   End Sub

   Public Function WantsInputKey(ByVal key As Keys, ByVal gridWantsKey As Boolean) As Boolean Implements IGridCellEditControl.WantsInputKey
      ' The editor takes a key only when the grid does not want it.
      Return Not gridWantsKey
   End Function

   ''' <summary>
   ''' These key and mouse hooks do nothing; the inner input box handles its own input.
   ''' </summary>
   Public Sub CellKeyDown(ByVal e As KeyEventArgs) Implements IGridCellEditControl.CellKeyDown
   End Sub

   Public Sub OnCellMouseMove(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseMove
   End Sub

   Public Sub OnCellMouseEnter(ByVal e As EventArgs) Implements IGridCellEditControl.OnCellMouseEnter
   End Sub

   Public Sub OnCellMouseLeave(ByVal e As EventArgs) Implements IGridCellEditControl.OnCellMouseLeave
   End Sub

   Public Sub OnCellMouseUp(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseUp
   End Sub

   Public Sub OnCellMouseDown(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseDown
   End Sub
End Class
End Namespace
