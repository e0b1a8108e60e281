' A ComboBox for numbers that keeps its value and its list of choices in base units and shows them
' as rounded strings in the current display units. Typed keys and pastes are filtered so the text
' stays numeric, and on validation the parsed text is converted to base units, checked against the
' limits and stored through Value, which also raises PropertyChanged. DoubleCollection holds the
' base-unit numbers and mirrors every change into the inherited item list, so each display string
' sits at the same index as its number. OnSelectedIndexChanged relies on that alignment to map a
' picked row back to its number.
Imports calmeZo.Utilities.Helpers
Imports System.Windows.Forms.ComboBox
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Rounding
Imports UUBase.Common.Math.Units

Namespace Common.BindingComponents
  Public Class NumericComboBox
    Inherits ComboBox
    Implements UUBase.Common.Math.Units.IUnitDisplay
    Implements INotifyPropertyChanged

#Region "ComboBox Data Members"
    Private Const WM_PASTE As Integer = 770
    ''' <summary>
    ''' Base-unit numbers offered in the list; the inherited item list holds their formatted strings
    ''' at matching indexes.
    ''' </summary>
    Private m_items As DoubleCollection
    Private minimum_value As Double
    Private maximum_value As Double
    Private round_to_nearest As Double
    Private rounding_options As RoundingOptions
    Private display_baseunits As Boolean
    ''' <summary>
    ''' Both limits are inclusive, in base units, and checked only in OnValidating. Left at their
    ''' default 0, only text that converts to exactly 0 is accepted.
    ''' </summary>
    Public Property MinimumValue() As Double
      Get
        Return minimum_value
      End Get
      Set(ByVal Value As Double)
        minimum_value = Value
      End Set
    End Property

    Public Property MaximumValue() As Double

      Get
        Return maximum_value
      End Get
      Set(ByVal Value As Double)
        maximum_value = Value
      End Set
    End Property

    ''' <summary>
    ''' Changing the rounding re-renders the list strings through SetItems, but Text keeps its old
    ''' format until Value is next set.
    ''' </summary>
    Public Property RoundToNearest() As Double
      Get
        Return round_to_nearest
      End Get
      Set(ByVal Value As Double)
        round_to_nearest = Value
        SetItems()
      End Set
    End Property

    Public Property RoundingOptions() As RoundingOptions
      Get
        Return rounding_options
      End Get
      Set(ByVal Value As RoundingOptions)
        rounding_options = Value
        SetItems()
      End Set
    End Property
#End Region

