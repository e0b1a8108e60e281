Imports System.ComponentModel
Namespace Common.BindingComponents
<TypeConverter(GetType(DoubleDelimitedMinMaxComparerConverter))> _
Partial Public Class DoubleDelimitedMinMaxComparer
    Const DELIMITER As Char = ";"c
    <Description("The minimum value allowed.")> _
    <DisplayName("Minimum Value")> _
    <Browsable(True)> _
    Public Property MinimumValue As Double

    <Browsable(True)> _
    <Description("The maximum value allowed.")> _
    <DisplayName("Maximum Value")> _
    Public Property MaximumValue As Double

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the bounds as given; only the converter reorders a reversed pair.
    ''' </summary>
    Public Sub New(ByVal minimum As Double, ByVal maximum As Double)
        MinimumValue = minimum
        MaximumValue = maximum
    End Sub

    'Compares the delimited list of doubles being passed in to see if they are within the min/max
    Public Function Compare(ByVal delimited_list As String) As String
        ' Clamps each parsed value into the range and rejoins with ";". With minimum 0 and maximum
        ' 10, "-5;3;abc;12" becomes "0;3;10": items that do not parse, such as "abc" or the empty
        ' item in "1;;2", are dropped rather than clamped.
        Dim user_entered_values As List(Of Double)
        ' Null or empty input returns an empty string.
        If (String.IsNullOrEmpty(delimited_list)) Then
            Return String.Empty
        Else
            Dim items As String() = delimited_list.Split(DELIMITER)
            user_entered_values = New List(Of Double)
            For Each item As String In items
                Dim double_value As Double = Double.NaN
                ' Parsed with the current culture's default number rules, unlike the converter's
                ' invariant culture.
                If Double.TryParse(item, double_value) Then
                    ' Infinite and NaN results are left out of the output, not clamped to a bound.
                    If Double.IsInfinity(double_value) = False AndAlso Double.IsNaN(double_value) = False Then
                        'Double is not max/min or is a number
                        If double_value < MinimumValue Then
                            user_entered_values.Add(MinimumValue)
                            Continue For
                        ElseIf double_value > MaximumValue Then
                            user_entered_values.Add(MaximumValue)
                            Continue For
                        End If

                        'Value is between the minimum and maximum, so add it
                        user_entered_values.Add(double_value)
                    End If
                End If
            Next item
        End If

        Return String.Join(DELIMITER, user_entered_values)
    End Function

    Public Function Compare(ByVal delimited_list As List(Of Double)) As List(Of Double)
        Dim new_double_list As List(Of Double)

        ' Unlike the string overload, null or empty input yields Nothing rather than an empty
        ' result, so callers must check for it.
        If delimited_list Is Nothing OrElse delimited_list.Count = 0 Then
            Return Nothing
        End If

        new_double_list = New List(Of Double)
        For Each item As Double In delimited_list
            If Double.IsInfinity(item) = False AndAlso Double.IsNaN(item) = False Then
                If item < Me.MinimumValue Then
                    new_double_list.Add(Me.MinimumValue)
                    Continue For
                ElseIf item > Me.MaximumValue Then
                    new_double_list.Add(Me.MaximumValue)
                    Continue For
                End If
                new_double_list.Add(item)
            End If
        Next item

        ' The result can be shorter than the input because infinite and NaN entries are dropped,
        ' so its indexes need not line up with the input's.
        Return new_double_list
    End Function
End Class
End Namespace
