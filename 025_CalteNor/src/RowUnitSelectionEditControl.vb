Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Common.Math.Units

''' <summary>
''' Represents the control that is used to edit cell value
''' </summary>
<ToolboxItem(False)>
Partial Public Class RowUnitSelectionEditControl
    Inherits UnitSelectionBaseControl
    Implements IGridCellEditControl

#Region "Fields"

    Private _editorCell As GridCell
    Private _editorPanel As EditorPanel
    Private _editorCellImage As Bitmap
    Private _editorValueChanged As Boolean
    Private _suspendUpdate As Boolean
    Private _stretchBehavior As StretchBehavior
    Dim _unitSelectorControl As AbstractUnitSelectorControl
    ''' <summary>
    ''' Stays False until a row of type AbstractRowUnitObject turns it on, so the drop-down is
    ''' hidden by default.
    ''' </summary>
    Dim _unitSelectionBeVisible As Boolean
#End Region

    Public Const PI_UNIT_CONVERTER As String = "UnitConverter"
    Dim _unitConverter As UnitConverter

    Public Property UnitConverter As UnitConverter
        Get
            Return _unitConverter
        End Get
        Set(value As UnitConverter)
            If Not Object.Equals(value, _unitConverter) Then
                _unitConverter = value
            End If
        End Set
    End Property

    Private Sub UpdateDisplayUnitSelection()
        If Me.EditorCell IsNot Nothing Then
            ' Rows that are not IDisplayDecimalsWithUnits clear UnitConverter, so no converter
            ' from an earlier row is kept.
            If TypeOf Me.EditorCell.GridRow.DataItem Is IDisplayDecimalsWithUnits Then
                UnitConverter = CType(Me.EditorCell.GridRow.DataItem, IDisplayDecimalsWithUnits).UnitConverter
            Else
                UnitConverter = Nothing
            End If
            UpdateDropDownBeVisible()
        End If
    End Sub

    ''' <summary>Does any linking up etc. that needs to be done prior to displaying the control</summary>
    Private Sub ActivateControl()
        UpdateDisplayUnitSelection()

        ' Without a converter there is no selector, and the drop-down control is cleared.
        If Not UnitConverter Is Nothing Then
            _unitSelectorControl = AbstractUnitSelectorControl.GetTypedUnitSelectorControl(UnitConverter)
        Else
            _unitSelectorControl = Nothing
        End If
        DropDownTextbox.DropDownControl = _unitSelectorControl
        UpdateDropDownBeVisible()
        If _unitSelectorControl IsNot Nothing Then
            ' Runs on every activation, so each activation attaches one more handler to the
            ' selector it gets back.
            AddHandler _unitSelectorControl.UnitSelected, AddressOf _unitSelector_UnitSelected
        End If
    End Sub

#Region "Events"

    Public Event DropdownButtonClicked(sender As Object, e As System.EventArgs)

    Protected Overridable Sub DropDownButtonClick(sender As Object, e As System.EventArgs)
        RaiseEvent DropdownButtonClicked(sender, e)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Re-reads the row's converter and drop-down visibility when the converter's display settings
    ''' are reset.
    ''' </summary>
    Sub UnitConverter_ConversionDispReset()
        UpdateDisplayUnitSelection()
    End Sub

    Protected Overrides Sub OnPaintBackground(e As System.Windows.Forms.PaintEventArgs)
        _editorCell.PaintEditorBackground(e, Me)
    End Sub

    Public Overridable Function GetValue(value As Object) As Integer
        Dim panel As GridPanel = _editorCell.GridPanel
        ' The cell value must be a boxed Integer. DirectCast does not convert, so a boxed Long,
        ' Double or String raises InvalidCastException.
        Return DirectCast(value, Integer)
    End Function

    Private Sub SetEditorText(unitindex As Integer)
        ' Reads the converter from the current row first, so the name comes from this row's
        ' converter and not the previous cell's.
        UpdateDisplayUnitSelection()
        If UnitConverter Is Nothing Then
            Me.Text = String.Empty
        Else
            Me.Text = UnitConverter.getName(unitindex)
        End If
    End Sub


