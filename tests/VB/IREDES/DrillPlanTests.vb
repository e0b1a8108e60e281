Imports System.IO
Imports System.Text
Imports System.Xml.Linq
Imports IREDES.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Hash

Namespace IREDES

    ''' <summary>
    ''' Each test builds a ring of holes and exports it as an IREDES drill plan or quality report.
    ''' It then checks the XML for hole names, point positions, diameters, header matrices and CRC32
    ''' checksums.
    ''' </summary>
    Public Class DrillPlanTests

        ''' <summary>
        ''' Namespace of the plan's own elements. An Element(Ns + ...) lookup returns Nothing when
        ''' the written namespace differs, so later calls fail on Nothing.
        ''' </summary>
        Private Shared ReadOnly Ns As XNamespace = "IREDES"
        ''' <summary>
        ''' Namespace under which point coordinates are written as pos elements; Positions reads
        ''' them through it.
        ''' </summary>
        Private Shared ReadOnly Gml As XNamespace = "http://www.opengis.net/gml/3.2"

        ''' <summary>A vertical ring facing east, at x = 10, with the holes given.</summary>
        Private Shared Function EastFacingRing(ParamArray holes As Hole()) As Ring
            ' The origin lies on the ring plane, so along the normal the ring frame measures x −
            ' 10 for this ring.
            Dim origin As New Point3(10, 0, 0)
            Dim ring As New Ring("R7", New Plane3(origin, New Vector3(1, 0, 0)), origin) With {
                .TransformationType = Ring.Transformation.XYR
            }
            ' Holes given here go to the main hole list; slot holes and toeless holes are added by
            ' the caller afterwards.
            ring.Holes.AddRange(holes)
            Return ring
        End Function

        ''' <summary>Saves the document as the export screens do (UTF-8, no byte-order mark) and loads the file.</summary>
        Private Shared Function WrittenAndReadBack(doc As XDocument) As XDocument
            ' A GUID file name keeps test runs from sharing one temporary file.
            Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
            Try
                Using fs As New FileStream(path, FileMode.Create)
                    doc.Save(New StreamWriter(fs, New UTF8Encoding(False)))
                End Using
                ' Loading from disk makes the assertions see the file as written, not the
                ' in-memory tree that was saved.
                Return XDocument.Load(path)
            Finally
                ' Runs after the load, or after a failed save or load, so no temporary file is
                ' left behind.
                File.Delete(path)
            End Try
        End Function

        Private Shared Function Num(text As String) As Double
            ' Invariant culture so values such as 15.0004 parse with a dot separator on any
            ' machine culture.
            Return Double.Parse(text, Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Positions(point As XElement) As Double()
            ' One number per pos element; a pos holding several space-separated numbers would fail
            ' to parse here.
            Return point.Elements(Gml + "pos").Select(Function(p) Num(p.Value)).ToArray()
        End Function

        Private Shared Sub Near(expected As Point3, actual As Double())
            ' Coordinates are compared rounded to three decimals, so 15.0004 matches a written
            ' 15.000 and 10.1234 matches 10.123.
            Assert.Equal(3, actual.Length)
            Assert.Equal(expected.x, actual(0), 3)
            Assert.Equal(expected.y, actual(1), 3)
            Assert.Equal(expected.z, actual(2), 3)
        End Sub

        <Fact>
        Public Sub DrillPlanWithItsHolesIsWrittenAndReadBackTheSame()
            Dim holes = {New Hole(1, "H1", New Point3(10.1234, 2, 3), New Point3(10.5, 6.25, 15.0004), 0.089, False, Nothing),
                         New Hole(2, "H2", New Point3(10, -2, 3), New Point3(10.2, -7.5, 14), 0.089, False, Nothing),
                         New Hole(3, "H3", New Point3(10, 0, 4), New Point3(10, 0, 20), 0.102, False, Nothing)}
            Dim ring = EastFacingRing(holes)
            ' The slot hole is written after the ordinary holes, which is why the expected list
            ' below is holes then slot holes.
            ring.SlotHoles.Add(New Hole(4, "S1", New Point3(10, 1, 4), New Point3(10, 1, 19), 0.127, False, Nothing))
            ' A hole with no toe is left out, and out of the count.
            ring.Holes.Add(New Hole(5, "H5", New Point3(10, 3, 3), Nothing, 0.089, False, Nothing))

            ' False keeps the holes in their own coordinates; the later test shows True moving
            ' them to the drill frame.
            Dim doc = DRPlanFactory.GetDRPLan(DRPlanFactory.DRPPLanVersion.One, ring, False, New Drill("Maker", "Rig 2"), "test plan",
                                              IREDES_Base.CoordinateSystemConvention.RHS, True)
            Dim read = WrittenAndReadBack(doc)

            Assert.Equal("R7", read.Root.Element(Ns + "PlanID").Value)
            Assert.Equal("Maker", read.Root.Element(Ns + "Head").Element(Ns + "EquipInfo").Element(Ns + "EqpManufact").Value)
            Dim planHoles = read.Root.Element(Ns + "PlanHoles")
            ' Three holes plus one slot hole make 4; H5 has no toe and is not counted.
            Assert.Equal("4", planHoles.Element(Ns + "NumberOfHoles").Value)
            Dim written = planHoles.Elements(Ns + "Hole").ToList()
            ' Written holes are matched by index, so their order must be the main holes followed
            ' by the slot holes.
            Dim expected = holes.Concat(ring.SlotHoles).ToList()
            Assert.Equal(expected.Select(Function(h) h.Name), written.Select(Function(x) x.Element(Ns + "Name").Value))
            For i = 0 To expected.Count - 1
                Near(expected(i).Collar, Positions(written(i).Element(Ns + "StartPoint")))
                Near(expected(i).Toe, Positions(written(i).Element(Ns + "EndPoint")))
                Assert.Equal(expected(i).Diameter, Num(written(i).Element(Ns + "RequestedDia").Value), 3)
            Next

            ' The checksum covers the document as it stood with the CheckSum element empty.
            Dim checkSum = read.Root.Element(Ns + "Trailer").Element(Ns + "CheckSum")
            Dim stamped = checkSum.Value
            checkSum.Value = ""
            ' The stamp is kept, the element emptied, and CRC32 recomputed over the document text.
            ' X2 pads only to two hex digits, unlike the X8 of the quality report.
            Assert.Equal(CRC32.CalculateHash(read.ToString(SaveOptions.OmitDuplicateNamespaces)).ToString("X2"), stamped)
        End Sub

        <Fact>
        Public Sub HolesMovedToTheDrillFrameGetTheIdentityInTheHeader()
            ' XYR with normal (1,0,0) and origin (10,0,0): a point p maps to (p.y, p.z, p.x - 10).
            Dim ring = EastFacingRing(New Hole(1, "H1", New Point3(12, 3, 4), New Point3(11, 5, 16), 0.089, False, Nothing))

            ' True moves the holes into the drill frame; the coordinate convention is taken from
            ' the ring itself.
            Dim doc = DRPlanFactory.GetDRPLan(DRPlanFactory.DRPPLanVersion.One, ring, True, New Drill("Maker", "Rig 2"), "",
                                              ring.GetHandedness(), False)

            Dim hole = doc.Root.Element(Ns + "PlanHoles").Element(Ns + "Hole")
            ' Collar (12, 3, 4) maps to (3, 4, 12 − 10) = (3, 4, 2), and toe (11, 5, 16) maps to
            ' (5, 16, 1).
            Near(New Point3(3, 4, 2), Positions(hole.Element(Ns + "StartPoint")))
            Near(New Point3(5, 16, 1), Positions(hole.Element(Ns + "EndPoint")))
            ' M0 is read as rows of vector elements, each holding elt numbers. With the holes
            ' already moved, the matrix is expected to be the 4×4 identity.
            Dim m0 = doc.Root.Descendants(Ns + "M0").Single().Elements(Ns + "vector").Select(Function(v) v.Elements(Ns + "elt").Select(Function(e) Num(e.Value)).ToArray()).ToArray()
            For i = 0 To 3
                For j = 0 To 3
                    Assert.Equal(If(i = j, 1.0, 0.0), m0(i)(j))
                Next
            Next
            ' Without the flag the holes stay where they are and the ring's transform goes in the header.
            doc = DRPlanFactory.GetDRPLan(DRPlanFactory.DRPPLanVersion.One, ring, False, New Drill("Maker", "Rig 2"), "", ring.GetHandedness(), False)
            ' Collar is written unchanged, (12, 3, 4).
            Near(New Point3(12, 3, 4), Positions(doc.Root.Element(Ns + "PlanHoles").Element(Ns + "Hole").Element(Ns + "StartPoint")))
        End Sub

        <Fact>
        Public Sub FlatRingIsMovedToTheDrillFrame()
            ' A ring with a vertical normal: X = east, Y = up, Z = south, so p maps to (x, z - 5, -y).
            Dim origin As New Point3(0, 0, 5)
            ' Normal (0, 0, 1) gives a horizontal plane through z = 5.
            Dim ring As New Ring("F1", New Plane3(origin, New Vector3(0, 0, 1)), origin) With {
                .TransformationType = Ring.Transformation.XYR
            }
            ring.Holes.Add(New Hole(1, "H1", New Point3(2, 3, 5), New Point3(4, 7, 5), 0.089, False, Nothing))

            Dim doc = DRPlanFactory.GetDRPLan(DRPlanFactory.DRPPLanVersion.One, ring, True, New Drill("Maker", "Rig 2"), "",
                                              ring.GetHandedness(), False)

            Dim hole = doc.Root.Element(Ns + "PlanHoles").Element(Ns + "Hole")
            ' Collar (2, 3, 5) maps to (2, 5 − 5, −3) = (2, 0, −3), and toe (4, 7, 5) maps to (4,
            ' 0, −7).
            Near(New Point3(2, 0, -3), Positions(hole.Element(Ns + "StartPoint")))
            Near(New Point3(4, 0, -7), Positions(hole.Element(Ns + "EndPoint")))
        End Sub

        <Fact>
        Public Sub ZminusXRingIsLeftHanded()
            Dim ring = EastFacingRing()
            ' Only the transformation type changes from the XYR rings above, and that alone makes
            ' the result left-handed.
            ring.TransformationType = Ring.Transformation.ZminusX
            Assert.Equal(IREDES_Base.CoordinateSystemConvention.LHS, ring.GetHandedness())
        End Sub

        <Fact>
        Public Sub QualityReportHoldsTheHolesInTheRingFrameWithItsChecksum()
            Dim ring = EastFacingRing(New Hole(1, "H1", New Point3(12, 3, 4), New Point3(11, 5, 16), 0.089, False, Nothing),
                                      New Hole(2, "H2", New Point3(10, -3, 4), New Point3(10, -6, 15), 0.089, False, Nothing))

            ' Version 2.0 report with the flag set, so hole points are expected in the drill frame
            ' as in the plan test.
            Dim doc = Global.IREDES.Core.IREDES.DRPQual(DRPlanFactory.DRPPLanVersion.Version_2_Dot_0, ring, True, New Drill("Maker", "Rig 2"), "", ring.GetHandedness(), True)

            Dim main As XNamespace = "IREDES"
            ' Holes sit in a Hole element under the root, each inner Hole carrying HoleData with a
            ' Bottom point.
            Dim bottoms = doc.Root.Elements(main + "Hole").Elements(main + "Hole").Select(Function(h) h.Element(main + "HoleData").Element(main + "Bottom")).ToList()
            Assert.Equal(2, bottoms.Count)
            ' Bottom of H1 is its toe (11, 5, 16) mapped to (5, 16, 1); the Bottom children are
            ' read in order as three coordinates.
            Near(New Point3(5, 16, 1), bottoms(0).Elements().Select(Function(e) Num(e.Value)).ToArray())
            ' Found by local name so the check holds whatever namespace the integrity block is
            ' written in.
            Dim integrity = doc.Root.Elements().Single(Function(e) e.Name.LocalName = "IntegrityData")
            ' The export time is the document's own time.
            Assert.Equal(integrity.Elements().Single(Function(e) e.Name.LocalName = "DocTimestamp").Value, doc.Root.Element(main + "ExportTimestamp").Value)
            Dim value = integrity.Elements().Single(Function(e) e.Name.LocalName = "IntegrityValue")
            Dim stamped = value.Value
            value.Value = ""
            ' Same empty-and-rehash check as the plan, on the in-memory document with eight hex
            ' digits.
            Assert.Equal(CRC32.CalculateHash(doc.ToString(SaveOptions.OmitDuplicateNamespaces)).ToString("X8"), stamped)
        End Sub

    End Class

End Namespace
