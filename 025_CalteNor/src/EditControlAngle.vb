' Edits an angle stored in a SuperGrid cell as text. InitializeContext formats the cell's number
' with the IAngleConverter, using the configured convention, digit count and trailing-zero flag,
' and records that text. When the control loses focus, UpdateEditorValue parses the current text
' with the same converter and convention and writes the resulting double back into the cell. The
' grid reads the editor's value as a string and forwards keys, mouse input and painting through
' the interface members. The stored cell must be set before these members run, because formatting,
' painting and dirty marking all use it.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Common.Math

Public Class EditControlAngle
    Implements IGridCellEditControl
    Implements IDisplayDecimals

#Region "Private Members"

    ''' <summary>
    ''' Cell being edited, set by InitializeContext or EditorCell; painting, formatting and dirty
    ''' marking dereference it, so they fail with a null reference while it is unset.
    ''' </summary>
    Private _editorCell As GridCell
    Private _editorPanel As EditorPanel
    Private _editorCellBitmap As Bitmap
    Private _editorValueChanged As Boolean
    Private _suspendUpdate As Boolean
    ''' <summary>
    ''' Text as last loaded or committed; UpdateEditorValue compares against it so unchanged text is
    ''' neither parsed nor written again.
    ''' </summary>
    Private _editorValueBeforeEdit As String
    Private _stretchBehavior As StretchBehavior
    Private _digits As Integer
    Private _displayTrailingZeros As Boolean


#End Region

    ''' <summary>
    ''' The column hands its angle convention and format in through its EditorParams. The text
    ''' typed goes into the cell when the editor loses the focus.
    ''' </summary>
    Public Sub New(ByVal arguments As RotationAngleEditControlArguments)
        InitializeComponent()
        AngularConverter = arguments.AngleConverter
        IsDumpConvention = arguments.IsDumpConvention
        DisplayedDigits = arguments.DisplayedDigits
        DisplayTrailingZeros = arguments.DisplayTrailingZeros
        AddHandler LostFocus, AddressOf UpdateEditorValue
    End Sub

    ''' <summary>
    ''' Commits on LostFocus. Blank or whitespace text clears the cell to Nothing; other text is
    ''' parsed only when it differs from the recorded text. The recorded text is updated before
    ''' parsing, so text that parses to NaN leaves the cell value unchanged and is not parsed again
    ''' on the next focus loss.
    ''' </summary>
    Private Sub UpdateEditorValue(ByVal sender As Object, ByVal e As EventArgs)

        If String.IsNullOrWhiteSpace(Me.Text) Then
            EditorCell.Value = Nothing
        ElseIf Not String.Equals(_editorValueBeforeEdit, Me.Text) Then
            _editorValueBeforeEdit = Me.Text
            ' Uses the same IsDumpConvention as the formatting in GetValue, so displayed text is
            ' read back under the convention it was written in.
            Dim dbl As Double = AngularConverter.Parse(Me.Text, IsDumpConvention)
            If Not Double.IsNaN(dbl) Then
                EditorCell.Value = dbl
            End If
        End If

    End Sub

#Region "Win Paint"

    ''' <summary>
    ''' Lets the cell paint the editor's background so the editor matches the cell's style.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Me._editorCell.PaintEditorBackground(CType(e, PaintEventArgs), Me)
    End Sub

