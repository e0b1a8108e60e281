Imports System.IO
Imports System.Drawing.Drawing2D
Imports UUBase.Common.ObjectStyles

Namespace Aegis.Project

    ''' <summary>The settings classes of the project model: their defaults, copies and saved form.</summary>
    Public Class SettingsTests

        ''' <summary>
        ''' Writes through the given action into a new MemoryStream and rewinds it to position 0, so
        ''' a reading constructor starts at the first written byte rather than at the end. The
        ''' caller gets the open stream and nothing here disposes it.
        ''' </summary>
        Private Shared Function RoundTrip(write As Action(Of Stream)) As MemoryStream
            Dim ms As New MemoryStream()
            write(ms)
            ms.Position = 0
            Return ms
        End Function

        <Fact>
        Public Sub ModelTuningCoefficientsChangedAreReadBackFromTheirStream()
            Dim coefficients As New Global.Aegis.ModelTuningCoefficents()
            ' The defaults are checked before any change, so the values read back later are known
            ' to come from the setters and not from construction.
            Assert.Equal(1.0, coefficients.ScalingBeta)
            Assert.Equal(2.5, coefficients.DamageAlpha)

            Dim changed As New List(Of String)
            ' The handler records each raised property name in order, so the list shows both which
            ' setters raised the event and in what sequence.
            AddHandler coefficients.PropertyChanged, Sub(s, e) changed.Add(e.PropertyName)
            coefficients.HeelanA = 2.25
            coefficients.DamageBeta = 0.75
            ' Comparing the whole sequence also proves that each setter raised the event exactly
            ' once and that nothing else raised it.
            Assert.Equal({"HeelanA", "DamageBeta"}, changed)

            Dim copy As New Global.Aegis.ModelTuningCoefficents(RoundTrip(Sub(s) coefficients.writeToStream(s)))
            Assert.Equal(2.25, copy.HeelanA)
            Assert.Equal(0.75, copy.DamageBeta)
            ' HeelanN is never set here, so this checks that an untouched value survives the round
            ' trip alongside the two changed ones.
            Assert.Equal(3.0, copy.HeelanN)
        End Sub

        <Fact>
        Public Sub PlannedHoleOverlayIsSavedAndCopiedWithItsOwnStyle()
            Dim overlay As New Global.Aegis.HoleOverlaySettings()
            Assert.False(overlay.ShowHoleOverlay)
            overlay.ShowHoleOverlay = True
            overlay.OverlayLineStyle = New LineStyle2(Color.Orange, 3.0!, DashStyle.DashDot)

            ' Write takes the data version to write, and the reading constructor is given that
            ' same layout.
            Dim read As New Global.Aegis.HoleOverlaySettings(RoundTrip(Sub(s) overlay.Write(s, Global.calmeZo.Aegis.Base.Version.MostRecent)))
            Assert.True(read.ShowHoleOverlay)
            ' Colors are compared through ToArgb because Color equality also compares a color's
            ' name, so a color rebuilt from stored ARGB bytes would not equal Color.Orange.
            Assert.Equal(Color.Orange.ToArgb(), read.OverlayLineStyle.Color.ToArgb())
            Assert.Equal(3.0!, read.OverlayLineStyle.Thickness)
            Assert.Equal(DashStyle.DashDot, read.OverlayLineStyle.DashStyle)

            Dim copy = overlay.Clone()
            ' The clone must own a separate line style object. Otherwise an edit to the copy would
            ' show in the original.
            Assert.NotSame(overlay.OverlayLineStyle, copy.OverlayLineStyle)
            Dim raised As New List(Of String)
            AddHandler copy.PropertyChanged, Sub(s, e) raised.Add(e.PropertyName)
            ' A nested change on the copy's style must leave the original at 3.0 and must be
            ' raised on the copy as a change of the whole style property.
            copy.OverlayLineStyle.Thickness = 5.0!
            Assert.Equal(3.0!, overlay.OverlayLineStyle.Thickness)
            Assert.Contains(Global.Aegis.HoleOverlaySettings.PI_OVERLAY_LINE_STYLE, raised)
        End Sub

        <Fact>
        Public Sub AdjacentRingsReportItemSettingsKeepTheirRingNameAndLabelsWhenCopied()
            Dim settings As New Global.Aegis.AdjacentRingsReportItemDisplaySettings()
            ' The defaults the designers give the adjacent rings.
            Assert.False(settings.ShowAdjacentRings)
            ' The default tolerance is 0.1. The copy below must carry the changed value 0.5
            ' instead.
            Assert.Equal(0.1, settings.AdjacentRingTolerance)
            Assert.Equal(Color.LightGray.ToArgb(), settings.AdjacentRingsHoleStyle.Color.ToArgb())
            Assert.False(settings.ShowAdjacentRingId)

            settings.ShowAdjacentRings = True
            settings.AdjacentRingTolerance = 0.5
            settings.ShowAdjacentRingId = True
            settings.PositionAdjacentRingId = Global.Aegis.AdjacentRingsReportItemDisplaySettings.RingIdPosition.Center
            settings.ShowAdjacentReferenceLine = True

            Dim copy = settings.Clone()
            Assert.True(copy.ShowAdjacentRings)
            Assert.Equal(0.5, copy.AdjacentRingTolerance)
            Assert.True(copy.ShowAdjacentRingId)
            Assert.Equal(Global.Aegis.AdjacentRingsReportItemDisplaySettings.RingIdPosition.Center, copy.PositionAdjacentRingId)
            Assert.True(copy.ShowAdjacentReferenceLine)
            ' The label style is a reference object, so the clone must hold its own instance and
            ' not just the same values.
            Assert.NotSame(settings.AdjacentRingHoleLabelStyle, copy.AdjacentRingHoleLabelStyle)
        End Sub

        <Fact>
        Public Sub AdjacentRingsSettingsAreReadBackFromTheirBinaryLayout()
            Dim settings As New Global.Aegis.AdjacentRingsReportItemDisplaySettings() With {
                .ShowAdjacentRings = True, .AdjacentRingTolerance = 0.25, .ShowAdjacentRingHoleLabels = True}
            ' Only three values were set; the rest are read back as they fall in the written
            ' layout.
            Dim read As New Global.Aegis.AdjacentRingsReportItemDisplaySettings(
                RoundTrip(Sub(s) settings.Write(s, Global.calmeZo.Aegis.Base.Version.MostRecent)))
            Assert.True(read.ShowAdjacentRings)
            Assert.Equal(0.25, read.AdjacentRingTolerance)
            Assert.True(read.ShowAdjacentRingHoleLabels)
            ' The layout keeps the ring name's place as "not displayed".
            Assert.False(read.ShowAdjacentRingId)
        End Sub

        ''' <summary>
        ''' A ring view's settings copied with a point rule and a wireframe rule: the copy holds its own rules, criteria
        ''' and styles alike.
        ''' </summary>
        <Fact>
        Public Sub RingViewSettingsAreCopiedWithTheirPointAndWireframeRules()
            Dim settings = Global.Aegis.RingViewItemDisplaySettings.DefaultValue()
            ' The rule starts from a preset solid black point style and is then given a name
            ' criterion, so the copy must keep both the style and the criterion.
            Dim rule = Global.Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle.OverridenSolidBlackPoint()
            rule.Criteria = "[Name] = 'P1'"
            settings.AnnotatedPointDisplaySettings.ConditionalStyles.Add(rule)
            Dim voids As New Global.Aegis.WireframeConditionalStyle(Global.Aegis.AegisMesh.MeshType.Void, Color.Blue, DashStyle.Solid, True)
            settings.WireframeRenderSettings.ConditionalStyles.Add(voids)

            Dim copy = settings.Clone()
            Dim copied = copy.AnnotatedPointDisplaySettings.ConditionalStyles.Single()
            Assert.NotSame(rule.Style, copied.Style)
            ' The copied rule counts as equal by value even though its style is a separate
            ' instance.
            Assert.Equal(rule, copied)
            Dim copiedVoids = copy.WireframeRenderSettings.ConditionalStyles.Single()
            Assert.NotSame(voids.SliceStyle, copiedVoids.SliceStyle)
            Assert.Equal(voids.Criteria, copiedVoids.Criteria)
            ' The Blue passed to the wireframe rule's constructor ends up as the outline color of
            ' its overridden polygon style, and the copy keeps it.
            Assert.Equal(Color.Blue.ToArgb(), copiedVoids.SliceStyle.OverriddenPolygonStyle.OutlineColor.ToArgb())
        End Sub

        <Fact>
        Public Sub PivotPointSettingsStartWithNoNameFormatsAndLoadAnother()
            Dim shown As New Global.Aegis.RingViewPivotPointDisplaySettings(True)
            Assert.True(shown.ShowPivotPoints)
            Assert.Empty(shown.NameTextFormats)
            Assert.NotNull(shown.HoleCollarPivotLineStyle)

            Dim hidden As New Global.Aegis.RingViewPivotPointDisplaySettings()
            ' Load takes the values of the shown settings, so the instance built without arguments
            ' ends up with pivot points shown.
            hidden.Load(shown)
            Assert.True(hidden.ShowPivotPoints)
        End Sub

    End Class

End Namespace
