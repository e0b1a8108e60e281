Namespace Common
    ''' <summary>
    ''' Number formats the program's messages write values with.
    ''' </summary>
    Public NotInheritable Class NumericFormats

        Private Sub New()
        End Sub

        ''' <summary>A decimal number in fixed-point form, with the culture's number of decimals.</summary>
        Public Const STANDARD_DECIMAL As String = "F"

    End Class
End Namespace
