Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Namespace UUBase.Math

    Public Class UnitsAndRoundingTests

        <Fact>
        Public Sub ConvertersGoFromBaseToTargetAndBack()
            Dim c As New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
            ' 3.048 m is 10 ft, and ConvertToBase undoes ConvertFromBase.
            Assert.Equal(10.0, c.ConvertFromBase(3.048), 9)
            Assert.Equal(3.048, c.ConvertToBase(10), 9)
            Assert.Equal("m", c.BaseUnit) : Assert.Equal("ft", c.TargetUnit)
            ' Changing TargetIndex changes the target unit: the same 3.048 m is 120 in.
            c.TargetIndex = LengthConverter.IDX_inch
            Assert.Equal(120.0, c.ConvertFromBase(3.048), 9)
            Assert.Equal(LengthConverter.IDX_m, New LengthConverter(1).TargetIndex)
            ' An index outside the table throws rather than being clamped.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() c.TargetIndex = 99)
        End Sub

        <Fact>
        Public Sub QuantitiesWithOffsetsAndAliases()
            ' Temperature needs an offset as well as a scale: 100 °C gives 212 °F.
            Assert.Equal(212.0, Temperature.Convert(100, Temperature.Unit.degC, Temperature.Unit.degF), 9)
            Assert.Equal(2.2046226218, Weight.Convert(1, Weight.Unit.kg, Weight.Unit.lbs), 9)
            ' METERS is an alias with the same value as Meter.
            Assert.Equal(Length.Unit.Meter, Length.Unit.METERS)
            ' 62.42796 lb/ft³ is 1 g/cc to five places.
            Assert.Equal(1.0, Density.Convert(62.42796, Density.Unit.lb_per_cu_ft, Density.Unit.g_cc), 5)
            ' The default angle converter goes from base radians to degrees: π gives 180.
            Assert.Equal(180.0, New AngleConventionConverter().ConvertFromBase(System.Math.PI), 9)
        End Sub

        <Fact>
        Public Sub ConverterSurvivesTheStream()
            Dim c As New PressureConverter(Pressure.Unit.MPa, Pressure.Unit.psi)
            Using ms As New IO.MemoryStream()
                c.WriteToStream(ms, calmeZo.Aegis.Base.Version.MostRecent)
                ms.Position = 0
                ' The reader rebuilds the concrete converter type, not just a UnitConverter.
                Dim back = UnitConverter.ReadUnitConverterFromStream(ms)
                Assert.IsType(Of PressureConverter)(back)
                Assert.Equal(c.ConvertFromBase(1), back.ConvertFromBase(1), 9)
            End Using
        End Sub

        <Fact>
        Public Sub RoundingOptions()
            ' Nearest snaps to the step: 1.26 lies closer to 1.25 than to 1.30.
            Assert.Equal(1.25, New Rounding(Rounding.RoundingOptions.Nearest, 0.05).Round(1.26), 9)
            Assert.Equal(1.3, New Rounding(Rounding.RoundingOptions.Up, 0.1).Round(1.21), 9)
            Assert.Equal(1.2, New Rounding(Rounding.RoundingOptions.Floor, 0.1).Round(1.29), 9)
            Assert.Equal(1.234, New Rounding(Rounding.RoundingOptions.None, 0.1).Round(1.234), 9)
            ' Auto keeps small values visible: with a step of 0.01, 0.001234 becomes 0.0012, not
            ' 0.
            Assert.Equal(0.0012, New Rounding(Rounding.RoundingOptions.Auto, 0.01).Round(0.001234), 9)
            ' Expected strings are built with the current culture, so the test holds under any
            ' decimal separator. Here Rounding keeps the trailing zero.
            Assert.Equal((1.5).ToString("F2"), New Rounding(Rounding.RoundingOptions.Nearest, 0.01).RoundToString(1.5))
            ' With False this subclass drops trailing zeros, so 1.5 is written without them.
            Assert.Equal((1.5).ToString("0.##"), New RoundingWithTrailingZeros(Rounding.RoundingOptions.Nearest, 0.01, False).RoundToString(1.5))
            Assert.Equal(2, Rounding.GetRoundingToNearestHundreth().Digits)
        End Sub

        <Fact>
        Public Sub FormattingWithUnits()
            Dim c As New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
            ' 3.048 m is converted to 10 ft, written with two decimals, and a space and the target
            ' unit are added.
            Assert.Equal((10.0).ToString("0.00") & " ft", (3.048).FormatDecimal(c, False, 2, True))
            ' The second argument True keeps the base unit, so 3.048 m rounds to 3.05 m. The
            ' separator character given goes between the number and the unit.
            Assert.Equal((3.05).ToString("0.0#") & "|m", (3.048).FormatDecimal(c, True, 2, False, True, "|"c))
            ' NaN writes no number, only the separator and the unit.
            Assert.Equal(" ft", Double.NaN.FormatDecimal(c, False, True, " "c, True))
            ' The difference of 1e-7 is inside the 1e-6 tolerance.
            Assert.True((1.0).EffectivelyEquals(1.0000001, 0.000001))
            Assert.True(Double.NaN.isNanOrZero())
        End Sub

        <Fact>
        Public Sub GridValueTypedInItsDisplayUnitIsKeptInTheBaseUnit()
            Dim value As New DoubleWithUnit(New LengthConverter(Length.Unit.Meter, Length.Unit.Foot), LengthConverter.IDX_inch)
            ' With the display index set to inch, 12 typed in is stored as 0.3048 m.
            value.DisplayValue = 12
            Assert.Equal(0.3048, value.BaseValue, 9)
            value.BaseValue = 1
            ' Setting the base value back-converts it for display: 1 m is 1 / 0.0254 ≈ 39.37 in.
            Assert.Equal(1 / 0.0254, value.DisplayValue, 9)
        End Sub

        <Fact>
        Public Sub CostCopiedAsTextPastesBackAndSurvivesTheStream()
            Dim price As New CostUnitValue(12.5, Cost.unit.per_kg)
            ' ToString and CType from a string round-trip the value together with its unit.
            Assert.Equal(price, CType(price.ToString(), CostUnitValue))
            Assert.Equal(Cost.unit.per_short_ton, Cost.ParseString(Cost.getName(Cost.unit.per_short_ton)))
            ' An unknown unit fails differently on each path: the cast throws
            ' InvalidCastException, while ParseString throws FormatException.
            Assert.Throws(Of InvalidCastException)(Function() CType("12.5 per parsec", CostUnitValue))
            Assert.Throws(Of FormatException)(Function() Cost.ParseString("per parsec"))

            Using ms As New IO.MemoryStream()
                price.Write(ms, calmeZo.Aegis.Base.Version.MostRecent)
                ms.Position = 0
                Assert.Equal(price, New CostUnitValue(ms))
            End Using
        End Sub

    End Class

End Namespace
