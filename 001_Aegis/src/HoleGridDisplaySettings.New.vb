Partial Public Class HoleGridDisplaySettings

    ''' <summary>
    ''' Default column settings, which Load copies into (both instances need every column in place); the
    ''' column list starts empty, like the charge grid's.
    ''' </summary>
    Public Sub New()
        ' Angle-like columns (apparent rotation, angle from horizontal, azimuth, rotation, tilt)
        ' and the rod count get decimal settings that carry no unit.
        _ApperentRotationColumnSettings = New DecimalColumnDisplaySettings()
        _AngleFromHorizontalSettings = New DecimalColumnDisplaySettings()
        ' Collar and toe offsets, the four spacings, diameter, length, horizontal pivot offset and
        ' explosive weight get decimal settings that carry a unit.
        _CollarOffsetColumnSettings = New DecimalUnitColumnDisplaySettings()
        ' Breakthrough, order number, status, comment, ID and the priming point and charge counts
        ' get only the basic settings.
        _BreakthroughColumnSettings = New BasicColumnDisplaySettings()
        _CollarSpacingNextColumnSettings = New DecimalUnitColumnDisplaySettings()
        _CollarSpacingPreviousColumnSettings = New DecimalUnitColumnDisplaySettings()
        _DiameterColumnSettings = New DecimalUnitColumnDisplaySettings()
        _HorizontalPivotOffsetColumnSettings = New DecimalUnitColumnDisplaySettings()
        _LengthColumnSettings = New DecimalUnitColumnDisplaySettings()
        _RodCountColumnSettings = New DecimalColumnDisplaySettings()
        _ToeOffsetColumnSettings = New DecimalUnitColumnDisplaySettings()
        _ToeSpacingNextColumnSettings = New DecimalUnitColumnDisplaySettings()
        _ToeSpacingPreviousColumnSettings = New DecimalUnitColumnDisplaySettings()
        _OrderNumberColumnSettings = New BasicColumnDisplaySettings()
        _AzimuthColumnSettings = New DecimalColumnDisplaySettings()
        _RotationColumnSettings = New DecimalColumnDisplaySettings()
        _TiltColumnSettings = New DecimalColumnDisplaySettings()
        _StatusColumnSettings = New BasicColumnDisplaySettings()
        _CommentColumnSettings = New BasicColumnDisplaySettings()
        _IDColumnSettings = New BasicColumnDisplaySettings()
        _PrimingPointCountColumnSettings = New BasicColumnDisplaySettings()
        _ChargeCountColumnSettings = New BasicColumnDisplaySettings()
        _ExplosiveWeightColumnSettings = New DecimalUnitColumnDisplaySettings()
        ' None of the column fields set above is put into this list here, so code that walks this
        ' list right after construction finds no columns.
        lcsColumnSettings = New List(Of BasicColumnDisplaySettings)
    End Sub

End Class
