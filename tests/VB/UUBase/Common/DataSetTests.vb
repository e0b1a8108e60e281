Imports UUBase.Common.DataStructures

Namespace UUBase.Common

    ''' <summary>
    ''' Checks the statistics of an AnnotatedDataSet and how it takes a single value.
    ''' </summary>
    Public Class DataSetTests

        <Fact>
        Public Sub DataSetGivesTheSampleStatisticsOfItsValues()
            Dim data As New AnnotatedDataSet()
            For Each value In {2.0, 4, 4, 4, 5, 5, 7, 9}
                data.DataValues.Add(New AnnotatedDataValue(value, String.Empty))
            Next

            Assert.Equal(5.0, data.RepresentativeValue)
            Assert.Equal(32.0 / 7, data.Variance, 10)
            Assert.Equal(0.818487553, data.Skewness, 8)
            Assert.Equal(0.940625, data.Kurtosis, 8)
            Assert.Equal(7.0, data.Range)
            Assert.Equal(data.SD / System.Math.Sqrt(8), data.MeanStandardError, 12)
            Assert.False(data.TrySetValue(3))
            Assert.True(Double.IsNaN(New AnnotatedDataSet().RepresentativeValue))
        End Sub

        <Fact>
        Public Sub SingleValueDataSetTakesANewValue()
            Dim data As New AnnotatedDataSet()
            Dim changes = 0
            AddHandler data.PropertyChanged, Sub(sender, e) changes += 1
            Assert.True(data.TrySetValue(2.5))
            Assert.True(data.TrySetValue(2.7))
            Assert.Equal(2.7, data.RepresentativeValue)
            Assert.Equal(1, data.DataValues.Count)
            Assert.Equal(2, changes)
            Assert.True(Double.IsNaN(data.Skewness))
        End Sub

    End Class

End Namespace
