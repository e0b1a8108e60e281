Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.Editors
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports UUBase.Common.Math.Units
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports System.Globalization
Imports UUBase.Common.Math
Imports CalteNor.Common.BindingComponents
Imports UUBase.Common.BindingComponents

Namespace StromaSuperGrid.CellEditor
    ''' <summary>
    ''' Allows the client programmer to instantiate a custom double input textbox control
    ''' configured to show the number in a particular UnitConverter system
    ''' May also control rounding
    ''' May also ignore a given text (IgnoreText)
    ''' </summary>
    <ToolboxItem(False)>
    Public Class GridDoubleInput
        Inherits CellDoubleInput
        Implements IGridCellEditControl

        Private gridCell As GridCell
        Private _editorCellBitmap As Bitmap
        Private _editorValueChanged As Boolean
        Private suspendUpdate_Renamed As Boolean
        Private stretchBehavior_Renamed As StretchBehavior
        Private _editorPanel As EditorPanel

        Private rounder As UUBase.Common.Math.Rounding
        Private unit As UnitConverter
        ''' <summary>
        ''' When True, values are stored and shown as typed, with no unit conversion.
        ''' </summary>
        Private ignoreBaseConvert As Boolean

        ''' <summary>
        ''' Text that is displayed as an empty cell.
        ''' </summary>
        Private _ignoredText As String

        Private boundDoubleComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer

        ''' <summary>
        ''' When True, the rounder formats every nonzero value. When False, it is used only for
        ''' values with at least rounder.Digits fraction digits.
        ''' </summary>
        Private disable_rounding_for_str_represnt As Boolean
        ''' <summary>
        ''' When True, zero is shown instead of an empty box.
        ''' </summary>
        Private always_display_zero As Boolean

        ''' <summary>
        ''' The grid makes the editor from its column's parameters: the unit, rounding, ignored text
        ''' and the limits typed values are held to.
        ''' </summary>
        Public Sub New(ByVal args As GridDoubleInputArguments)
            InitializeComponent()
            Me.unit = args.UnitConverter
            Me.ignoreBaseConvert = args.DisplayBaseUntis
            Me.rounder = args.RoundingProvider
            Me._ignoredText = args.IgnoreText
            Me.disable_rounding_for_str_represnt = args.DisplayTrailingZeros
            Me.always_display_zero = args.ForceShow0Value
            Me.boundDoubleComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer() With {.MinimumValue = args.MinimumValue, .MaximumValue = args.MaximumValue}
            AddHandler LostFocus, AddressOf ctlDoubleInput_LostFocus
        End Sub

        ''' <summary>
        ''' Handles the LostFocus event of the ctlDoubleInput control.
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
        Private Sub ctlDoubleInput_LostFocus(sender As Object, e As EventArgs)
            Dim d As Double? = Nothing

            ' Blank or whitespace text clears the cell instead of storing 0.
            If String.IsNullOrWhiteSpace(MyBase.Text) Then
                Me.EditorCell.Value = Nothing
                Exit Sub
            End If

            Dim tmp_Double As Double = 0.0

            ' Parsing uses the current culture. If it fails, the user is warned and d stays
            ' Nothing, so the cell is cleared as well.
            If Not Double.TryParse(MyBase.Text, tmp_Double) Then
                MessageBox.Show(My.Resources.str_The_value_must_be_decimal, My.Resources.str_Invalid_Input, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else

                ' Typed values are in display units and are stored in base units unless
                ' ignoreBaseConvert is set.
                d = If(Me.ignoreBaseConvert OrElse Me.unit Is Nothing, tmp_Double, Me.unit.ConvertToBase(tmp_Double))

                ' The min/max comparer's result replaces the typed value, so the limits apply to
                ' the base-unit number.
                If Me.boundDoubleComparer IsNot Nothing Then
                    d = Me.boundDoubleComparer.Compare(d.Value)
                End If

            End If

            Me.EditorCell.Value = d
        End Sub

        ''' <summary>
        ''' Paints the background of the decimal input
        ''' </summary>
        ''' <param name="e">A PaintEventArgs that contains the event data.</param>
        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            Me.gridCell.PaintEditorBackground(e, Me)
        End Sub

        ''' <summary>
        ''' Gets the Cell style value.
        ''' </summary>
        ''' <param name="value">A value to be parsed</param>
        ''' <returns>The cell value</returns>
        Public Overridable Function GetValue(value As Object) As String
            Dim valueText As String
            Dim gp As GridPanel = Me.gridCell.GridPanel
            ' Nothing shows as an empty box. DBNull does too, but only when the panel treats
            ' DBNull as its null value.
            If value Is Nothing OrElse (gp.NullValue = NullValue.DBNull AndAlso value Is DBNull.Value) Then
                valueText = ""
            Else
                ' Expression cells show the evaluated result rather than the expression text.
                If Me.gridCell.IsValueExpression Then
                    value = Me.gridCell.GetExpValue(CStr(value))
                End If
                valueText = Convert.ToString(value)
            End If
            Return valueText
        End Function

        Private Sub DisplaySharedCurrentText(ByVal txt As String)
            Me.Text = txt
        End Sub