#Region "IUnitDisplay"
    Public Property DisplayBaseUnits As Boolean Implements IUnitDisplay.DisplayBaseUnits

      Set(value As Boolean)
        ' Xor is True only when the new flag differs from the current one, so setting the same
        ' mode again does no re-render.
        If value Xor display_baseunits Then
          UpdateUnits(value)
          display_baseunits = value
        End If
      End Set
      Get
        Return display_baseunits
      End Get
    End Property

    ''' <summary>
    ''' May be Nothing, in which case both conversions return their input unchanged.
    ''' </summary>
    Public Property Units As UnitConverter Implements IUnitDisplay.Units

    Public Property Value() As Double Implements IUnitDisplay.Value
      Get
        Return valueVar
      End Get
      Set(ByVal value As Double)
        valueVar = value
        Text = ValueToString(ConvertFromBase(value)) 'value internally ALWAYS represented in base units. when user inputs, it must be converted.
        ' Raised on every assignment, even when the number is unchanged.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Me.Value)))
      End Set
    End Property
    Private valueVar As Double
#End Region

#Region "Interface Properties and Methods"
    <Category("Behavior"), Description("List of Doules(in Base Units) that the User May Choose From"),
    DisplayName("Items")>
    Public ReadOnly Property Items() As DoubleCollection
      Get
        Return m_items
      End Get
    End Property
    ''' <summary>
    ''' Gives DoubleCollection access to the inherited item list, which the public Items property
    ''' hides.
    ''' </summary>
    Private Shadows ReadOnly Property Items_ As ObjectCollection
      Get
        Return MyBase.Items
      End Get
    End Property

    ''' <summary>
    ''' This property and the three after it turn off data binding: reads give Nothing, assigning
    ''' Nothing is ignored, and any other value throws, so the list can only come from Items.
    ''' </summary>
    Public Shadows Property DataSource As Object
      Get
        Return Nothing
      End Get
      Set(ByVal value As Object)
        If value IsNot Nothing Then
          Throw New NotImplementedException("")
        End If
      End Set
    End Property

    Public Shadows Property DisplayMember As String
      Get
        Return Nothing
      End Get
      Set(ByVal value As String)
        If value IsNot Nothing Then
          Throw New NotImplementedException("")
        End If
      End Set
    End Property

    Public Shadows Property ValueMember As String
      Get
        Return Nothing
      End Get
      Set(ByVal value As String)
        If value IsNot Nothing Then
          Throw New NotImplementedException("")
        End If
      End Set
    End Property

    Public Shadows Property SelectedValue As Object
      Get
        Return Nothing
      End Get
      Set(ByVal value As Object)
        If value IsNot Nothing Then
          Throw New NotImplementedException("")
        End If
      End Set
    End Property


    ''' <summary>Creates a copy of the source value in the base units of this combobox</summary>
    ''' <param name="value">Value in the current units of the combobox</param>
    ''' <returns>Value in base units</returns>
    Private Function ConvertToBase(ByVal value As Double) As Double

      ConvertToBase = Nothing
      ' No conversion happens while base units are shown or when no converter is set.
      If display_baseunits Then
        ConvertToBase = value
      Else
        If Units Is Nothing Then
          ConvertToBase = value
        Else
          ConvertToBase = Units.ConvertToBase(value)
        End If
      End If
    End Function

    ''' <summary>Creates a copy of the source value which is in the combobox's base units, but converted to the combobox's current units.</summary>
    ''' <param name="value">Value in the base units of this combobox</param>
    ''' <returns>Value in current units</returns>
    Private Function ConvertFromBase(ByVal value As Double) As Double

      ConvertFromBase = Nothing
      If display_baseunits Then
        ConvertFromBase = value
      Else
        If Units Is Nothing Then
          ConvertFromBase = value
        Else
          ConvertFromBase = Units.ConvertFromBase(value)
        End If
      End If
    End Function

    Public Sub UpdateUnits(ByVal is_baseunit As Boolean) Implements IUnitDisplay.UpdateUnits

      If is_baseunit = display_baseunits Then

      Else
        ' The flag is stored before rendering because ConvertFromBase reads it to choose between
        ' identity and conversion.
        display_baseunits = is_baseunit
        If is_baseunit Then
          Text = ValueToString(Me.valueVar)
          SetItems()

          ' In DropDownList style the text is re-set through Value after the list is rebuilt. This
          ' also raises PropertyChanged even though the base value is unchanged.
          If MyBase.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList Then
            Value = Me.valueVar
          End If

        Else

          Text = ValueToString(ConvertFromBase(Me.valueVar))
          SetItems()

          If MyBase.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList Then
            Value = Me.valueVar
          End If


        End If
      End If


    End Sub

    Private Sub SetItems()

      Items_.Clear()
      ' The list is rebuilt from the base-unit numbers, so display strings always follow the
      ' current units and rounding.
      For Each val As Double In m_items
        Items_.Add(ValueToString(ConvertFromBase(val)))
      Next

    End Sub

#End Region

#Region "Overriden Methods"
    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)

      Dim NumberDecimalSeparator As String

      NumberDecimalSeparator = CultureHelper.GetNumberDecimalSeparator

      Dim tempStr As String
      Dim NegativeDecimalSeparator As String
      NegativeDecimalSeparator = CultureHelper.GetNegativeSign
      tempStr = Me.Text
      ' Builds the text as it would look after the key replaces the selection. For example, "-5"
      ' with the caret at 0 and "-" typed gives "--5".
      tempStr = tempStr.Remove(Me.SelectionStart, Me.SelectionLength)
      tempStr = tempStr.Insert(Me.SelectionStart, e.KeyChar)

      ' True rejects the key. A "-" anywhere past position 0 rejects it, as in "--5". Typing "."
      ' into "12.5" with nothing selected is rejected, but it is accepted when the selection being
      ' replaced contains the existing ".". Control keys, digits and a leading negative sign pass.
      e.Handled = (tempStr.LastIndexOf("-") > 0) _
        Or (Not Char.IsControl(e.KeyChar) _
                 AndAlso Not Char.IsDigit(e.KeyChar) _
                 AndAlso Not (e.KeyChar = NumberDecimalSeparator And Not Me.Text.Contains(NumberDecimalSeparator) Or _
                           e.KeyChar = NumberDecimalSeparator And Me.SelectedText.Contains(NumberDecimalSeparator)) _
                 AndAlso Not (e.KeyChar = NegativeDecimalSeparator And Me.SelectionStart = 0))
      MyBase.OnKeyPress(e)

    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
      'Lets a paste through only when the resulting text is a number
      Dim tempStr As String

      ' 770 is the Windows paste message. All other messages go straight to the base class.
      If m.Msg <> WM_PASTE Then
        MyBase.WndProc(m)
      Else

        tempStr = Me.Text
        tempStr = tempStr.Remove(Me.SelectionStart, Me.SelectionLength)
        tempStr = tempStr.Insert(Me.SelectionStart, My.Computer.Clipboard.GetText())

        ' The paste is swallowed unless the resulting text parses as a Double.
        If Not IsTextChanged(tempStr) Then
        Else
          MyBase.WndProc(m)
        End If

      End If

    End Sub

    ''' <summary>Accepts the entered text as the new value when it is a number within the limits</summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)

      If IsTextChanged(Me.Text) Then
        ' The text is known to parse at this point, so the 0.0 default of ParsedValue is never
        ' used here.
        Dim tempValue As Double = ConvertToBase(ParsedValue(Me.Text))
        ' The limits are checked against the number after it is converted to base units.
        If (tempValue >= MinimumValue AndAlso tempValue <= MaximumValue) Then
          ' This stores the user's raw text before Value replaces Text with the rounded form, so a
          ' later revert restores the raw text.
          last_text_change = Text
          Value = tempValue
        Else
          RevertOnChangedFalse()
          ' Cancelling keeps the focus in the box after the text has been reverted and selected.
          e.Cancel = True
        End If
      Else
        RevertOnChangedFalse()
        e.Cancel = True
      End If
      MyBase.OnValidating(e)
    End Sub 'OnValidating

    Private Sub RevertOnChangedFalse()
      ' Before any text has been accepted, the bad text stays in place and is only selected.
      If last_text_change IsNot Nothing Then
        Text = last_text_change
      End If
      SelectAll()
    End Sub 'RevertOnChangedFalse

    ''' <summary>
    ''' Returns True exactly when the string parses as a Double under the current culture; it does
    ''' not compare against any earlier text.
    ''' </summary>
    Private Function IsTextChanged(ByVal newValue As String) As Boolean
      Dim tempValue As Double
      If Double.TryParse(newValue, tempValue) Then
        Return True
      End If
      Return False
    End Function 'IsTextChanged

    Private Function ParsedValue(ByVal newValue As String, Optional ByVal defaultValue As Double = 0.0) As Double
      Dim value As Double
      If Double.TryParse(newValue, value) Then
      Else
        value = defaultValue
      End If
      Return value

    End Function 'ParsedValue

    Private Function ValueToString(ByVal value As Double) As String
      ' Infinities and NaN skip rounding and use their standard string forms.
      If Double.IsPositiveInfinity(value) Then
        ValueToString = Double.PositiveInfinity.ToString

      ElseIf Double.IsNegativeInfinity(value) Then
        ValueToString = Double.NegativeInfinity.ToString

      ElseIf Double.IsNaN(value) Then
        ValueToString = Double.NaN.ToString
      Else
        ' A new rounder is built on each call from the current options and step.
        Dim rounder As New Rounding(Me.RoundingOptions, Me.RoundToNearest)
        ValueToString = rounder.RoundToString(value)
      End If
    End Function

    Private Function ValueToString(ByVal value As String) As String
      Dim tryValue As Double
      If Double.TryParse(value, tryValue) Then
        Dim rounder As New Rounding(rounding_options, round_to_nearest)
        ValueToString = rounder.RoundToString(tryValue)
      Else
        ' Unparseable input gives this fixed text instead of throwing.
        ValueToString = "Text Error"
      End If
    End Function

