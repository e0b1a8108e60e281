Imports UUBase.Common.Math

Namespace StromaSuperGrid.Columns

    ''' <summary>
    ''' Column contract that exposes a settable Rounding instance.
    ''' </summary>
    Public Interface ISupergridColumnRounder

        Property RoundingProvider As Rounding


    End Interface

End Namespace