#End Region


    ''' <summary>
    ''' Turns a cell value into editor text. Nothing becomes empty text, and so does DBNull when the
    ''' panel treats null as a null reference; expression cells are evaluated first. The result then
    ''' goes through CDbl, so a value that cannot convert raises an InvalidCastException. Example:
    ''' 12.5 goes to FormatDecimal with DisplayedDigits and DisplayTrailingZeros, and with no
    ''' converter it is shown by Convert.ToString.
    ''' </summary>
    Public Overridable Function GetValue(ByVal value As Object) As String
        Dim val As String
        Dim dbl As Double
        Dim panel As GridPanel = _editorCell.GridPanel

        If value Is Nothing Then
            val = ""
        ElseIf (panel.NullValue = NullValue.NullReference) AndAlso (value Is DBNull.Value) Then
            val = ""
        Else
            ' For expression cells the raw value is the expression text, so it must be evaluated
            ' before the numeric conversion.
            If _editorCell.IsValueExpression Then
                value = _editorCell.GetExpValue(CStr(value))
            End If

            dbl = CDbl(value)

            If AngularConverter IsNot Nothing Then
                val = AngularConverter.FormatDecimal(dbl, IsDumpConvention, DisplayedDigits, DisplayTrailingZeros)
            Else
                val = Convert.ToString(value)
            End If
        End If

        Return val
    End Function

    Private Sub SetText(ByVal value As String)
        Me.Text = value
    End Sub

#Region "IGridCellEditControl Implementation"

    Public ReadOnly Property CanInterrupt As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CanInterrupt
        Get
            CanInterrupt = True
        End Get
    End Property

    Public ReadOnly Property CellEditMode As CellEditMode Implements IGridCellEditControl.CellEditMode
        Get
            CellEditMode = DevComponents.DotNetBar.SuperGrid.CellEditMode.Modal
        End Get
    End Property


    Public Property EditorCell As GridCell Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorCell
        Get
            EditorCell = Me._editorCell
        End Get
        Set(ByVal value As GridCell)
            Me._editorCell = CType(value, GridCell)
        End Set
    End Property

    ''' <summary>
    ''' The editor owns the cell bitmap: assigning a new one disposes the previous one.
    ''' </summary>
    Public Property EditorCellBitmap As Bitmap Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorCellBitmap
        Get
            EditorCellBitmap = Me._editorCellBitmap
        End Get
        Set(ByVal value As Bitmap)
            If (Me._editorCellBitmap IsNot Nothing) Then
                _editorCellBitmap.Dispose()
            End If
            Me._editorCellBitmap = CType(value, Bitmap)
        End Set
    End Property

    Public Overridable ReadOnly Property EditorFormattedValue As String Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorFormattedValue
        Get
            EditorFormattedValue = Convert.ToString(Me.EditorValue)
        End Get
    End Property

    Private Function GetDigits(ByVal value As Double) As Double
        Dim result As Double

        Dim tockenized() As String = value.ToString().Split("."c)

        If tockenized.Length = 2 Then
            result = tockenized(1).TrimEnd("0".ToCharArray()).Length
        Else
            result = 0
        End If

        GetDigits = result
    End Function

    Public Property EditorPanel As EditorPanel Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorPanel
        Get
            EditorPanel = Me._editorPanel
        End Get
        Set(ByVal value As EditorPanel)
            Me._editorPanel = CType(value, EditorPanel)
        End Set
    End Property

    ''' <summary>
    ''' The grid reads the raw text here, not a parsed number; the cell receives the double only
    ''' through UpdateEditorValue. Setting it formats the value the same way InitializeContext does.
    ''' </summary>
    Public Overridable Property EditorValue As Object Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorValue
        Get
            EditorValue = Me.Text
        End Get
        Set(ByVal value As Object)
            SetText(GetValue(value))
        End Set
    End Property

    Public Property IsDumpConvention As Boolean

    ''' <summary>
    ''' Reports the editor dirty to the cell only on a change from False to True; assigning the
    ''' current value again does nothing.
    ''' </summary>
    Public Overridable Property EditorValueChanged As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorValueChanged
        Get
            EditorValueChanged = Me._editorValueChanged
        End Get
        Set(ByVal value As Boolean)
            If (_editorValueChanged <> value) Then
                _editorValueChanged = CBool(value)
                If value Then
                    _editorCell.SetEditorDirty(Me)
                End If
            End If
        End Set
    End Property

    Public Overridable ReadOnly Property EditorValueType As Type Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EditorValueType
        Get
            EditorValueType = GetType(String)
        End Get
    End Property

    Public Overridable ReadOnly Property StretchBehavior As StretchBehavior Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.StretchBehavior
        Get
            StretchBehavior = _stretchBehavior
        End Get
    End Property

    Public Property SuspendUpdate As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.SuspendUpdate
        Get
            SuspendUpdate = _suspendUpdate
        End Get
        Set(ByVal value As Boolean)
            _suspendUpdate = value
        End Set

    End Property

    Public Overridable ReadOnly Property ValueChangeBehavior As ValueChangeBehavior Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.ValueChangeBehavior
        Get
            ValueChangeBehavior = DevComponents.DotNetBar.SuperGrid.ValueChangeBehavior.InvalidateLayout
        End Get
    End Property

    ''' <summary>
    ''' Prepares the editor for a cell. It loads the formatted text and records it as the baseline
    ''' for change detection, applies the style's font and text color, and clears the changed flag.
    ''' </summary>
    Public Overridable Sub InitializeContext(ByVal cell As GridCell, ByVal style As CellVisualStyle) Implements IGridCellEditControl.InitializeContext
        Me._editorCell = cell
        SetText(Me.GetValue(Me._editorCell.Value))
        Me._editorValueBeforeEdit = Me.Text
        If (style IsNot Nothing) Then
            Me.Font = CType(style, VisualStyle).Font
        End If
        If (style IsNot Nothing) Then
            MyBase.ForeColor = CType(style, VisualStyle).TextColor
        End If
        Me._editorValueChanged = False

        ' A data item that lists read-only property names sets the cell's ReadOnly to whether the
        ' column's DataPropertyName is listed; otherwise the cell's own setting stands. A disabled
        ' editor cannot take focus, so a read-only cell gets no LostFocus commit.
        Dim readonlyObj As IContainReadonlyProperties = TryCast(Me._editorCell.GridRow.DataItem, IContainReadonlyProperties)
        If readonlyObj IsNot Nothing Then
            cell.ReadOnly = readonlyObj.ReadOnlyProperties.Contains(cell.GridColumn.DataPropertyName)
        End If
        Me.Enabled = (Not Me._editorCell.ReadOnly)

    End Sub

    ''' <summary>
    ''' Always proposes the control's current size, whatever the constraint.
    ''' </summary>
    Public Overridable Function GetProposedSize(ByVal g As Graphics, ByVal cell As GridCell, ByVal style As CellVisualStyle, ByVal constraintSize As Size) As Size Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.GetProposedSize
        Return MyBase.Size
    End Function

    ''' <summary>
    ''' Returns False; the value reaches the cell through UpdateEditorValue on focus loss.
    ''' </summary>
    Public Overridable Function BeginEdit(ByVal selectAll As Boolean) As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.BeginEdit
        Return False
    End Function

    Public Overridable Function EndEdit() As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.EndEdit
        Return False
    End Function

    Public Overridable Function CancelEdit() As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CancelEdit
        Return False
    End Function

    Public Overridable Sub CellRender(ByVal g As Graphics) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CellRender
        Me._editorCell.CellRender(Me, g)
    End Sub

