Imports CalteNor.Common.BindingComponents

Namespace Common.Components
    ''' <summary>
    ''' One direction of an angle convention side by side: its prefix, its angle in degrees (0 to
    ''' 360) and its suffix. The boxes take input while IsEditable or IsUserEditable is set; the
    ''' angle stays read-only while ValueReadOnly is set.
    ''' </summary>
    Public Class AngleEntryBoxes
        Inherits UserControl

        ''' <summary>
        ''' The boxes are added in this order, which puts the prefix, the value and the suffix in
        ''' columns 0, 1 and 2 of the row.
        ''' </summary>
        Private ReadOnly _prefixBox As New StromaTextbox()
        ''' <summary>
        ''' The three handlers keep typing, pasting and validation to doubles, and the comparer is
        ''' given the range 0 to 360.
        ''' </summary>
        Private ReadOnly _valueBox As New NumericTextBox() With {
            .KeyPressEventHandler = New DoubleKeyPressEventHandler(),
            .PasteEventHandler = New DoublePasteEventHandler(),
            .ValidatingEventHandler = New DoubleValidatingEventHandler(),
            .MinMaxCompare = New DoubleMinMaxComparer() With {.MinimumValue = 0, .MaximumValue = 360}}
        Private ReadOnly _suffixBox As New StromaTextbox()
        Private _isEditable As Boolean
        ''' <summary>
        ''' _isUserEditable starts True, so a new control takes input until both this flag and
        ''' _isEditable are cleared.
        ''' </summary>
        Private _isUserEditable As Boolean = True
        Private _valueReadOnly As Boolean

        Public Sub New()
            Dim row As New TableLayoutPanel() With {.Dock = DockStyle.Fill, .ColumnCount = 3, .RowCount = 1, .Margin = Padding.Empty}
            ' Each box gets a third of the width (33.3 percent) and fills its cell; with one row
            ' and three columns, the boxes fill the cells from left to right.
            For Each box As TextBox In {_prefixBox, _valueBox, _suffixBox}
                row.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.3F))
                box.Dock = DockStyle.Fill
                row.Controls.Add(box)
            Next
            Controls.Add(row)
            ' Applies the starting flags at once: with _isUserEditable True and _valueReadOnly
            ' False, all three boxes start writable.
            UpdateReadOnly()
        End Sub

        Public Property Prefix As String
            Get
                Return _prefixBox.Text
            End Get
            Set(ByVal value As String)
                _prefixBox.Text = value
            End Set
        End Property

        Public Property Value As Double
            Get
                Return _valueBox.Value
            End Get
            Set(ByVal value As Double)
                ' The value goes straight to the numeric box; this setter adds no 0 to 360 check
                ' of its own.
                _valueBox.Value = value
            End Set
        End Property

        Public Property Suffix As String
            Get
                Return _suffixBox.Text
            End Get
            Set(ByVal value As String)
                _suffixBox.Text = value
            End Set
        End Property

        Public Property IsEditable As Boolean
            Get
                Return _isEditable
            End Get
            Set(ByVal value As Boolean)
                _isEditable = value
                UpdateReadOnly()
            End Set
        End Property

        Public Property IsUserEditable As Boolean
            Get
                Return _isUserEditable
            End Get
            Set(ByVal value As Boolean)
                _isUserEditable = value
                UpdateReadOnly()
            End Set
        End Property

        Public Property ValueReadOnly As Boolean
            Get
                Return _valueReadOnly
            End Get
            Set(ByVal value As Boolean)
                _valueReadOnly = value
                UpdateReadOnly()
            End Set
        End Property

        Private Sub UpdateReadOnly()
            ' The two editable flags are joined with OrElse, so clearing one leaves the boxes
            ' writable while the other is still set.
            Dim editable As Boolean = _isEditable OrElse _isUserEditable
            _prefixBox.ReadOnly = Not editable
            _suffixBox.ReadOnly = Not editable
            ' ValueReadOnly can only lock the value box further, never unlock it: IsEditable
            ' False, IsUserEditable True and ValueReadOnly True give a writable prefix and suffix
            ' and a read-only value.
            _valueBox.ReadOnly = Not editable OrElse _valueReadOnly
        End Sub

    End Class
End Namespace