#End Region

    Private last_text_change As String

    ''' <summary>
    ''' A List(Of Double) whose members also update the owner's item list, keeping both at the same
    ''' indexes. The mirroring happens only for calls made through a DoubleCollection reference,
    ''' because these members are Overloads and not overrides.
    ''' </summary>
    Public Class DoubleCollection
      Inherits List(Of Double)

      Private owner As NumericComboBox

      Public Overloads Sub [add](ByVal Value As Double)
        MyBase.Add(Value)
        owner.Items_.Add(owner.ValueToString(owner.ConvertFromBase(Value)))
      End Sub

      Public Overloads Sub AddRange(ByVal values As IEnumerable(Of Double))
        For Each value As Double In values
          owner.Items_.Add(owner.ValueToString(owner.ConvertFromBase(value)))
          MyBase.Add(value)
        Next
      End Sub
      Public Overloads Sub Clear()
        MyBase.Clear()
        owner.Items_.Clear()
      End Sub
      Public Overloads Function Contains(ByVal value As Double) As Boolean
        Return MyBase.Contains(value)
      End Function
      Public Overloads Function IndexOf(ByVal value As Double) As Integer
        Return MyBase.IndexOf(value)
      End Function
      Public Overloads Sub Remove(ByVal value As Double)
        ' The display entry is found by its formatted string, not by index.
        owner.Items_.Remove(owner.ValueToString(owner.ConvertFromBase(value)))
        MyBase.Remove(value)
      End Sub

      Public Overloads Sub RemoveAt(index As Integer)
        owner.Items_.RemoveAt(index)
        MyBase.RemoveAt(index)
      End Sub


      Public Overloads Sub insert(ByVal index As Integer, ByVal value As Double)
        owner.Items_.Insert(index, owner.ValueToString(owner.ConvertFromBase(value)))
        MyBase.Insert(index, value)
      End Sub
      Default Public Overloads Property Item(ByVal index As Integer) As Double
        Get
          Return MyBase.Item(index)
        End Get
        Set(ByVal value As Double)
          MyBase.Item(index) = value
          owner.Items_(index) = owner.ValueToString(owner.ConvertFromBase(value))
        End Set
      End Property
    End Class

#Region "INotifyPropertyChanged support"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
      MyBase.OnSelectedIndexChanged(e)
      ' An index of -1 means nothing is selected, so Value is left as it is.
      If Me.SelectedIndex >= 0 Then
        Value = m_items(Me.SelectedIndex)
      End If
    End Sub

  End Class

End Namespace
