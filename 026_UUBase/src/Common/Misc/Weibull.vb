Namespace Common.Distributions

    ''' <summary>
    ''' The fragment size distribution of a blast (Rosin-Rammler, as in the Kuz-Ram model): the
    ''' fraction passing size x is 1 - exp(-ln 2 (x / xM) ^ N), xM being the mean (median)
    ''' fragment size and N the uniformity index.
    ''' </summary>
    Public Class Weibull

        Public Sub New(xM As Double, n As Double)
            Me.xM = xM
            Me.N = n
        End Sub

        Public ReadOnly Property xM As Double
        Public ReadOnly Property N As Double

        ''' <summary>The fraction of the fragments smaller than size.</summary>
        Public Function FractionPassing(size As Double) As Double
            If size <= 0 Then Return 0
            Return 1 - System.Math.Exp(-System.Math.Log(2) * System.Math.Pow(size / xM, N))
        End Function

    End Class

    ''' <summary>
    ''' The fragment sizes of a blast that breaks two materials (ore and host rock): the two
    ''' distributions mixed in proportion to the volumes broken of each.
    ''' </summary>
    Public Class DoubleWeibull

        Private ReadOnly First As Weibull
        Private ReadOnly Second As Weibull
        Private ReadOnly FirstVolume As Double
        Private ReadOnly SecondVolume As Double

        Public Sub New(xM1 As Double, n1 As Double, volume1 As Double, xM2 As Double, n2 As Double, volume2 As Double)
            First = New Weibull(xM1, n1)
            Second = New Weibull(xM2, n2)
            FirstVolume = volume1
            SecondVolume = volume2
        End Sub

        ''' <summary>The fraction of all fragments smaller than size; NaN when no volume is broken.</summary>
        Public Function FractionPassing(size As Double) As Double
            Dim total = FirstVolume + SecondVolume
            If total <= 0 Then Return Double.NaN
            Return (First.FractionPassing(size) * FirstVolume + Second.FractionPassing(size) * SecondVolume) / total
        End Function

    End Class

End Namespace