#End Region

#Region "IGridCellEditControl"

    ''' <summary>Gets a value indicating whether the control can interrupt the caller on KeyDown event.</summary>
    Public ReadOnly Property CanInterrupt() As Boolean Implements IGridCellEditControl.CanInterrupt
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property CellEditMode As DevComponents.DotNetBar.SuperGrid.CellEditMode Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CellEditMode
        Get
            Return DevComponents.DotNetBar.SuperGrid.CellEditMode.NonModal
        End Get
    End Property

    ''' <summary>Gets or sets the Grid Cell assigned to the control.</summary>
    Public Property EditorCell() As GridCell Implements IGridCellEditControl.EditorCell
        Get
            Return _editorCell
        End Get
        Set(ByVal Value As GridCell)
            _editorCell = Value
        End Set
    End Property

    ''' <summary>Gets or sets the bitmap that is displayed on the cell while control is in edit mode.</summary>
    Public Property EditorCellBitmap() As Bitmap Implements IGridCellEditControl.EditorCellBitmap
        Get
            Return _editorCellImage
        End Get
        Set(ByVal value As Bitmap)
            ' The control owns this bitmap and disposes the old one when it is replaced.
            ' Reassigning the bitmap already held disposes that same instance.
            If Not _editorCellImage Is Nothing Then
                _editorCellImage.Dispose()
            End If
            _editorCellImage = value
        End Set
    End Property

    ''' <summary>Gets the formatted value of cell.</summary>
    Public Overridable ReadOnly Property EditorFormattedValue() As String Implements IGridCellEditControl.EditorFormattedValue
        Get
            Return Me.Text
        End Get
    End Property

    ''' <summary>Gets or sets the editor panel that hosts the cell editor.</summary>
    Public Property EditorPanel() As EditorPanel Implements IGridCellEditControl.EditorPanel
        Get
            Return _editorPanel
        End Get
        Set(ByVal Value As EditorPanel)
            _editorPanel = Value
        End Set
    End Property

    ''' <summary>Gets or sets the value of control.</summary>
    Public Overridable Property EditorValue() As Object Implements IGridCellEditControl.EditorValue
        Get
            Return Me.Text
        End Get
        Set(value As Object)
            SetEditorText(GetValue(DirectCast(value, Integer)))
        End Set
    End Property

    ''' <summary>Gets or sets whether value of the editor has been changed.</summary>
    Public Overridable Property EditorValueChanged() As Boolean Implements IGridCellEditControl.EditorValueChanged
        Get
            Return _editorValueChanged
        End Get
        Set(ByVal value As Boolean)
            ' The grid is told only on a change from False to True. Setting False again sends no
            ' notice.
            If _editorValueChanged <> value Then
                _editorValueChanged = value
                If value Then
                    _editorCell.SetEditorDirty(Me)
                End If
            End If
        End Set
    End Property

    ''' <summary>Gets the type of the editor's value.</summary>
    Public Overridable ReadOnly Property EditorValueType() As System.Type Implements IGridCellEditControl.EditorValueType
        Get
            Return GetType(Integer)
        End Get
    End Property

    ''' <summary>Gets the stretch behavior when incremental value is typed while cell has focus but editor is not active.</summary>
    Public Overridable ReadOnly Property StretchBehavior() As StretchBehavior Implements IGridCellEditControl.StretchBehavior
        Get
            Return _stretchBehavior
        End Get
    End Property

    ''' <summary>Gets or sets value indicating whether display update is suspended.</summary>
    Public Property SuspendUpdate() As Boolean Implements IGridCellEditControl.SuspendUpdate
        Get
            Return _suspendUpdate
        End Get
        Set(ByVal Value As Boolean)
            _suspendUpdate = Value
        End Set
    End Property

    Public Overridable ReadOnly Property ValueChangeBehavior As ValueChangeBehavior Implements IGridCellEditControl.ValueChangeBehavior
        Get
            Return DevComponents.DotNetBar.SuperGrid.ValueChangeBehavior.InvalidateRender
        End Get
    End Property

    Public Overridable Sub InitializeContext(ByVal cell As GridCell, ByVal style As CellVisualStyle) Implements IGridCellEditControl.InitializeContext
        If Not cell Is Nothing Then
            ' Initialize the cell to be edited
            _editorCell = cell
            ' Shows the unit name for the stored index, or empty text when the row has no
            ' converter.
            SetEditorText(GetValue(_editorCell.Value))
            ' A read-only cell loads its text but cannot be edited. The drop-down is also hidden
            ' by UpdateDropDownBeVisible.
            Me.Enabled = Not _editorCell.ReadOnly

            ' Use information from the Style to initialize the editor
            Me.Font = style.Font
            Me.ForeColor = style.TextColor

            ' Sets the field directly, bypassing the setter, so loading a cell never marks the
            ' editor dirty.
            _editorValueChanged = False
            If Not EditorCell Is Nothing AndAlso Not EditorCell.GridRow Is Nothing Then
                ActivateControl()
            End If
        End If

        ' Only AbstractRowUnitObject rows set the selector flag, and this runs after
        ' ActivateControl, which judged visibility with the flag left from the previous cell.
        ' Other rows keep that previous flag, which starts as False.
        If Not _editorCell Is Nothing AndAlso Not _editorCell.GridRow Is Nothing AndAlso TypeOf _editorCell.GridRow.DataItem Is AbstractRowUnitObject Then
            Dim ro As AbstractRowUnitObject = CType(_editorCell.GridRow.DataItem, AbstractRowUnitObject)

            Me._unitSelectionBeVisible = ro.DisplayUnitSelector
            UpdateDropDownBeVisible()
        End If

    End Sub

    Private Sub _unitSelector_UnitSelected(sender As Object, e As AbstractUnitSelectorControl.UnitSelectedEventArg)
        Dim index As Integer = e.UnitIndex
        If Me.EditorCell IsNot Nothing Then
            If Me.EditorCell.GridRow IsNot Nothing AndAlso TypeOf Me.EditorCell.GridRow.DataItem Is IDisplayDecimalsWithUnits AndAlso UnitConverter IsNot Nothing Then

                ' The unit index goes to both the cell and the row's converter, so the shown value
                ' and later conversions use the same unit. The drop-down closes only after both
                ' are set.
                Me.EditorCell.Value = index
                Dim data As IDisplayDecimalsWithUnits = TryCast(EditorCell.GridRow.DataItem, IDisplayDecimalsWithUnits)
                If data IsNot Nothing Then
                    data.UnitConverter.TargetIndex = index
                End If
                DropDownTextbox.CloseDropDown()
            End If
        End If
    End Sub

    ''' <summary>Gets the proposed size for the control.</summary>
    Public Overridable Function GetProposedSize(ByVal g As Graphics, ByVal cell As GridCell, ByVal style As CellVisualStyle, ByVal constraintSize As Size) As Size Implements IGridCellEditControl.GetProposedSize
        Return Me.Size
    End Function

    ''' <summary>Programatically activates editor as response to key press on cell.</summary>
    Public Overridable Function BeginEdit(ByVal selectAll As Boolean) As Boolean Implements IGridCellEditControl.BeginEdit
        Return False
    End Function

    ''' <summary>Programatically ends the edit of the cell.</summary>
    Public Overridable Function EndEdit() As Boolean Implements IGridCellEditControl.EndEdit
        Return False
    End Function

    ''' <summary>Programatically cancels the editing of the cell.</summary>
    Public Overridable Function CancelEdit() As Boolean Implements IGridCellEditControl.CancelEdit
        Return False
    End Function

    ''' <summary>Called when cell display update is requested.</summary>
    Public Overridable Sub CellRender(ByVal g As Graphics) Implements IGridCellEditControl.CellRender
        _editorCell.CellRender(Me, g)
    End Sub

    ''' <summary>Input Key down event passed as KeyEventArgs.</summary>
    Public Overridable Sub CellKeyDown(ByVal e As KeyEventArgs) Implements IGridCellEditControl.CellKeyDown
        ' Takes focus before forwarding the key, so this control handles the key press and not the
        ' grid.
        Me.Focus()
        Dim k As Keys = e.KeyData
        OnKeyDown(e)
    End Sub

    ''' <summary>Determine whether an Input Key should be processed by the control.</summary>
    Public Overridable Function WantsInputKey(ByVal key As Keys, ByVal gridWantsKey As Boolean) As Boolean Implements IGridCellEditControl.WantsInputKey
        Dim keyMask As Keys = key And Keys.KeyCode
        ' The mask removes modifier bits, so Shift+Up counts as Up. Up, Down and Space always stay
        ' with the editor. Other keys go to the grid whenever the grid wants them.
        Select Case keyMask
            Case Keys.Up, Keys.Down, Keys.Space
                Return True
            Case Else
                Return Not gridWantsKey
        End Select
    End Function

    ''' <summary>Called when cell editor receives MouseMove event.</summary>
    ''' <param name="e">Event arguments</param>
    Public Overridable Sub OnCellMouseMove(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseMove
        Me.OnMouseMove(e)
    End Sub

    ''' <summary>Called when cell editor receives MouseEnter event.</summary>
    ''' <param name="e">Event arguments</param>
    Public Overridable Sub OnCellMouseEnter(ByVal e As EventArgs) Implements IGridCellEditControl.OnCellMouseEnter
        Me.OnMouseEnter(e)
    End Sub

    ''' <summary>Called when cell editor receives MouseLeave event.</summary>
    ''' <param name="e">Event arguments</param>
    Public Overridable Sub OnCellMouseLeave(ByVal e As EventArgs) Implements IGridCellEditControl.OnCellMouseLeave
        Me.Refresh()
    End Sub

    ''' <summary>Called when cell editor receives MouseUp event.</summary>
    ''' <param name="e">Event arguments</param>
    Public Overridable Sub OnCellMouseUp(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseUp
        Me.OnMouseUp(e)
    End Sub

    ''' <summary>Called when cell editor receives MouseDown event.</summary>
    ''' <param name="e">Event arguments</param>
    Public Overridable Sub OnCellMouseDown(ByVal e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseDown
        Me.OnMouseDown(e)
    End Sub


    Sub UpdateDropDownBeVisible()
        Dim v As Boolean
        ' Before a cell is assigned, the drop-down visibility is left as it is.
        If EditorCell Is Nothing Then
            Return
        End If
        ' Any read-only level (cell, column, row or panel) hides the drop-down, as does a cleared
        ' selector flag. The cell must already belong to a column, row and panel.
        If Not EditorCell.ReadOnly AndAlso
            Not EditorCell.GridColumn.ReadOnly AndAlso
            Not EditorCell.GridRow.ReadOnly AndAlso
            Not EditorCell.GridPanel.ReadOnly AndAlso
            Me._unitSelectionBeVisible Then

            If UnitConverter IsNot Nothing Then
                v = True
            Else
                v = False
            End If
        Else
            v = False
        End If
        DropDownTextbox.Visible = v

        ' Hides the selector as well, so a drop-down that is already open does not stay visible
        ' after the button is hidden.
        If DropDownTextbox.DropDownControl IsNot Nothing Then
            DropDownTextbox.DropDownControl.Visible = v
        End If
    End Sub

#End Region

End Class
