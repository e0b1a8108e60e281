' Holds a column's name and data type, set by the constructor, plus an implicit flag and numeric
' default that callers set afterwards.
Imports UU_IO.Datamine.Readers

Namespace UU_IO.Datamine.Readers

    Public Class DMFieldColumn
        Public Sub New(ByVal name As String, ByVal type As DataType)
            Me.Name = name
            Me.Type = type
        End Sub

        Public Property Name As String
        Public Property Type As DataType
        Public Property IsImplicit As Boolean
        Public Property DefaultNumeric As Double

        ''' <summary>
        ''' Numeric is zero, so an unassigned DataType reads as numeric.
        ''' </summary>
        Public Enum DataType As Integer
            numeric = 0
            alphanumeric = 1
        End Enum

    End Class

End Namespace
