Namespace Common.BindingComponents
Public Class DoubleDelimitedValidatingEventHandler
    Implements IDoubleValidatingEvent
    Const DELIMITER As Char = ";"c

    'Making sure the items in the delimited list is actually a double and not a string
    Public Function CancelValidatingEvent(ByVal user_value As String) As Boolean Implements IDoubleValidatingEvent.CancelValidatingEvent
        If user_value Is Nothing Then
            Return True
        End If

        Dim split_values As String() = user_value.Split(DELIMITER)

        'Setting up the list of values to check against
        If (split_values.Length = 0) Then
            Return True
        End If
        Dim doubleCount As Integer = 0
        Dim doubleParse As Double
        For Each splitValue As String In split_values
            doubleParse = Double.NaN
            If (Not Double.TryParse(splitValue, doubleParse)) Then
                Continue For
            End If
            If (Double.IsInfinity(doubleParse) OrElse Double.IsNaN(doubleParse)) Then
                Return True
            Else
                doubleCount += 1
            End If
        Next
        Return (split_values.Length <> doubleCount)
    End Function
End Class
End Namespace
