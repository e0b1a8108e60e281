Imports UU_IO.Datamine.Readers

Namespace UU_IO.Datamine.Readers

    Public Class DMFieldColumn
        Public Property Name As String
        ''' <summary>
        ''' An unset Type reads as numeric, because enum fields default to zero.
        ''' </summary>
        Public Property Type As DataType
        Public Property IsImplicit As Boolean
        Public Property DefaultNumeric As Double

        Public Enum DataType As Integer
            numeric = 0
            alphanumeric = 1
        End Enum

    End Class

End Namespace
