Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Globalization

Namespace Common.DataStructures

    ''' <summary>A measured value with a comment and the time it was taken.</summary>
    Public Class AnnotatedDataValue

        Public Sub New(value As Double, comment As String)
            Me.New(value, comment, DateTime.Now)
        End Sub

        Public Sub New(value As Double, comment As String, time As DateTime)
            Me.Value = value
            Me.Comment = If(comment, String.Empty)
            Me.Time = time
        End Sub

        Public ReadOnly Property Value As Double
        Public ReadOnly Property Comment As String
        Public ReadOnly Property Time As DateTime

        Public ReadOnly Property TimeString As String
            Get
                Return Time.ToString("g", CultureInfo.CurrentCulture)
            End Get
        End Property

        ''' <summary>True for a value with the same number and comment.</summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, AnnotatedDataValue)
            Return other IsNot Nothing AndAlso Value.Equals(other.Value) AndAlso Comment = other.Comment
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Value.GetHashCode() Xor Comment.GetHashCode()
        End Function

    End Class

    ''' <summary>
    ''' A set of measured values (of a rock's density, say) and their statistics. Its representative
    ''' value is the mean; the statistics are those of a sample (the variance divides by n - 1) and
    ''' are NaN when there are too few values for them.
    ''' </summary>
    Public Class AnnotatedDataSet
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Sub New()
            AddHandler DataValues.CollectionChanged, Sub(sender, e) RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DataValues)))
        End Sub

        Public ReadOnly Property DataValues As New ObservableCollection(Of AnnotatedDataValue)

        Public Property Description As String = String.Empty

        Public Function ListDataValues() As List(Of Double)
            Return DataValues.Select(Function(v) v.Value).ToList()
        End Function

        ''' <summary>The mean, or NaN with no values.</summary>
        Public ReadOnly Property RepresentativeValue As Double
            Get
                Return Mean
            End Get
        End Property

        ''' <summary>
        ''' Makes value the set's only value, when the set holds one value or none; a set of several
        ''' values is left as it is and False comes back.
        ''' </summary>
        Public Function TrySetValue(value As Double) As Boolean
            If DataValues.Count > 1 Then Return False
            If DataValues.Count = 1 Then
                If DataValues(0).Value.Equals(value) Then Return True
                DataValues(0) = New AnnotatedDataValue(value, DataValues(0).Comment)
            Else
                DataValues.Add(New AnnotatedDataValue(value, String.Empty))
            End If
            Return True
        End Function

        Public ReadOnly Property Mean As Double
            Get
                Return If(DataValues.Count = 0, Double.NaN, DataValues.Average(Function(v) v.Value))
            End Get
        End Property

        Public ReadOnly Property Min As Double
            Get
                Return If(DataValues.Count = 0, Double.NaN, DataValues.Min(Function(v) v.Value))
            End Get
        End Property

        Public ReadOnly Property Max As Double
            Get
                Return If(DataValues.Count = 0, Double.NaN, DataValues.Max(Function(v) v.Value))
            End Get
        End Property

        Public ReadOnly Property Range As Double
            Get
                Return Max - Min
            End Get
        End Property

        Public ReadOnly Property Variance As Double
            Get
                Dim n = DataValues.Count
                If n < 2 Then Return Double.NaN
                Dim m = Mean
                Return DataValues.Sum(Function(v) (v.Value - m) ^ 2) / (n - 1)
            End Get
        End Property

        Public ReadOnly Property SD As Double
            Get
                Return System.Math.Sqrt(Variance)
            End Get
        End Property

        Public ReadOnly Property CoefficientOfVariablity As Double
            Get
                Return SD / Mean
            End Get
        End Property

        Public ReadOnly Property MeanStandardError As Double
            Get
                Return SD / System.Math.Sqrt(DataValues.Count)
            End Get
        End Property

        ''' <summary>The sample skewness, n / ((n - 1)(n - 2)) times the sum of the cubed standard scores.</summary>
        Public ReadOnly Property Skewness As Double
            Get
                Dim n As Double = DataValues.Count
                If n < 3 Then Return Double.NaN
                Return n / ((n - 1) * (n - 2)) * StandardScorePowerSum(3)
            End Get
        End Property

        ''' <summary>The sample excess kurtosis (0 for a normal distribution).</summary>
        Public ReadOnly Property Kurtosis As Double
            Get
                Dim n As Double = DataValues.Count
                If n < 4 Then Return Double.NaN
                Return n * (n + 1) / ((n - 1) * (n - 2) * (n - 3)) * StandardScorePowerSum(4) -
                    3 * (n - 1) ^ 2 / ((n - 2) * (n - 3))
            End Get
        End Property

        Private Function StandardScorePowerSum(power As Integer) As Double
            Dim m = Mean, s = SD
            Return DataValues.Sum(Function(v) ((v.Value - m) / s) ^ power)
        End Function

        ''' <summary>True for a set with the same description and the same values in the same order.</summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, AnnotatedDataSet)
            Return other IsNot Nothing AndAlso Description = other.Description AndAlso DataValues.SequenceEqual(other.DataValues)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return If(Description, String.Empty).GetHashCode() Xor DataValues.Count
        End Function

    End Class

End Namespace
