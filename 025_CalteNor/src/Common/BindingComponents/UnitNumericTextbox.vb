Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.Design.Behavior
Imports System.Math
Imports CalteNor.Common.BindingComponents.WinForms
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Namespace Common.BindingComponents
    Public Class UnitNumericDisplayTextboxDesigner
        Inherits ControlDesigner

        Public Overrides ReadOnly Property SnapLines As IList
            Get
                'usually controls snap to the other controls label, especially the top and left
                ' so he have to modify the control here to snap to the inner textbox
                Dim lines As ArrayList = CType(MyBase.SnapLines, ArrayList)

                Dim utb = CType(Me.Control, UnitNumericDisplayTextbox)
                If utb IsNot Nothing Then
                    If utb.NumericTextBox IsNot Nothing Then
                        lines.Add(New SnapLine(SnapLineType.Left, utb.NumericTextBox.Left, SnapLinePriority.Medium))
                        lines.Add(New SnapLine(SnapLineType.Right, utb.NumericTextBox.Right, SnapLinePriority.Medium))
                        lines.Add(New SnapLine(SnapLineType.Top, utb.NumericTextBox.Top, SnapLinePriority.Medium))
                        ' The baseline snap line sits 5 pixels above the inner text box's bottom
                        ' edge, not at the outer control's bottom.
                        lines.Add(New SnapLine(SnapLineType.Baseline, utb.NumericTextBox.Bottom - 5, SnapLinePriority.Medium))
                    End If
                End If
                Return lines
            End Get
        End Property

        Public Overrides ReadOnly Property SelectionRules As SelectionRules
            Get
                Dim utb As UnitNumericDisplayTextbox = CType(Control, UnitNumericDisplayTextbox)
                Dim rules As SelectionRules = MyBase.SelectionRules
                ' Only the width can be resized at design time; the height cannot be dragged from
                ' the top or bottom.
                rules = rules And Not SelectionRules.BottomSizeable 'Remove BottomSizeable from the flags
                rules = rules And Not SelectionRules.TopSizeable 'Remove TopSizeable from the flags
                Return rules
            End Get
        End Property
    End Class


    Public Class UnitNumericTextbox
        Inherits NumericTextBox
        Implements IUnitDisplay

        ''' <summary>
        ''' Always held in base units, whatever DisplayBaseUnits is.
        ''' </summary>
        Private _Value As Double
        ''' <summary>
        ''' The number currently shown, parsed back from Text and so in display units. OnValidating
        ''' compares against it to decide whether to raise RoundedValueChanged.
        ''' </summary>
        Private _LastRoundedValue As Double

        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call.

        End Sub

        'class contains the functionality for the iUnitDisplay interface
        Public Property DisplayBaseUnits As Boolean Implements IUnitDisplay.DisplayBaseUnits
        Public Property Units As UnitConverter Implements IUnitDisplay.Units

#Region " Value "
        Public Overrides Property Value As Double Implements IUnitDisplay.Value
            Get
                Return _Value
            End Get
            Set(value As Double)
                _Value = value
                If Not Double.IsNaN(value) Then
                    MyBase.Text = Round(formatDisplay(value))
                    Double.TryParse(Text, _LastRoundedValue)
                Else
                    MyBase.Text = String.Empty
                    ' NaN makes every later Abs(NaN - x) > 0.0001 test false, so no
                    ' RoundedValueChanged is raised on the first validation after a cleared value.
                    _LastRoundedValue = Double.NaN
                End If
            End Set
        End Property

        'This event is raised whenever the value changes due to round off either due to the rounding functionality or leaving the textbox (validating/validated)
        Public Event RoundedValueChanged(sender As Object, e As EventArgs)
#End Region

#Region " UpdateUnits "

        Public Sub UpdateUnits(is_baseunit As Boolean) Implements IUnitDisplay.UpdateUnits
            ' This does nothing when the mode is unchanged. _Value stays in base units, and only
            ' the text is redrawn.
            If is_baseunit <> DisplayBaseUnits Then
                DisplayBaseUnits = is_baseunit
                If is_baseunit Then
                    MyBase.Text = Round(_Value)
                Else
                    MyBase.Text = Round(formatDisplay(_Value))
                End If
                Double.TryParse(Text, _LastRoundedValue)
            End If
        End Sub

#End Region

#Region " format Output "
        Private Function formatOutput(e As Double) As Double
            If Not DisplayBaseUnits Then
                If Units IsNot Nothing Then
                    formatOutput = Units.ConvertToBase(e)
                Else
                    formatOutput = e
                End If
            Else
                formatOutput = e
            End If
        End Function
        Private Function formatDisplay(e As Double) As Double
            If DisplayBaseUnits Then
                formatDisplay = e
            ElseIf Units IsNot Nothing Then
                formatDisplay = Units.ConvertFromBase(e)
            Else
                formatDisplay = e
            End If
        End Function

#End Region

#Region " Rounding and Validating "
        ' rounds the text box inputs and the validating

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            Dim outputValue As Double

            ' Text is reset and focus held only if a value exists. With a NaN Value the user may
            ' leave.
            If ValidatingEventHandler.CancelValidatingEvent(Text) Then
                If Not Double.IsNaN(Value) Then
                    ResetTextBox()
                    e.Cancel = True
                End If
                Return
            End If

            'round the value and assign it to us

            outputValue = 0
            'if we failed to compute a number, just return
            If Not Double.TryParse(Text, outputValue) Then
                ' Text that does not parse leaves Value unchanged and does not cancel.
                Return
            End If


            ' The symbol text for NaN or infinity can still parse, so it is rejected here.
            If Double.IsNaN(outputValue) OrElse Double.IsInfinity(outputValue) Then
                ResetTextBox()
                e.Cancel = True
                Return
            End If

            'map to base units if necessary
            outputValue = formatOutput(outputValue)

            'do min/max validation
            If MinMaxCompare IsNot Nothing Then
                ' The clamp is applied in base units, before the rounding comparison.
                outputValue = MinMaxCompare.Compare(outputValue)
            End If


            'Rounding computation
            If RoundingProvider IsNot Nothing Then
                'Check to see if the rounded value is different from the last time it was validated
                'This check prevents large numbers from just moving the decimal point for no reason and accidentally triggering the rounding event

                'If DisplayBaseUnits is true then we rounded in base units and we then convert back to DiplayUnits
                'if the diplayUnits are different from the Baseunits then I am assuming we rounded in DisplayUnits
                If DisplayBaseUnits Then
                    'If we are displaying in baseunits then we rounded in base units and we then convert back to base units
                    If Abs(_LastRoundedValue - RoundingProvider.Round(outputValue)) > 0.0001 Then
                        ' Value is set first so handlers see the new text, and the unrounded base
                        ' value is stored.
                        Value = outputValue
                        RaiseEvent RoundedValueChanged(Me, Nothing)
                    Else
                        Value = outputValue
                    End If
                ElseIf Not DisplayBaseUnits AndAlso Units IsNot Nothing Then
                    'other wise since we are not displaying in baseunits but we have a unitconverter we rounded in DisplayUnits 
                    If Abs(_LastRoundedValue - RoundingProvider.Round(Units.ConvertFromBase(outputValue))) > 0.0001 Then
                        Value = outputValue
                        RaiseEvent RoundedValueChanged(Me, Nothing)
                    Else
                        Value = outputValue
                    End If
                Else
                    'no unit converter available
                    Value = outputValue
                End If
            Else
                'no RoundingProvider available
                Value = outputValue
            End If
        End Sub

#End Region
    End Class

End Namespace
