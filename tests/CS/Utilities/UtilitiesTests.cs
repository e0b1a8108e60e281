/*
 * Tests the binary reader and writer extensions and the version check, the double comparison,
 * range and parsing helpers, color palettes and color utilities, and LogManager writing through a
 * Serilog file sink configured from JSON.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using calmeZo.Utilities.Colors;
using calmeZo.Utilities.Extensions;
using calmeZo.Utilities.Logging;
using calmeZo.Utilities.Serialization.Binary;
using calmeZo.Utilities.Strings;
using Microsoft.Extensions.Configuration;
using Xunit;

namespace Tests.Utilities
{
    public class BinarySerializationTests
    {
        [Fact]
        public void ValuesWrittenByTheWriterExtensionsReadBackEqual()
        {
            var date = new DateTime(2024, 1, 2, 15, 30, 45, DateTimeKind.Local);
            var stream = new MemoryStream();
            var writer = new BinaryWriter(stream);
            writer.Write(Color.FromArgb(10, 20, 30, 40));
            writer.Write(new PointF(1.5f, -2.5f));
            // A null font is written and reads back as null; the values are read back in the order
            // in which they were written.
            writer.Write((Font)null);
            writer.Write(date);
            writer.Write(new Padding(1, 2, 3, 4));
            writer.Flush();
            // The stream is rewound so reading starts at the first value written.
            stream.Position = 0;

            var reader = new BinaryReader(stream);
            Assert.Equal(Color.FromArgb(10, 20, 30, 40), reader.ReadColor());
            Assert.Equal(new PointF(1.5f, -2.5f), reader.ReadPointF());
            Assert.Null(reader.ReadFont());
            Assert.Equal(date, reader.ReadDate());
            Assert.Equal(new Padding(1, 2, 3, 4), reader.ReadPadding());
        }

        [Theory]
        [InlineData(0)]
        [InlineData(4)]
        public void CheckVersionRejectsVersionsItCannotRead(int versionRead)
        {
            // Reading version 3 against current version 3 passes; 0 and 4 throw, carrying the
            // version read as text and the object name.
            VersionHelpers.CheckVersion(3, 3, "Project");
            var ex = Assert.Throws<VersionReadNotSupportedException>(() => VersionHelpers.CheckVersion(3, versionRead, "Project"));
            Assert.Equal(versionRead.ToString(), ex.VersionRead);
            Assert.Equal("Project", ex.ObjectName);
        }
    }

    public class DoubleExtensionsTests
    {
        [Theory]
        [InlineData(1.0, 1.000001, 0.00001, true)]
        [InlineData(1.0, 1.0001, 0.00001, false)]
        [InlineData(double.NaN, double.NaN, 0.00001, true)]
        [InlineData(double.NaN, 1.0, 0.00001, false)]
        [InlineData(double.PositiveInfinity, double.PositiveInfinity, 0.00001, true)]
        [InlineData(double.NegativeInfinity, double.PositiveInfinity, 0.00001, false)]
        [InlineData(1.0, 1.0, 0.0, false)]
        public void EffectivelyEqualsComparesWithinThePrecision(double a, double b, double precision, bool expected)
        {
            // The cases fix the rules. A difference of 0.000001 is within 0.00001, while 0.0001 is
            // not. NaN equals only NaN, and infinities equal only those of the same sign. A
            // precision of 0 makes even 1.0 and 1.0 unequal.
            Assert.Equal(expected, a.EffectivelyEquals(b, precision));
        }

        [Fact]
        public void RangeBoundariesCountAsInsideAndNotOutside()
        {
            // The bounds can come in either order. A value on a bound counts as both inside and
            // outside, and NaN is not inside.
            Assert.True(2.0.InsideRange(5.0, 2.0));
            Assert.True(2.0.OutsideRange(5.0, 2.0));
            Assert.False(3.0.OutsideRange(2.0, 5.0));
            Assert.False(double.NaN.InsideRange(2.0, 5.0));
        }

        [Fact]
        public void InvariantParseReadsADotDecimalUnderACommaCulture()
        {
            var culture = System.Threading.Thread.CurrentThread.CurrentCulture;
            // German culture uses a comma as the decimal separator, yet "2.5" still parses to 2.5.
            // The thread's culture is restored afterwards so later tests are unaffected.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
            try
            {
                double value = 0;
                Assert.True("2.5".TryInvariantCultureDoubleParse(ref value));
                Assert.Equal(2.5, value);
            }
            finally
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = culture;
            }
        }
    }

    public class ColorTests
    {
        /// <summary>
        /// A palette with only indices 1, 2 and 7, filled in through the InitializeColorPalette
        /// override.
        /// </summary>
        private class ThreeColorPalette : ColorPaletteMap
        {
            protected override void InitializeColorPalette()
            {
                ColorMap = new Dictionary<int, Color> { { 1, Color.Red }, { 2, Color.Lime }, { 7, Color.Black } };
            }
        }

        [Fact]
        public void PaletteGivesTheNearestIndexAndEmptyForAnUnknownOne()
        {
            var palette = new ThreeColorPalette();
            // (200, 30, 30) is nearest to red, index 1, and (20, 20, 20) is nearest to black,
            // index 7. Index 3 is not in the map and gives Color.Empty.
            Assert.Equal(1, palette.GetNearestIndex(Color.FromArgb(200, 30, 30)));
            Assert.Equal(7, palette.GetNearestIndex(Color.FromArgb(20, 20, 20)));
            Assert.Equal(Color.Lime, palette.GetColor(2));
            Assert.True(palette.GetColor(3).IsEmpty);
        }

        [Fact]
        public void InterpolationRunsFromEndColorAtZeroToStartColorAtOne()
        {
            // A factor of 1 gives the start color, red, and -3 gives the end color, blue.
            Assert.True(ColorUtilities.Equals(Color.Red, ColorUtilities.LinearColorInterpolation(1, Color.Red, Color.Blue)));
            Assert.True(ColorUtilities.Equals(Color.Blue, ColorUtilities.LinearColorInterpolation(-3, Color.Red, Color.Blue)));
        }

        [Fact]
        public void EqualsComparesArgbOnlyAndColorFromDataReadsKnownNames()
        {
            // Color.Equals also tells a named color from an ARGB one with the same channels, which
            // ColorUtilities.Equals does not.
            Assert.True(ColorUtilities.Equals(Color.Red, Color.FromArgb(255, 0, 0)));
            Assert.False(Color.Red.Equals(Color.FromArgb(255, 0, 0)));
            // ColorFromData reads the Color[...] form, here with a lowercase color name, and gives
            // null for a bare name.
            Assert.Equal(Color.Red, ColorUtilities.ColorFromData("Color[\"red\"]"));
            Assert.Null(ColorUtilities.ColorFromData("Red"));
        }

        [Fact]
        public void ColorFromDataReadsNumericChannelsWithAnOptionalAlpha()
        {
            // Numbers are read as red, green, blue and then alpha, so 245, 240, 210, 140 gives
            // alpha 140; with three numbers, alpha is 255. ToArgb compares channels only.
            Assert.Equal(Color.FromArgb(140, 245, 240, 210).ToArgb(), ColorUtilities.ColorFromData("Color[245, 240, 210, 140]").Value.ToArgb());
            Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb(), ColorUtilities.ColorFromData("Color[10,20,30]").Value.ToArgb());
        }
    }

    public class LogManagerTests
    {
        [Fact]
        public void LoggerFromTheConfigurationWritesToItsFile()
        {
            // A new folder under the temp path holds the config and the log file.
            var folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            var logFile = Path.Combine(folder, "aegis.log");
            // The JSON config sends Debug and above to the log file with a template of source
            // context, colon and message. Backslashes in the path are doubled for JSON.
            File.WriteAllText(Path.Combine(folder, "appsettings.json"),
                "{ \"Serilog\": { \"Using\": [ \"Serilog.Sinks.File\" ], \"MinimumLevel\": \"Debug\", \"WriteTo\": [ { \"Name\": \"File\", " +
                "\"Args\": { \"path\": \"" + logFile.Replace("\\", "\\\\") + "\", \"outputTemplate\": \"{SourceContext}: {Message}{NewLine}\" } } ] } }");

            LogManager.Configuration = new ConfigurationBuilder().SetBasePath(folder).AddJsonFile("appsettings.json").Build();
            LogManager.DefaultContext = "MainForm";
            // A logger for this class takes its full type name as its source context, and the
            // string property is written in quotes.
            LogManager.GetLogger<LogManagerTests>().Debug("ring {Ring} saved", "R1");
            // The default-context logger writes under the name set in DefaultContext.
            LogManager.GetDefaultContextLogger().Information("started");
            // The configuration is cleared once both lines are logged.
            LogManager.Configuration = null;

            // Other tests may log through the same shared logger meanwhile: only these two lines are ours.
            var lines = File.ReadAllLines(logFile).Where(l => l.StartsWith("Tests.") || l.StartsWith("MainForm:"));
            Assert.Equal(new[] { "Tests.Utilities.LogManagerTests: ring \"R1\" saved", "MainForm: started" }, lines);
            Directory.Delete(folder, true);
        }
    }
}
