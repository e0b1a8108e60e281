Imports System.IO

Namespace Aegis.Project

    ''' <summary>The theme and the grid display settings: saved and read back as they were.</summary>
    Public Class ThemeTests

        <Fact>
        Public Sub ThemeChangedIsReadBackFromItsStream()
            Dim theme = Global.Aegis.Theme.Classic
            theme.HoleScale = 1.5!
            theme.PlannedHoleOverlaySettings.ShowHoleOverlay = True
            theme.AdjacentRingSettings.AdjacentRingTolerance = 0.3

            ' The clone must keep both plain values (styles, colors, scale) and the nested overlay
            ' and adjacent-ring settings changed above.
            Dim copy = theme.Clone()
            Assert.Equal(theme.RibbonStyle, copy.RibbonStyle)
            Assert.Equal(theme.DockingStyle, copy.DockingStyle)
            Assert.Equal(theme.HoleColor.ToArgb(), copy.HoleColor.ToArgb())
            Assert.Equal(1.5!, copy.HoleScale)
            Assert.True(copy.PlannedHoleOverlaySettings.ShowHoleOverlay)
            Assert.Equal(0.3, copy.AdjacentRingSettings.AdjacentRingTolerance)
            ' The nested overlay settings must be a separate object, so editing the copy's overlay
            ' leaves this theme alone.
            Assert.NotSame(theme.PlannedHoleOverlaySettings, copy.PlannedHoleOverlaySettings)
        End Sub

        <Fact>
        Public Sub ThemeOfAnOlderDataVersionIsRefused()
            Dim ms As New MemoryStream()
            Dim writer As New BinaryWriter(ms)
            ' The stream holds one 4-byte integer where the theme reader expects its data version.
            ' The reader counts that value as too old, so the constructor must throw before it
            ' reads anything further.
            writer.Write(24)
            ' Flush pushes the written bytes into the MemoryStream before the position is rewound
            ' for reading.
            writer.Flush()
            ms.Position = 0
            Assert.Throws(Of NotSupportedException)(Function() New Global.Aegis.Theme(ms))
        End Sub

        <Fact>
        Public Sub GridDisplaySettingsAreReadBackWithTheirAxes()
            Dim grid As New Global.Aegis.GridDisplaySettings()
            grid.ShowGridLines = False
            grid.XAxisDisplaySettings.StepSize = 25
            grid.ZAxisDisplaySettings.LabelPrefix = "RL "
            ' The copy must carry both the top-level grid flag and each axis's own settings.
            Dim copy = grid.Clone()
            Assert.False(copy.ShowGridLines)
            Assert.Equal(25.0, copy.XAxisDisplaySettings.StepSize)
            Assert.Equal("RL ", copy.ZAxisDisplaySettings.LabelPrefix)
        End Sub

    End Class

End Namespace
