Public Class BulkOpSplitCharge
    Implements IBulkParameter

    Private _gs As GlobalSettings

    ''' <summary>The distances from the collars and the stemming length, in the project's units.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        InitializeComponent()
        _gs = globalSettings
        DistanceFromCollarTextbox.Units = New UUBase.Common.Math.Units.LengthConverter(1)
        DistanceFromCollarTextbox.DisplayBaseUnits = globalSettings.ActiveProject.Metric
        StemmingLengthTextbox.Units = New UUBase.Common.Math.Units.LengthConverter(1)
        StemmingLengthTextbox.DisplayBaseUnits = globalSettings.ActiveProject.Metric
    End Sub

    ''' <summary>
    ''' Writes both inputs as text into the global string map under the SplitCharge keys, with the
    ''' distances joined by ";", as the hole layout's split charge reads them back.
    ''' </summary>
    Public Sub SaveParameter() Implements IBulkParameter.SaveParameter
        _gs.StringMap(SplitCharge.DISTANCE_FROM_COLLAR_KEY) = String.Join(";", DistanceFromCollars.Select(Function(x) x.ToString))
        _gs.StringMap(SplitCharge.STEMMING_LENGTH_COLLAR_KEY) = StemmingLengthTextbox.Value.ToString()
    End Sub

    Public ReadOnly Property DistanceFromCollars As List(Of Double)
        Get
            Return DistanceFromCollarTextbox.Values
        End Get
    End Property

    Public ReadOnly Property StemmingLength As Double
        Get
            Return StemmingLengthTextbox.Value
        End Get
    End Property
End Class
