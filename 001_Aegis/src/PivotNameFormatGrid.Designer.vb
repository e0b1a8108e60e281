Partial Class PivotNameFormatGrid
    Inherits SettingsGrid

End Class
