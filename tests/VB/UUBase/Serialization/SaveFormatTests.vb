Imports System.Drawing.Drawing2D
Imports System.IO
Imports Newtonsoft.Json
Imports Svg
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.Serialization
Imports UUBase.Common.String

Namespace UUBase.SaveFormat

    Public Class SaveFormatTests

        ''' <summary>The settings a project writes its packages with: every value, each object's type named, the binder.</summary>
        Private Shared Function ProjectSettings() As JsonSerializerSettings
            Dim settings = JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues()
            ' Objects are rebuilt only from type names this binder accepts, which is what the
            ' refused-file test relies on.
            settings.SerializationBinder = New Global.UUBase.Serialization.SerializationBinder()
            ' Every object is written with its $type, so reading it back goes through the binder.
            settings.TypeNameHandling = TypeNameHandling.Objects
            Return settings
        End Function

        Private Shared Function HatchedStyle() As PolygonStyle
            ' The style sets a translucent fill, a hatch pattern and colour, a dashed wide line,
            ' and a bold label. Every one of these must survive both round trips.
            Dim hatch = FillStyle.ProcessHatchPattern(Color.Black, FillStyle.BitmapFromHatchStyle(HatchStyle.DiagonalCross))
            Return New PolygonStyle(New FillStyle(Color.FromArgb(100, Color.Red)) With {.HatchColor = Color.Navy, .HatchPattern = hatch},
                                    New LineStyle2(Color.FromArgb(200, 10, 20, 30), 2.5F, DashStyle.DashDot),
                                    New TextLabel("Stope 12", New TextStyle(Color.Green, New Font("Arial", 9.0F, FontStyle.Bold), Color.Empty)))
        End Function

        <Fact>
        Public Sub PolygonStyleReadsBackTheSameFromItsPackageAndFromItsBinaryForm()
            Dim style = HatchedStyle()

            ' The style goes to its package, then to JSON, then back to a package and a style.
            Dim json = JSONHelper.Serialize(Global.UUBase.Serialization.PolygonStyleDP.GetDataPackage(style), ProjectSettings())
            Dim fromJson = Global.UUBase.Serialization.PolygonStyleDP.LoadFromDataPackage(
                JSONHelper.Deserialize(Of Global.UUBase.Serialization.PolygonStyleDP)(json, ProjectSettings()))
            Assert.Equal(style, fromJson)
            ' A fill at alpha 100 still counts as filled after reading.
            Assert.True(fromJson.Fill.isFilled)

            Using stream As New MemoryStream()
                style.Write(stream, calmeZo.Aegis.Base.Version.MostRecent)
                ' The stream is rewound so that the constructor reads from the start.
                stream.Position = 0
                Assert.Equal(style, New PolygonStyle(stream))
            End Using
            ' Guards against equality being true for any pair of styles.
            Assert.NotEqual(style, PolygonStyle.Invisible)
        End Sub

        <Fact>
        Public Sub ExplosiveReadsBackTheSameFromItsPackage()
            Dim explosive = Global.UUBase.DefaultDatabase.DefaultDatabaseContent.Create("x").Explosives.Items.First()
            Dim json = JSONHelper.Serialize(Global.UUBase.Serialization.ExplosiveDP.GetDataPackage(explosive), ProjectSettings())
            Dim read = Global.UUBase.Serialization.ExplosiveDP.LoadFromDataPackage(
                JSONHelper.Deserialize(Of Global.UUBase.Serialization.ExplosiveDP)(json, ProjectSettings()))
            Assert.Equal(explosive, read)
            ' The GUID and BulkStrength are checked on their own, apart from overall equality.
            Assert.Equal(explosive.GUID, read.GUID)
            Assert.Equal(explosive.BulkStrength, read.BulkStrength)
        End Sub

        <Fact>
        Public Sub PrimingRulesReadBackFromTheirJsonAndAnEditIsSeen()
            Dim primer As New Global.UUBase.Common.Core.Primer("P", "Booster", 0.1, 0.04, 0.4)
            ' The second rule is relative, in percent, and has no primer.
            Dim rules As New Global.UUBase.Common.Core.PrimingRuleList(New List(Of Global.UUBase.Common.Core.PrimingRule) From {
                New Global.UUBase.Common.Core.PrimingRule() With {.Distance = 0.5, .Primer = primer},
                New Global.UUBase.Common.Core.PrimingRule() With {.Distance = 20, .Unit = Global.UUBase.Common.Math.Units.Percent.Unit.Percent,
                    .MeasurementType = Global.UUBase.Common.Core.PrimingRule.MeasurementTypes.Relative}})
            ' These are the plain default settings, without the binder and without type names.
            Dim json = JSONHelper.Serialize(Global.UUBase.Serialization.PrimingRuleListDP.GetDataPackage(rules), JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues())
            Dim read = Global.UUBase.Serialization.PrimingRuleListDP.LoadFromDataPackage(JSONHelper.Deserialize(Of Global.UUBase.Serialization.PrimingRuleListDP)(json))
            Assert.Equal(rules, read)
            ' The unit reads back as a Percent.Unit value, not a bare number.
            Assert.IsType(Of Global.UUBase.Common.Math.Units.Percent.Unit)(read.Rules(1).Unit)
            Assert.Equal(primer.GUID, read.Rules(0).Primer.GUID)

            ' The clone must not share the rule objects, or the edit below would show in the
            ' snapshot too.
            Dim snapshot = read.Clone()
            read.Rules(1).Distance = 25
            Assert.NotEqual(snapshot, read)
        End Sub

        <Fact>
        Public Sub FileThatDoesNotReadIsRefused()
            ' A package naming a type that the binder doesn't register is not rebuilt.
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".json")
            Try
                ' The $type names a framework type that the binder does not register, so
                ' deserializing throws JsonSerializationException.
                IO.File.WriteAllText(file, "{""$type"":""System.IO.FileInfo, mscorlib"",""OriginalPath"":""x""}")
                Assert.Throws(Of JsonSerializationException)(Function() JSONHelper.DeserializeFromFile(Of Object)(file, ProjectSettings()))
            Finally
                ' The temporary file is removed even when the assertion fails.
                IO.File.Delete(file)
            End Try

            ' A binary style of a format this program doesn't know.
            Using stream As New MemoryStream()
                Dim writer As New BinaryWriter(stream)
                ' The leading integer 99 is read as a format version that LineStyle2 does not
                ' support.
                writer.Write(99)
                stream.Position = 0
                Assert.Throws(Of calmeZo.Utilities.Serialization.Binary.VersionReadNotSupportedException)(Function() New LineStyle2(stream))
            End Using
        End Sub

        <Fact>
        Public Sub SymbolsLoadFromTheirFolderAndAreStampedInTheColourGiven()
            Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Try
                IO.File.WriteAllText(Path.Combine(folder, "square.svg"),
                    "<svg xmlns=""http://www.w3.org/2000/svg"" width=""10"" height=""10""><rect width=""10"" height=""10"" fill=""red""/></svg>")
                ' A truncated file sits beside the valid one. Loading skips it instead of
                ' throwing, so only one stamp is returned.
                IO.File.WriteAllText(Path.Combine(folder, "broken.svg"), "<svg")
                Dim stamps = Global.UUBase.SVG.SVGFactory.LoadSVGFilesFromFolder(folder, True)
                Assert.Single(stamps)

                Using canvas As New Bitmap(40, 40), g = Graphics.FromImage(canvas)
                    g.Clear(Color.White)
                    ' The stamp is drawn in the colour given: its centre pixel must be blue even
                    ' though the file fills red.
                    stamps(0).Draw(g, New PointF(10, 10), Color.Blue, 10)
                    Global.UUBase.SVG.SVGFactory.FromXmlString(New Svg.SvgDocument().GetXML()).Draw(g, New PointF(30, 30), Color.Green, 6)
                    Assert.Equal(Color.Blue.ToArgb(), canvas.GetPixel(10, 10).ToArgb())
                    Assert.Equal(Color.Green.ToArgb(), canvas.GetPixel(30, 30).ToArgb())
                    ' The pixel between the two stamps stays white, so each stamp stays within its
                    ' size.
                    Assert.Equal(Color.White.ToArgb(), canvas.GetPixel(20, 20).ToArgb())
                End Using
            Finally
                ' The recursive delete removes both SVG files with the folder.
                Directory.Delete(folder, True)
            End Try
        End Sub

    End Class

End Namespace
