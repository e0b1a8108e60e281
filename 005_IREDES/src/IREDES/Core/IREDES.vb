' Builds a drill plan quality report as an XML document in the IREDES namespace for one ring of
' holes. DRPQual is the entry point. It reads the drill's manufacturer and name, adds the ring's
' holes to a copy of the ring after transforming them by the ring transform, picks either the
' identity or the ring transform as the matrix to publish, and chooses a coordinate-system
' description. For the DRP1_V04 version it hands all of this to drp1_v04_document, which builds
' the element tree, computes a CRC32 over the serialized text and writes it back into the
' integrity element. No state is kept between calls, so each call returns a fresh document.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math
Imports System.Globalization
Imports UUBase.Common.Math.Hash

Namespace IREDES.Core


''' <summary>
''' Holds only shared members; the private constructor stops callers from creating instances.
''' </summary>
Public NotInheritable Class IREDES
    Private Sub New()
    End Sub

    ' The names, namespaces and fixed values of the quality report document.
    Private Const DateDateTimeEncoding As String = "yyyy-MM-dd'T'HH:mm:ss'Z'"
    Private Const XMLVersion As String = "1.0"
    Private Const XMLencoding As String = "utf-8"
    Private Const Main_XMLns As String = "IREDES"
    ''' <summary>
    ''' Reserved XML namespace for namespace declarations; an attribute in it named with the prefix
    ''' below declares xmlns:uu bound to the UUData namespace on the root.
    ''' </summary>
    Private Const IREDES_XMLns As String = "http://www.w3.org/2000/xmlns/"
    Private Const IREDES_XMLns_prefix As String = "uu"
    Private Const IREDES_UUData_XMLns As String = "UUData"
    ''' <summary>
    ''' Eight uppercase hexadecimal digits, zero padded, so every UInt32 checksum yields a string of
    ''' the same length.
    ''' </summary>
    Private Const IREDES_CRC32_formating As String = "X8"
    Private Const Header_XName As String = "DRPQual"
    Private Const Document As String = "Document"
    Private Const CreationDate As String = "CreationDate"
    Private Const Revision As String = "Revision"
    Private Const StandardRevisionType As String = "1.0"
    Private Const Equipment As String = "Equipment"
    Private Const Manufacturer As String = "Manufacturer"
    Private Const Model As String = "Model"
    Private Const Header As String = "Header"
    Private Const Digitization As String = "Digitization"
    Private Const Timing As String = "Timing"
    Private Const DocData As String = "DocData"
    Private Const IntegritySrc As String = "IntegritySrc"
    Private Const IntegritySrcType As String = "IntegritySrcType"
    Private Const IntegritySrcString As String = "IntegritySrcString"
    Private Const UUData As String = "UUData"
    Private Const Type As String = "Type"
    Private Const DataCaptureType As String = "Planned"
    Private Const Description As String = "Description"
    Private Const StandardDescription As String = "Drill plan quality report"
    Private Const ExportTimestamp As String = "ExportTimestamp"
    Private Const DocComment As String = "DocComment"
    Private Const DrillString As String = "DrillString"
    Private Const Plan_name As String = "PlanName"
    ''' <summary>
    ''' Despite its name, this is used as the element name of the first entry in each Depth row, not
    ''' as a number format.
    ''' </summary>
    Private Const RowNo As String = "X3"
    Private Const Holeno As String = "HoleNo"
    Private Const HoleID As String = "HoleID"
    Private Const Point As String = "Point"
    Private Const Bottom As String = "Bottom"
    Private Const IntegrityData As String = "IntegrityData"
    Private Const DocTimestamp As String = "DocTimestamp"
    Private Const IntegrityValue As String = "IntegrityValue"
    ''' <summary>
    ''' This text and the next are alternatives written into the Z1 element of QualityDepthOfPlan;
    ''' DRPQual picks one from the coordinate system convention.
    ''' </summary>
    Private Const IREDES_A_point_of_the_pattern_centrum_with_Z_1 As String = "A point of the pattern centrum with Z=1"
    Private Const IREDES_A_point_of_the_drillstring_travel_path_with_Z_1 As String = "A point of the drillstring travel path with Z=1"


    ''' <summary>
    ''' Transform is read at rows 0 to 3 and columns 0 to 3, so it must be at least 4 by 4 or
    ''' indexing throws. An empty or Nothing comment leaves out the DocComment element entirely.
    ''' </summary>
    Private Shared Function drp1_v04_document(Name As String, drill_manufacturer As String, drill As String, Transform As Double(,), holes As List(Of Hole), comment As String, coordinate_system As String) As XDocument
        ' Taken once so that CreationDate, ExportTimestamp and DocTimestamp carry exactly the same
        ' value.
        Dim now = DateTime.UtcNow.ToString(DateDateTimeEncoding, CultureInfo.InvariantCulture)

        ' One rounder serves all coordinates and matrix entries; passing InvariantCulture on each
        ' call keeps a dot as decimal separator whatever the machine's locale.
        Dim Rounder = New Rounding(Rounding.RoundingOptions.NumberOfDigits, 0.001)

        ' While this is False the DocData branch evaluates to Nothing, which XElement skips, so
        ' Timing is written as an empty element.
        Dim cdata As Boolean = False



        ' The declaration sets version and utf-8 encoding and leaves standalone unset.
        Dim doc As New XDocument(New XDeclaration(XMLVersion, XMLencoding, Nothing))
        ' Children that evaluate to Nothing, namely DocData and DocComment when there is no
        ' comment, are skipped by XElement. QualityDepthOfPlan receives four Depth elements, Depth
        ' i holding column i of Transform with rows 0 to 3 placed in X3, Y3, Z3 and X4. With the
        ' identity matrix, Depth 0 holds 1, 0, 0, 0 and Depth 2 holds 0, 0, 1, 0.
        With doc
            ' Each hole becomes its own Hole element inside the outer Hole element. Its name is
            ' used for both HoleNo and HoleID, the collar goes under Point and the toe under
            ' Bottom, both rounded. ActualDrilledDepth is the unrounded collar-to-toe length, so a
            ' collar at (0,0,0) and a toe at (3,4,0) give 5. The two attributes at the end declare
            ' the default IREDES namespace and the uu prefix for UUData.
            .Add(New XElement(XName.Get(Header_XName, Main_XMLns),
                 New XElement(XName.Get(Document, Main_XMLns),
                              New XElement(XName.Get(CreationDate, Main_XMLns), now),
                              New XElement(XName.Get(Revision, Main_XMLns), New XAttribute(XName.Get("type", ""), StandardRevisionType), StandardRevisionType),
                              New XElement(XName.Get(Equipment, Main_XMLns),
                                           New XElement(XName.Get(Manufacturer, Main_XMLns), drill_manufacturer),
                                           New XElement(XName.Get(Model, Main_XMLns), drill)
                                           )
                              ),
                 New XElement(XName.Get(Header, Main_XMLns),
                              New XElement(XName.Get(Digitization, Main_XMLns),
                                           New XElement(XName.Get(Timing, Main_XMLns),
                                                        If(cdata, New XElement(XName.Get(DocData, Main_XMLns),
                                                                               New XElement(XName.Get(IntegritySrc, Main_XMLns), ""),
                                                                               New XElement(XName.Get(IntegritySrcType, Main_XMLns), ""),
                                                                               New XElement(XName.Get(IntegritySrcString, Main_XMLns), ""),
                                                                               New XElement(XName.Get(UUData, Main_XMLns), "")
                                                                               ), Nothing)
                                                        )
                                           )
                              ),
                 New XElement(XName.Get(Type, Main_XMLns), DataCaptureType),
                 New XElement(XName.Get(Description, Main_XMLns), StandardDescription),
                 New XElement(XName.Get(ExportTimestamp, Main_XMLns), now),
                 If(Not String.IsNullOrEmpty(comment), New XElement(XName.Get(DocComment, Main_XMLns), comment), Nothing),
                 New XElement(XName.Get(DrillString, Main_XMLns), "0"),
                 New XElement(XName.Get(Plan_name, Main_XMLns), Name),
                 New XElement(XName.Get("FinalQuality4P", Main_XMLns),
                              New XElement(XName.Get("X1", Main_XMLns)),
                              New XElement(XName.Get("X2", Main_XMLns)),
                              New XElement(XName.Get("Y1", Main_XMLns), "string"),
                              New XElement(XName.Get("QualityDepthOfPlan", Main_XMLns),
                                           Enumerable.Range(0, 4).Select(Function(i) New XElement(XName.Get("Depth", Main_XMLns),
                                                                                         New XElement(XName.Get(RowNo, Main_XMLns), Rounder.RoundToString(Transform(0, i), False, CultureInfo.InvariantCulture)),
                                                                                         New XElement(XName.Get("Y3", Main_XMLns), Rounder.RoundToString(Transform(1, i), False, CultureInfo.InvariantCulture)),
                                                                                         New XElement(XName.Get("Z3", Main_XMLns), Rounder.RoundToString(Transform(2, i), False, CultureInfo.InvariantCulture)),
                                                                                         New XElement(XName.Get("X4", Main_XMLns), Rounder.RoundToString(Transform(3, i), False, CultureInfo.InvariantCulture))
                                                                                         )
                                                                                         ),
                                           New XElement(XName.Get("Z1", Main_XMLns), coordinate_system)
                                           )
                              ),
                 New XElement(XName.Get("Hole", Main_XMLns),
                              holes.Select(Function(h) New XElement(XName.Get("Hole", Main_XMLns),
                                                                New XElement(XName.Get("HoleData", Main_XMLns),
                                                                             New XElement(XName.Get(Holeno, Main_XMLns), h.Name),
                                                                             New XElement(XName.Get(HoleID, Main_XMLns), h.Name),
                                                                             New XElement(XName.Get(Point, Main_XMLns),
                                                                                          New XElement(XName.Get("X1", Main_XMLns), Rounder.RoundToString(h.Collar.x, False, CultureInfo.InvariantCulture)),
                                                                                          New XElement(XName.Get("Y1", Main_XMLns), Rounder.RoundToString(h.Collar.y, False, CultureInfo.InvariantCulture)),
                                                                                          New XElement(XName.Get("Z1", Main_XMLns), Rounder.RoundToString(h.Collar.z, False, CultureInfo.InvariantCulture))
                                                                                         ),
                                                                             New XElement(XName.Get(Bottom, Main_XMLns),
                                                                                          New XElement(XName.Get("X1", Main_XMLns), Rounder.RoundToString(h.Toe.x, False, CultureInfo.InvariantCulture)),
                                                                                          New XElement(XName.Get("Y1", Main_XMLns), Rounder.RoundToString(h.Toe.y, False, CultureInfo.InvariantCulture)),
                                                                                          New XElement(XName.Get("Z1", Main_XMLns), Rounder.RoundToString(h.Toe.z, False, CultureInfo.InvariantCulture))
                                                                                         ),
                                                                             New XElement(XName.Get("Direction", Main_XMLns), "CW-90"),
                                                                             New XElement(XName.Get("HoleSpecificData", Main_XMLns), "")
                                                                             ),
                                                                New XElement(XName.Get("Notes", Main_XMLns)),
                                                                New XElement(XName.Get("Attachments", Main_XMLns)),
                                                                New XElement(XName.Get("DiameterControl", Main_XMLns),
                                                                             New XElement(XName.Get("DiameterControlMinimumLength", Main_XMLns), "")
                                                                             ),
                                                                New XElement(XName.Get("Drilling", Main_XMLns),
                                                                             New XElement(XName.Get("Kind", Main_XMLns), "Production")
                                                                             ),
                                                                New XElement(XName.Get("Status", Main_XMLns), "Planned"),
                                                                New XElement(XName.Get("ActualDrilledDepth", Main_XMLns), New LineSegment(h.Collar, h.Toe).Length)
                                                                )
                                                                )
                              ),
                 New XElement(XName.Get(IntegrityData, IREDES_UUData_XMLns),
                              New XElement(XName.Get(DocTimestamp, IREDES_UUData_XMLns), now),
                              New XElement(XName.Get(IntegrityValue, IREDES_UUData_XMLns), "")
                              ),
                 New XAttribute(XName.Get(IREDES_XMLns_prefix, IREDES_XMLns), IREDES_UUData_XMLns),
                 New XAttribute(XName.Get("xmlns", ""), Main_XMLns)
                 )
                 )
        End With


        ' The checksum is computed while IntegrityValue is still empty. To verify it, that element
        ' must be blanked and the document serialized with the same options. Any change to element
        ' order, rounding or text formatting changes the result. OmitDuplicateNamespaces drops
        ' repeated namespace declarations from the serialized text.
        Dim crc As UInt32 = CRC32.CalculateHash(doc.ToString(SaveOptions.OmitDuplicateNamespaces))
        ' IntegrityData and its children are in the UUData namespace, not the default one, so the
        ' lookup must use this namespace; looking them up in the IREDES namespace would return
        ' Nothing and throw.
        Dim ns As XNamespace = XNamespace.Get(IREDES_UUData_XMLns)
        ' Written after hashing, so the stored value is not part of its own checksum; a CRC of
        ' 0x1A2B is stored as 00001A2B.
        doc.Root.Element(ns + IntegrityData).Element(ns + IntegrityValue).Value = crc.ToString(IREDES_CRC32_formating)


        Return doc
    End Function


    ''' <summary>
    ''' Only DRP1_V04 produces a document; for any other version the result is Nothing. The ring and
    ''' drill arguments are dereferenced at once and must not be Nothing.
    ''' </summary>
    Public Overloads Shared Function DRPQual(version As DRPlanFactory.DRPPLanVersion, ring As Ring, includeTransformationMatrix As Boolean, drill As Drill, comment As String, coordinateSystemConvention As IREDES_Base.CoordinateSystemConvention, include_slot_holes As Boolean) As XDocument


        Dim Drill_manifacturer = drill.Manufacturer
        Dim drill_model = drill.Name

        ' Identity by default, so when includeTransformationMatrix is False the report publishes
        ' an identity matrix even though the holes below are still transformed.
        Dim transformMatrix = UUBase.Matrix4.Identity
        ' This transform is applied to the holes; the published matrix, if requested, is built
        ' from a separate GetTransform call further down.
        Dim ringTransform As Double(,) = (ring.GetTransform)
        Dim descriptor = New Ring(ring)
        ' The transformed holes are added to the copy, and that copy is what gets passed on.
        descriptor.Holes.AddRange(ring.Holes.transfrom(ringTransform))
        ' Slot holes are transformed and added to the copy only when include_slot_holes is True.
        If include_slot_holes Then
            descriptor.SlotHoles.AddRange(ring.SlotHoles.transfrom(ringTransform))
        End If
        ' Only the copy's Holes list is passed to the document builder.
        Dim holes As List(Of Hole) = descriptor.Holes
        If (includeTransformationMatrix) Then 'include transformation
            transformMatrix = New UUBase.Matrix4(ring.GetTransform)
        End If



        ' This is the two-dimensional array that drp1_v04_document reads as four rows by four
        ' columns.
        Dim m_as_matrix = transformMatrix.Rows
        Dim doc As XDocument = Nothing
        ' This is the default description for every convention other than LHS.
        Dim coord As String = IREDES_A_point_of_the_pattern_centrum_with_Z_1

        If coordinateSystemConvention = IREDES_Base.CoordinateSystemConvention.LHS Then
            coord = IREDES_A_point_of_the_drillstring_travel_path_with_Z_1
        End If


        ' Any other version leaves doc as Nothing.
        If version = DRPlanFactory.DRPPLanVersion.DRP1_V04 Then
            doc = drp1_v04_document(ring.Name, Drill_manifacturer, drill_model, m_as_matrix, holes, comment, coord)
        End If

        ' Nothing is returned for versions without a builder, so callers must check before using
        ' the document.
        Return doc
    End Function


End Class

End Namespace