#Region "IGridCellEditControl Members"

        ''' <summary>
        ''' Gets a value indicating whether the cell can be exited, i.e. goes out of edit mode.
        ''' </summary>
        Public ReadOnly Property CanInterrupt() As Boolean Implements IGridCellEditControl.CanInterrupt
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Gets a value indicating how the cell is edited.
        ''' </summary>
        Public ReadOnly Property CellEditMode() As CellEditMode Implements IGridCellEditControl.CellEditMode
            Get
                Return DevComponents.DotNetBar.SuperGrid.CellEditMode.Modal
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the grid cell that this editor is being used to edit.
        ''' </summary>
        Public Property EditorCell() As GridCell Implements IGridCellEditControl.EditorCell
            Get
                Return Me.gridCell
            End Get
            Set
                Me.gridCell = value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the bitmap used during the cell's animated edit mode entry/exit.  
        ''' Will be set by the system if an EditorCellBitmapNeeded
        ''' delegate is specified.
        ''' </summary>
        Public Property EditorCellBitmap() As Bitmap Implements IGridCellEditControl.EditorCellBitmap
            Get
                Return Me._editorCellBitmap
            End Get
            Set
                ' The editor owns the bitmap: the previous one is disposed before the new one is
                ' kept.
                If _editorCellBitmap IsNot Nothing Then
                    Me._editorCellBitmap.Dispose()
                End If
                Me._editorCellBitmap = value
            End Set
        End Property

        ''' <summary>
        ''' Gets a formatted value of the editor, displayed when
        ''' the cell is out of edit mode.
        ''' </summary>
        Public Overridable ReadOnly Property EditorFormattedValue() As String Implements IGridCellEditControl.EditorFormattedValue
            Get
                'ignore empty inputs
                If String.IsNullOrEmpty(Me.Text) AndAlso (Me.EditorCell.Value Is Nothing OrElse Me.EditorCell.Value Is DBNull.Value) Then
                    ' Clears the inner text box as well, so it matches the empty cell.
                    If Not String.IsNullOrEmpty(tbxValue.Text) Then
                        tbxValue.Text = String.Empty
                    End If
                    Return String.Empty
                End If

                ' Text equal to the ignored text shows as an empty cell. This is checked before
                ' the value is read as a number.
                If Me._ignoredText IsNot Nothing AndAlso Me.Text.Equals(Me._ignoredText) Then
                    Return String.Empty
                End If

                ' A Nothing cell value with text present is read as 0 by CDbl.
                Dim d As Double = CDbl(Me.EditorCell.Value)
                ' Without a converter the stored value is shown as is. ignoreBaseConvert also
                ' skips the conversion.
                If Me.unit IsNot Nothing Then
                    d = If(ignoreBaseConvert, d, unit.ConvertFromBase(d))
                End If

                Dim decimalPlaces As Double = Me.getDecimalPlaces(d)
                'the base may be having a number of digits that requires shortening
                Dim shortenedToText As String

                If Not Me.disable_rounding_for_str_represnt AndAlso Me.rounder IsNot Nothing Then
                    ' Rounding applies only when the value has at least rounder.Digits fraction
                    ' digits. Shorter values fall through to the plain format below: with Digits =
                    ' 3, 2.12345 is rounded, while 2.5 shows as "2.5".
                    If decimalPlaces >= Me.rounder.Digits Then
                        shortenedToText = Me.rounder.RoundToString(d)
                        'display an empty box in case the shortened text is 0
                        If String.Compare(shortenedToText, "0") = 0 Then
                            Return String.Empty
                        End If

                        Return shortenedToText
                    End If
                ElseIf Me.rounder IsNot Nothing Then
                    If d <> 0 OrElse Me.always_display_zero Then
                        Return Me.rounder.RoundToString(d)
                    End If
                End If

                ' Zero is hidden unless always_display_zero is set.
                If d = 0 AndAlso (Not Me.always_display_zero) Then
                    Return String.Empty
                End If

                ' The digit count comes from the invariant text, but output uses the current
                ' culture. For 0.125 the format is "f3", shown as "0.125" or "0,125" depending on
                ' culture.
                Dim format As String = String.Format("f{0}", decimalPlaces)
                Return d.ToString(format, CultureInfo.CurrentCulture)
            End Get
        End Property

        Private Function getDecimalPlaces(ByVal d As Double) As Double
            Dim decimalPlaces As Double
            ' Counts fraction digits after dropping trailing zeros: 1.2500 gives "1.25", so 2. A
            ' whole number gives 0, and so does a value printed in exponent form without a '.',
            ' such as 1E-07.
            Dim ST As String() = d.ToString(CultureInfo.InvariantCulture).Split("."c)

            If ST.Length = 2 Then
                decimalPlaces = ST(1).TrimEnd("0".ToCharArray()).Length
            Else
                decimalPlaces = 0
            End If

            Return decimalPlaces
        End Function

        ''' <summary>
        ''' Gets or sets a reference to the inplace editor panel, which has
        ''' contained the editor's control.
        ''' </summary>
        Public Property EditorPanel() As EditorPanel Implements IGridCellEditControl.EditorPanel
            Get
                Return Me._editorPanel
            End Get
            Set
                Me._editorPanel = value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the value of the editor. 
        ''' </summary>
        Public Overridable Property EditorValue() As Object Implements IGridCellEditControl.EditorValue
            Get
                Return Me.Text
            End Get
            Set
                Me.DisplaySharedCurrentText(GetValue(value))
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets an object that indicates whether the editor has been modified.
        ''' </summary>
        Public Overridable Property EditorValueChanged() As Boolean Implements IGridCellEditControl.EditorValueChanged
            Get
                Return Me._editorValueChanged
            End Get
            Set
                ' Only a change to True marks the cell dirty; resetting to False notifies nothing.
                If Me._editorValueChanged <> value Then
                    Me._editorValueChanged = value
                    If value Then
                        Me.gridCell.SetEditorDirty(Me)
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets the type of the editor's underlying value.
        ''' </summary>
        Public Overridable ReadOnly Property EditorValueType() As Type Implements IGridCellEditControl.EditorValueType
            Get
                Return GetType(Double)
            End Get
        End Property

        ''' <summary>
        ''' Gets the stretch behavior of the inplace editor.
        ''' </summary>
        ''' <remarks>Gets the value indicating whether or not the editor's
        ''' fill has horizontal stretch,
        ''' vertical stretch, or both.
        ''' </remarks>
        Public Overridable ReadOnly Property StretchBehavior() As StretchBehavior Implements IGridCellEditControl.StretchBehavior
            Get
                Return Me.stretchBehavior_Renamed
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets a value indicating whether to suspend the drawing of the
        ''' editor cell's bitmap.  If True, the editor control and editor panel must handle
        ''' their own painting. This property should only be set (to False) after initial UI state rendering.
        ''' </summary>
        Public Property SuspendUpdate() As Boolean Implements IGridCellEditControl.SuspendUpdate
            Get
                Return Me.suspendUpdate_Renamed
            End Get
            Set
                Me.suspendUpdate_Renamed = value
            End Set
        End Property

        ''' <summary>
        ''' Gets a value that determines what happens when the value changes.
        ''' </summary>
        Public Overridable ReadOnly Property ValueChangeBehavior() As ValueChangeBehavior Implements IGridCellEditControl.ValueChangeBehavior
            Get
                Return DevComponents.DotNetBar.SuperGrid.ValueChangeBehavior.InvalidateLayout
            End Get
        End Property


        ''' <summary>
        ''' Initializes the editor control with a cell for
        ''' which it will serve as an editor.
        ''' </summary>
        Public Overridable Sub InitializeContext(cell As GridCell, style As CellVisualStyle) Implements IGridCellEditControl.InitializeContext
            Me.gridCell = cell
            Me.DisplaySharedCurrentText(GetValue(Me.gridCell.Value))
            ' Read-only cells get a disabled editor.
            Me.Enabled = Not Me.gridCell.[ReadOnly]
            If style IsNot Nothing Then
                Me.Font = (CType(style, VisualStyle)).Font
            End If
            If style IsNot Nothing Then
                Me.ForeColor = (CType(style, VisualStyle)).TextColor
            End If
            ' Set on the field rather than the property, so loading a cell never marks it dirty.
            Me._editorValueChanged = False
        End Sub

        ''' <summary>
        ''' Gets the size that contains an editor and style paddings.
        ''' </summary>
        ''' <param name="g">Graphics surface</param>
        ''' <param name="cell">Editor cell</param>
        ''' <param name="style">Editor style</param>
        ''' <param name="constraintSize">Constraint size</param>
        Public Overridable Function GetProposedSize(g As Graphics, cell As GridCell, style As CellVisualStyle, constraintSize As Size) As Size Implements IGridCellEditControl.GetProposedSize
            Return Me.Size
        End Function

        ''' <summary>
        ''' Begins an edit session and shows the value in display units.
        ''' </summary>
        ''' <param name="selectAll">Indicates whether to select all text</param>
        Public Overridable Function BeginEdit(selectAll As Boolean) As Boolean Implements IGridCellEditControl.BeginEdit
            Dim userEnteredRawBase As Double
            ' Text that is not a number leaves the box unchanged and the method returns False.
            If Not Double.TryParse(tbxValue.Text, userEnteredRawBase) Then Return False
            Dim displayed_base_Value As Double

            ' Converts the stored base value into display units. With no converter, or with
            ' ignoreBaseConvert set, the number is kept as is.
            If Me.unit IsNot Nothing Then
                If (Me.ignoreBaseConvert) Then
                    displayed_base_Value = userEnteredRawBase
                Else
                    displayed_base_Value = unit.ConvertFromBase(userEnteredRawBase)
                End If

                userEnteredRawBase = displayed_base_Value
            End If
            ' Parameterless ToString uses the current culture, matching the culture-aware parse on
            ' focus loss.
            tbxValue.Text = userEnteredRawBase.ToString()
            ' Right-aligned only when the cell's or the column's default style is MiddleRight. It
            ' is left-aligned when there is no cell or column.
            tbxValue.TextAlign = If(Me.EditorCell Is Nothing OrElse Me.EditorCell.GridColumn Is Nothing OrElse (Me.EditorCell.CellStyles.Default.Alignment <> DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleRight AndAlso Me.EditorCell.GridColumn.CellStyles.Default.Alignment <> DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleRight), System.Windows.Forms.HorizontalAlignment.Left, System.Windows.Forms.HorizontalAlignment.Right)
            Return False
        End Function

        ''' <summary>
        ''' Ends the current edit session.
        ''' </summary>
        Public Overridable Function EndEdit() As Boolean Implements IGridCellEditControl.EndEdit
            Return False
        End Function

        ''' <summary>
        ''' Cancels the current edit session, leaving the grid cell value unchanged.
        ''' </summary>
        Public Overridable Function CancelEdit() As Boolean Implements IGridCellEditControl.CancelEdit
            Return False
        End Function

        ''' <summary>
        ''' Custom drawing of the cell's contents. Mostly used by editor cells having
        ''' CellEditMode set to CellEditMode.None.  Call CellRender of panel.  Drawing should be offset by the graphics translate transform.
        ''' </summary>
        Public Overridable Sub CellRender(g As Graphics) Implements IGridCellEditControl.CellRender
            Me.gridCell.CellRender(Me, g)
        End Sub

        ''' <summary>
        ''' Allows the editor cell to handle the WM_KEYDOWN message.
        ''' </summary>
        ''' <param name="e">The key event arguments.</param>
        Public Overridable Sub CellKeyDown(e As KeyEventArgs) Implements IGridCellEditControl.CellKeyDown
            ' Focus comes first so the forwarded key lands on this control.
            Me.Focus()
            Dim keyData As Keys = e.KeyData
            Me.OnKeyDown(e)
        End Sub

        ''' <summary>
        ''' Return true if the key is to be recognized by the cell and return false to allow key to pass through to the grid.
        ''' </summary>
        Public Overridable Function WantsInputKey(key As Keys, gridWantsKey As Boolean) As Boolean Implements IGridCellEditControl.WantsInputKey
            ' Masking to the key code drops modifiers, so Shift+Left counts as Left.
            Dim keyCode As Keys = key And Keys.KeyCode
            If keyCode = Keys.Space Then
                Return True
            End If
            If keyCode = Keys.Left OrElse keyCode = Keys.Right Then
                Return True
            End If
            ' Space, Left and Right always stay with the editor. Other keys go to it only when the
            ' grid does not want them.
            Return gridWantsKey = False
        End Function

        ''' <summary>
        ''' The OnCellMouseMove method is called when the mouse moves over the editor cell.
        ''' Allows editor control to behave appropriately as the mouse is moved over the control.
        ''' </summary>
        Public Overridable Sub OnCellMouseMove(e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseMove
            Me.OnMouseMove(e)
        End Sub

        ''' <summary>
        ''' The OnCellMouseEnter method is called when the mouse enters the editor cell.
        ''' </summary>
        Public Overridable Sub OnCellMouseEnter(e As EventArgs) Implements IGridCellEditControl.OnCellMouseEnter
            Me.OnMouseEnter(e)
        End Sub


        ''' <summary>
        ''' The OnCellMouseLeave method is called when the mouse leaves the editor cell.
        ''' </summary>
        Public Overridable Sub OnCellMouseLeave(e As EventArgs) Implements IGridCellEditControl.OnCellMouseLeave
            Me.Refresh()
        End Sub

        ''' <summary>
        ''' The OnCellMouseUp method is called when a mouse is released over the editor cell.
        ''' </summary>
        Public Overridable Sub OnCellMouseUp(e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseUp
            Me.OnMouseUp(e)
        End Sub


        ''' <summary>
        ''' The OnCellMouseDown method is called when a mouse is depressed over the editor cell.
        ''' </summary>
        Public Overridable Sub OnCellMouseDown(e As MouseEventArgs) Implements IGridCellEditControl.OnCellMouseDown
            OnMouseDown(e)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Defines the constructor arguments between a grid and a double input
    ''' </summary>
    Public Class GridDoubleInputArguments
        ''' <summary>
        ''' Allows modifiable units and conversion from non-base to base units
        ''' </summary>
        Public UnitConverter As UnitConverter
        Public DisplayBaseUntis As Boolean
        ''' <summary>
        ''' Allows rounding of the data input
        ''' </summary>
        Public RoundingProvider As UUBase.Common.Math.Rounding

        Public IgnoreText As String

        'minimum and maximum values
        Public MinimumValue As Double

        Public MaximumValue As Double

        Public DisplayTrailingZeros As Boolean
        Public ForceShow0Value As Boolean

        Public Sub New(ByVal unitConverter As UnitConverter, ByVal displayBaseUnits As Boolean, ByVal roundingProvider As UUBase.Common.Math.Rounding, ByVal ignoreText As String, ByVal displayTrailingZeros As Boolean, ByVal forceShow0Value As Boolean, ByVal minimumValue As Double, ByVal maximumValue As Double)
            Me.UnitConverter = unitConverter
            DisplayBaseUntis = displayBaseUnits
            Me.RoundingProvider = roundingProvider
            Me.IgnoreText = ignoreText
            Me.DisplayTrailingZeros = displayTrailingZeros
            Me.ForceShow0Value = forceShow0Value
            Me.MinimumValue = minimumValue
            Me.MaximumValue = maximumValue
        End Sub

    End Class
End Namespace
