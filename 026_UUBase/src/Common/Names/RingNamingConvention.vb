Namespace Common.Names

    ''' <summary>
    ''' The naming convention of the rings of a ring set. Its Prefix and Suffix may hold the keywords
    ''' {X}, {Y} and {Z}, which stand for the coordinates of the ring's reference point; a name with
    ''' keywords comes from that point alone.
    ''' </summary>
    Public Class RingNamingConvention
        Inherits SequentialNamingConvention

        Private Shared ReadOnly Keywords As String() = {"{X}", "{Y}", "{Z}"}

        ''' <summary>A ring naming convention with the settings of source.</summary>
        Public Sub New(source As SequentialNamingConvention)
            MyBase.New(source)
        End Sub

        ''' <summary>True when Prefix or Suffix holds a keyword.</summary>
        Public ReadOnly Property ContainsKeywords As Boolean
            Get
                Return Keywords.Any(Function(k) Prefix.IndexOf(k, StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                                                Suffix.IndexOf(k, StringComparison.OrdinalIgnoreCase) >= 0)
            End Get
        End Property

    End Class

End Namespace
