Imports UUBase.Common.Math.Geometry

Namespace Common.Names

    ''' <summary>
    ''' The naming convention of the rings of a ring set. Its Prefix and Suffix may hold the keywords
    ''' {X}, {Y} and {Z}, which stand for the coordinates of the ring's reference point rounded to
    ''' whole units; a name with keywords comes from that point alone.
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

        ''' <summary>
        ''' The name of the ring whose reference point is point: from the point when the convention
        ''' holds keywords, else the next name of the sequence.
        ''' </summary>
        Public Overloads Function GetNextName(point As Point3) As String
            If Not ContainsKeywords Then Return GetNextName()
            Return ReplaceKeywords(Prefix & Suffix, point)
        End Function

        ''' <summary>
        ''' The next name for the ring at point that is not among existingIds: the sequence goes on
        ''' past the names taken, and a name from keywords that is taken gets "_2", "_3"... added.
        ''' existingIds is read once; the name returned is not added to it.
        ''' </summary>
        Public Function GetUniqueNextName(point As Point3, existingIds As IEnumerable(Of String)) As String
            Dim taken As New HashSet(Of String)(existingIds.Where(Function(id) id IsNot Nothing))
            Dim name = GetNextName(point)
            If ContainsKeywords Then
                Dim baseName = name
                Dim n = 2
                While taken.Contains(name)
                    name = baseName & "_" & n
                    n += 1
                End While
            Else
                ' A sequence that repeats (Increment 0) gives up after as many names as are taken.
                Dim tries = 0
                While taken.Contains(name) AndAlso tries < taken.Count
                    name = GetNextName()
                    tries += 1
                End While
            End If
            Return name
        End Function

        Private Shared Function ReplaceKeywords(text As String, point As Point3) As String
            Dim values = If(point Is Nothing, {String.Empty, String.Empty, String.Empty},
                            {point.X.ToString("0"), point.Y.ToString("0"), point.Z.ToString("0")})
            For i = 0 To Keywords.Length - 1
                text = System.Text.RegularExpressions.Regex.Replace(text, System.Text.RegularExpressions.Regex.Escape(Keywords(i)), values(i),
                                                                    System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Next
            Return text
        End Function

    End Class

End Namespace
