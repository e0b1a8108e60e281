' Date-time grid editor that shows an unset date (Date.MinValue) as blank text, formats any other
' Date with ToLocalTimeString, and leaves non-Date value types to the base editor's formatting.
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Public Class DateTimeDisplayEditor
    Inherits GridDateTimeInputEditControl
    Public Sub New()

    End Sub
    Public Overrides ReadOnly Property EditorFormattedValue() As String
        Get
            Dim result As String = String.Empty

            If EditorValueType Is GetType(Date) Then
                Dim d As Date = DirectCast(EditorValue, Date)
                result = If(Date.Equals(d, Date.MinValue), String.Empty, d.ToLocalTimeString)
            Else
                result = MyBase.EditorFormattedValue
            End If

            Return result
        End Get
    End Property
End Class
