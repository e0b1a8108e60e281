' Wraps a line-style picker button as a non-modal SuperGrid cell editor whose value is a
' LineStyle2 object. The grid calls InitializeContext to bind a cell, which copies the cell's
' value into SelectedLineStyle and clears the changed flag; after that, EditorCell must be set for
' rendering, redraw and dirty notification to work. Mouse and key input that the grid passes in is
' forwarded to the button's own handlers, so the picker behaves as it would outside the grid.
Imports DevComponents.DotNetBar
Imports UUBase.Common
Imports UUBase.Common.ObjectStyles
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid

<LicenseProvider(GetType(MyLicenseProvider))>
<ToolboxItem(False)>
Public Class EditControlLineStylePickerButton
	Inherits CustomLineStylePickerButton
	Implements IGridCellEditControl

	Shared Sub New()
		' Runs once per type, before first use; LicenseManager.Validate throws a LicenseException
		' if no valid license is granted, so the editor cannot be created at all.
		LicenseManager.Validate(GetType(EditControlLineStylePickerButton))
	End Sub

	' IGridCellEditControl Members

	Public ReadOnly Property CanInterrupt() As Boolean Implements IGridCellEditControl.CanInterrupt
		Get
			' While the style drop-down is open, the grid may not end or move the edit; it can
			' interrupt only once the drop-down has closed.
			Return Not Expanded
		End Get
	End Property

	Public ReadOnly Property CellEditMode() As CellEditMode Implements IGridCellEditControl.CellEditMode
		Get
			Return SuperGrid.CellEditMode.NonModal
		End Get
	End Property

	Private m_EditorCell As GridCell

	Public Property EditorCell() As GridCell Implements IGridCellEditControl.EditorCell
		Get
			Return m_EditorCell
		End Get
		Set(ByVal value As GridCell)
			m_EditorCell = value
		End Set
	End Property

	Public Property EditorCellBitmap As Bitmap Implements IGridCellEditControl.EditorCellBitmap

	Public ReadOnly Property EditorFormattedValue() As String Implements IGridCellEditControl.EditorFormattedValue
		Get
			Return SelectedLineStyle.ToString()
		End Get
	End Property

	Public Property EditorPanel() As EditorPanel Implements IGridCellEditControl.EditorPanel

	Public Property EditorValue() As Object Implements IGridCellEditControl.EditorValue
		Get
			Return SelectedLineStyle
		End Get
		Set(ByVal value As Object)
			' CType accepts Nothing but throws InvalidCastException for any object that is not a
			' LineStyle2.
			SelectedLineStyle = CType(value, LineStyle2)
		End Set
	End Property

	Private m_fEditorValueChanged As Boolean

	Public Overridable Property EditorValueChanged() As Boolean Implements IGridCellEditControl.EditorValueChanged
		Get
			Return m_fEditorValueChanged
		End Get
		Set(ByVal value As Boolean)
			If m_fEditorValueChanged <> value Then
				' The field is set before SetEditorDirty runs, so the grid already sees True if it
				' reads the property back during that call. Only a change to True notifies the
				' grid, and m_EditorCell must already be bound by InitializeContext.
				m_fEditorValueChanged = value

				' If value is being set true, notify the grid
				' that this editor has changed.
				If value Then m_EditorCell.SetEditorDirty(Me)
			End If
		End Set
	End Property

	Public ReadOnly Property EditorValueType() As Type Implements IGridCellEditControl.EditorValueType
		Get
			Return GetType(LineStyle2)
		End Get
	End Property

	Public ReadOnly Property StretchBehavior() As StretchBehavior Implements IGridCellEditControl.StretchBehavior
		Get
			Return SuperGrid.StretchBehavior.Both
		End Get
	End Property

	Public Property SuspendUpdate() As Boolean Implements IGridCellEditControl.SuspendUpdate

	Public ReadOnly Property ValueChangeBehavior() As ValueChangeBehavior Implements IGridCellEditControl.ValueChangeBehavior
		Get
			Return SuperGrid.ValueChangeBehavior.InvalidateLayout
		End Get
	End Property

	Protected Overrides Sub RefreshButtonTrigger()
		' Redraws the bound cell so a new selection shows without waiting for another repaint.
		EditorCell.InvalidateRender()
	End Sub

	Private Sub OnSelectedValueChanged()
		' NOTE:
		' According to the DevComponents.DotNetBar.SuperGrid.BaseEditControl class summary:
		'   call GridCell.SetEditorDirty() to signal the grid that the cell value has changed.
		' HOWEVER
		' that call causes a Bind() call. Bind() calls CommitChanges(). If CommitChanges()
		' try to set EditorValueChanged external to itself, MSFT.SuperGrid overwrites the
		' value we place in EditValue
	End Sub

	Public Function CancelEdit() As Boolean Implements IGridCellEditControl.CancelEdit
		Return False
	End Function

	Public Function BeginEdit(ByVal selectAll As Boolean) As Boolean Implements IGridCellEditControl.BeginEdit
		Return False
	End Function

	Public Sub CellKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs) Implements IGridCellEditControl.CellKeyDown
		MyBase.OnKeyDown(e)
	End Sub

	Public Sub CellRender(ByVal g As Graphics) Implements IGridCellEditControl.CellRender
		If m_EditorCell IsNot Nothing Then
			If Image Is Nothing Then
				' The image is filled only when empty, so an image already assigned is kept on
				' later renders.
				Image = SelectedColorImage()
			End If
			m_EditorCell.CellRender(Me, g)
		End If
	End Sub

	Public Sub InitializeContext(ByVal cell As GridCell, ByVal style As Style.CellVisualStyle) Implements IGridCellEditControl.InitializeContext
		EditorCell = cell
		' A read-only cell disables the button, so its value cannot be changed through the picker.
		Enabled = Not m_EditorCell.ReadOnly
		' TryCast yields Nothing for a value that is not a LineStyle2, so such a cell leaves
		' SelectedLineStyle as Nothing.
		Dim cellValue As LineStyle2 = TryCast(EditorCell.Value, LineStyle2)

		' This is a reference comparison, so the setter runs only when a different instance (or
		' Nothing) arrives.
		If SelectedLineStyle IsNot cellValue Then
			SelectedLineStyle = cellValue
		End If

		' The field is written directly instead of through EditorValueChanged, so binding a cell
		' never calls SetEditorDirty.
		m_fEditorValueChanged = False
	End Sub

	Public Function EndEdit() As Boolean Implements IGridCellEditControl.EndEdit
		Return False
	End Function

	Public Function GetProposedSize(ByVal g As Graphics, ByVal cell As GridCell, ByVal style As Style.CellVisualStyle, ByVal constraintSize As Size) As Size Implements IGridCellEditControl.GetProposedSize
		' The constraint size is ignored; the cell is asked for the control's current size.
		Return MyBase.Size
	End Function

	Public Sub OnCellMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs) Implements IGridCellEditControl.OnCellMouseDown
		MyBase.OnMouseDown(e)
	End Sub

	Public Sub OnCellMouseEnter(ByVal e As System.EventArgs) Implements IGridCellEditControl.OnCellMouseEnter
		If Image Is Nothing Then
			' Same lazy fill as in CellRender, so the image is ready before the hover redraw.
			Image = SelectedColorImage()
		End If

		MyBase.OnMouseEnter(e)
	End Sub

	Public Sub OnCellMouseLeave(ByVal e As System.EventArgs) Implements IGridCellEditControl.OnCellMouseLeave
		MyBase.OnMouseLeave(e)
	End Sub

	Public Sub OnCellMouseMove(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseMove
		MyBase.OnMouseMove(e)
	End Sub

	Public Sub OnCellMouseUp(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseUp
		MyBase.OnMouseUp(e)
	End Sub

	Public Function WantsInputKey(ByVal key As System.Windows.Forms.Keys, ByVal gridWantsKey As Boolean) As Boolean Implements IGridCellEditControl.WantsInputKey
		' The editor claims a key only when the grid does not want it, so grid navigation keys
		' keep priority.
		Return Not gridWantsKey
	End Function

End Class
