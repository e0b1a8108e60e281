Partial Public Class PrimingPointsGridSettings

    ''' <summary>
    ''' Default column settings, which Load copies into (as ChargeGridSettings creates its own); the
    ''' column list starts empty, like the charge grid's.
    ''' </summary>
    Public Sub New()
        _PrimingPointPositionColumnSettings = New DecimalUnitColumnDisplaySettings()
        _ChargeIDColumnSettings = New BasicColumnDisplaySettings()
        _OrderIDColumnSettings = New BasicColumnDisplaySettings()
        _DetonatorColumnSettings = New BasicColumnDisplaySettings()
        _DetonatorIDColumnSettings = New BasicColumnDisplaySettings()
        _PrimerColumnSettings = New BasicColumnDisplaySettings()
        _PrimerIDColumnSettings = New BasicColumnDisplaySettings()
        _SlotColumnSettings = New BasicColumnDisplaySettings()
        _BlastColumnSettings = New BasicColumnDisplaySettings()
        _HoleIDColumnSettings = New BasicColumnDisplaySettings()
        _DelayColumnSettings = New BasicColumnDisplaySettings()
        _DelayNumberColumnSettings = New BasicColumnDisplaySettings()
        _ColumnSettings = New List(Of BasicColumnDisplaySettings)
    End Sub

End Class