#End Region

    ''' <summary>
    ''' Takes focus before forwarding the key, so typed text lands in this control and a later focus
    ''' loss triggers the commit.
    ''' </summary>
    Public Overridable Sub CellKeyDown(ByVal e As KeyEventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.CellKeyDown
        MyBase.Focus()
        Me.OnKeyDown(CType(e, KeyEventArgs))
    End Sub

    ''' <summary>
    ''' Space, Left and Right always stay in the editor for typing and moving within the text; other
    ''' keys go to the editor only when the grid does not want them. The KeyCode mask strips
    ''' modifiers, so Shift+Left also counts as Left.
    ''' </summary>
    Public Overridable Function WantsInputKey(ByVal key As Keys, ByVal gridWantsKey As Boolean) As Boolean Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.WantsInputKey
        Dim result As Boolean

        Select Case (key And Keys.KeyCode)
            Case Keys.Space, Keys.Left, Keys.Right
                result = True
            Case Else
                result = Not gridWantsKey
        End Select


        Return result
    End Function

    Public Overridable Sub OnCellMouseMove(ByVal e As MouseEventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseMove
        Me.OnMouseMove(CType(e, MouseEventArgs))
    End Sub

    Public Overridable Sub OnCellMouseEnter(ByVal e As EventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseEnter
        Me.OnMouseEnter(CType(e, EventArgs))
    End Sub

    ''' <summary>
    ''' Leaving repaints the control instead of forwarding the event.
    ''' </summary>
    Public Overridable Sub OnCellMouseLeave(ByVal e As EventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseLeave
        Me.Refresh()
    End Sub

    Public Overridable Sub OnCellMouseUp(ByVal e As MouseEventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseUp
        Me.OnMouseUp(CType(e, MouseEventArgs))
    End Sub

    Public Overridable Sub OnCellMouseDown(ByVal e As MouseEventArgs) Implements DevComponents.DotNetBar.SuperGrid.IGridCellEditControl.OnCellMouseDown
        Me.OnMouseDown(CType(e, MouseEventArgs))
    End Sub

#Region "IDisplayDecimals"

    ''' <summary>
    ''' Digit count passed to FormatDecimal; Parse does not receive it, so it shapes the display
    ''' only.
    ''' </summary>
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _digits
        End Get
        Set(value As Integer)
            _digits = value
        End Set
    End Property

    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _displayTrailingZeros
        End Get
        Set(value As Boolean)
            _displayTrailingZeros = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Formats cell values and parses typed text; GetValue falls back to plain string conversion
    ''' when it is Nothing.
    ''' </summary>
    Public Property AngularConverter As IAngleConverter

End Class
