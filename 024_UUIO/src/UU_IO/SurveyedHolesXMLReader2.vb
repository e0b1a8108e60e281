' Reads a surveyed-holes project from XML text into rings of holes and appends them to the ring
' list inherited from AbstractRingReader. Load gets the text through CheckInitialFile, finds the
' single Project element and hands it to a chain of parsers: Project to Version and Holes, Holes
' to each Profile (one ring), Profile to each Hole, and Hole to each CurveParameters point. Each
' parser expects to start on its own opening tag. Each uses a positioned flag so that nodes are
' not skipped after a ReadElementContentAs call has already moved the reader. The unit read from
' Version is kept in a field that later coordinate and diameter parsing consult, so a Unit that
' appears only after Holes has no effect on holes already parsed. When parsing fails with an XML
' or ring-reader error, the ring and file-content lists go back to their state before the call.
Imports System.Xml

Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core
Imports System.ComponentModel

Namespace UU_IO
    <LicenseProvider(GetType(calmeZo.Aegis.Base.UberbaseProvider))> _
    Public Class SurveyedHolesXMLReader2
        Inherits AbstractRingReader
        ''' <summary>
        ''' Measurement system named by the Version/Unit element; Imperial takes the value 2 by
        ''' implicit increment.
        ''' </summary>
        Public Enum UnitType
            Metric = 1
            Imperial
        End Enum
        ''' <summary>
        ''' Unit of the file being loaded: Load resets it to Metric at the start of each call, and
        ''' only a Unit element reading exactly Imperial switches it. ParseUnitParameters and
        ''' LoadHoleFromProfile read it to decide whether to convert.
        ''' </summary>
        Private unit As UnitType
        ''' <summary>
        ''' Consulted only when unit is Imperial, to turn coordinates and diameters into base units
        ''' through ConvertToBase.
        ''' </summary>
        Dim converter As UnitConverter

        ''' <summary>
        ''' Runs once, before the first use of the type; if LicenseManager.Validate throws, the type
        ''' initialiser fails and the class stays unusable afterwards.
        ''' </summary>
        Shared Sub New()
            LicenseManager.Validate(GetType(SurveyedHolesXMLReader2))
        End Sub

        ''' <summary>
        ''' Parses the text behind fileName and appends its rings to _rings. On an XmlException or
        ''' RingReaderException it closes the reader, puts _fileContents and _rings back to the
        ''' copies taken at entry and rethrows, so a failed load leaves no partial rings. Other
        ''' exception types pass through without that rollback.
        ''' </summary>
        Public Overrides Sub Load(ByVal fileName As String)
            Dim nt As XmlNameTable
            Dim nsMgr As XmlNamespaceManager
            Dim context As XmlParserContext
            Dim reader As XmlTextReader
            Dim contents As List(Of SurveyedFileContents)
            Dim backup As List(Of Ring)
            Dim process As Boolean

            ' The parser context supplies a fresh name table and namespace manager, so the
            ' fragment reader can resolve the xmlns declaration that places Project in
            ' BitControlNamespace.
            nt = New NameTable()
            nsMgr = New XmlNamespaceManager(nt)
            context = New XmlParserContext(Nothing, nsMgr, Nothing, XmlSpace.None)

            reader = Nothing
            ' Metric is the default when the file has no Unit element; resetting it here stops an
            ' Imperial setting from a previous Load from carrying over.
            unit = UnitType.Metric

            ' The snapshots are new lists holding the same element objects. The rollback therefore
            ' undoes entries added or removed, but not changes to an entry's own properties, such
            ' as the creation date or ring-set name written on the last file-content entry.
            contents = New List(Of SurveyedFileContents)(_fileContents)
            backup = New List(Of Ring)(_rings)

            Try
                ' The FileContents of the returned object goes to the fragment constructor below,
                ' which treats that string as the XML text itself, not as a path.
                Dim xmlFile = CheckInitialFile(fileName)

                ' Reading as an element fragment allows several top-level elements; the process
                ' flag turns a second Project into an error and lets other elements after the
                ' first Project be skipped.
                reader = New XmlTextReader(xmlFile.FileContents, XmlNodeType.Element, context)
                process = True

                While reader.Read()
                    If reader.NodeType = XmlNodeType.Element AndAlso reader.Name.Equals("Project") Then
                        If Not process Then
                            Throw New RingReaderException(String.Format("Project closing tag seems missing: - {0}", GetTextReaderPosErrorMesage(reader)))
                        End If
                        ' NamespaceURI is the namespace the text declares for Project, compared as
                        ' an exact string, so a Project with no namespace fails here.
                        If reader.NamespaceURI <> "BitControlNamespace" Then
                            Throw New RingReaderException(String.Format("Invalid xml namespace {0}.", GetTextReaderPosErrorMesage(reader)))
                        End If
                        ' Consumes the whole Project subtree; the outer loop then keeps reading to
                        ' the end of the text.
                        LoadFromOldBitControlFileStructure(reader)
                        process = False
                    End If
                End While
                ' process still True means no Project element was found anywhere, including text
                ' with no elements at all.
                If process Then
                    Throw New RingReaderException(String.Format("Project opening tag seems missing: - {0}", GetTextReaderPosErrorMesage(reader)))
                Else
                    reader.Close()
                End If
            Catch ex As Exception When TypeOf ex Is XmlException OrElse TypeOf ex Is RingReaderException
                If reader IsNot Nothing Then
                    reader.Close()
                End If
                _fileContents = contents
                _rings = backup
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Expects the reader on the Project start tag and walks its children until
        ''' &lt;/Project&gt;, requiring exactly one Version and one Holes. A repeat of either throws
        ''' at once; a missing one throws after the loop. Other children are passed over node by
        ''' node.
        ''' </summary>
        Private Sub LoadFromOldBitControlFileStructure(ByVal reader As XmlTextReader)
            Dim versionPending As Boolean
            Dim holesPending As Boolean
            Dim positioned As Boolean

            If Not reader.Name.Equals("Project") Then
                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            versionPending = True
            holesPending = True

            ' positioned short-circuits Read. ParseInfoVersion and ParseRings finish with
            ' ReadEndElement, which already moves to the node after their closing tag. Reading
            ' again would skip that node, for example a </Project> right after </Holes>, and the
            ' exit test below would then miss it.
            While positioned OrElse reader.Read()
                positioned = False
                If reader.NodeType = XmlNodeType.Element Then
                    Select Case reader.Name
                        Case "Version"
                            If Not versionPending Then
                                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
                            End If
                            ParseInfoVersion(reader)
                            versionPending = False
                            positioned = True
                        Case "Holes"
                            If Not holesPending Then
                                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
                            End If
                            ' Rings join the shared list as soon as Holes parses; Load's rollback
                            ' removes them if a later check fails.
                            _rings.AddRange(ParseRings(reader))
                            holesPending = False
                            positioned = True
                    End Select
                End If

                ' This test also runs on the node a child parser left behind, which is why it sits
                ' outside the element branch.
                If reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name.Equals("Project") Then
                    Exit While
                End If
            End While
            If versionPending Then
                Throw New RingReaderException(String.Format("Unexpected end of XML. {0}", GetTextReaderPosErrorMesage(reader)))
            End If
            If holesPending Then
                Throw New RingReaderException(String.Format("project closing tag not found {0}", GetTextReaderPosErrorMesage(reader)))
            End If
        End Sub

        ''' <summary>
        ''' Reads the Version children. CreationDate is required exactly once and is stored on the
        ''' last file-content entry; Unit is optional and sets the unit field. The method ends past
        ''' &lt;/Version&gt; through ReadEndElement, so the caller must not Read before looking at
        ''' the next node.
        ''' </summary>
        Private Sub ParseInfoVersion(ByVal reader As XmlTextReader)
            Dim processDetected As Boolean
            Dim positioned As Boolean

            If Not reader.Name.Equals("Version") Then
                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            processDetected = True

            While positioned OrElse reader.Read()
                positioned = False
                If reader.NodeType = XmlNodeType.Element Then
                    If reader.Name.Equals("CreationDate") Then
                        If Not processDetected Then
                            Throw New RingReaderException(String.Format("invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
                        End If
                        Try
                            ' ReadElementContentAsDateTime consumes the element through its end
                            ' tag and leaves the reader on the following node, hence positioned
                            ' and Continue While. The value is dropped when _fileContents is
                            ' Nothing or empty.
                            Dim creationDate = reader.ReadElementContentAsDateTime
                            If _fileContents IsNot Nothing AndAlso _fileContents.Count > 0 Then
                                _fileContents.Last.FileCreationDate = creationDate
                            End If
                        Catch ex As FormatException
                            Throw New RingReaderException(String.Format("Error parsing 'CreationDate' {0}: - {1}", GetTextReaderPosErrorMesage(reader), ex.Message))
                        End Try
                        processDetected = False
                        positioned = True
                        ' Continue While skips the Unit and end-tag tests below; the loop
                        ' re-enters without a Read and tests the new node from the top.
                        Continue While
                    End If
                End If

                ' Unit may repeat. The comparison is case-sensitive, so metric or IMPERIAL is
                ' rejected and a blank value throws. Metric leaves unit as it is, so once Imperial
                ' has been seen a later Metric does not set it back.
                If reader.NodeType = XmlNodeType.Element AndAlso reader.Name.Equals("Unit") Then
                    Dim sTmp As String
                    sTmp = reader.ReadElementContentAsString
                    If String.IsNullOrWhiteSpace(sTmp) Then
                        Throw New RingReaderException(String.Format("Tag 'Unit' seems to be missing {0}", GetTextReaderPosErrorMesage(reader)))
                    Else
                        If sTmp.Equals("Metric") OrElse sTmp.Equals("Imperial") Then
                            If sTmp.Equals("Imperial") Then
                                unit = UnitType.Imperial
                            End If
                        Else
                            Throw New RingReaderException(String.Format("form not supportedTag 'Unit' seems to be missing {0}", GetTextReaderPosErrorMesage(reader)))
                        End If
                    End If
                    positioned = True
                    Continue While
                End If

                If reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name.Equals("Version") Then
                    Exit While
                End If
            End While
            ' Consumes </Version>. If the loop stopped because input ran out instead, the reader
            ' is not on an end tag and this throws an XmlException, which Load's catch also
            ' handles.
            reader.ReadEndElement()
            ' Checked after ReadEndElement, so the reported position is that of the node following
            ' </Version>.
            If processDetected Then
                Throw New RingReaderException(String.Format("Tag 'CreationDate' seems to be missing {0}", GetTextReaderPosErrorMesage(reader)))
            End If
        End Sub

        ''' <summary>
        ''' Turns one CurveParameters element into a single point in SurveyedCurves, keyed by ray
        ''' index. RayNum, X, Y and Z must each appear exactly once, in any order, and other
        ''' children are ignored. RayNum is one-based in the file and stored zero-based, and the
        ''' point is converted to base units when the file is Imperial. The reader is left on
        ''' &lt;/CurveParameters&gt;, which the caller's next Read moves past.
        ''' </summary>
        Private Sub ParseUnitParameters(ByRef reader As XmlTextReader, ByRef SurveyedCurves As SortedList(Of Integer, Point3))
            Dim rayIndex As Integer
            Dim x As Double?
            Dim y As Double?
            Dim z As Double?
            Dim pt As Point3
            Dim positioned As Boolean

            ' With no target list nothing is parsed, and the reader stays on the opening tag.
            If SurveyedCurves Is Nothing Then
                Exit Sub
            End If
            If Not reader.Name.Equals("CurveParameters") Then
                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            ' -1 and Nothing mark values not seen yet; a stored ray index is never -1, because
            ' RayNum 0 or below is rejected.
            rayIndex = -1
            x = Nothing
            y = Nothing
            z = Nothing

            While positioned OrElse reader.Read()
                positioned = False
                If reader.NodeType = XmlNodeType.Element Then
                    Select Case reader.Name
                        Case "RayNum"
                            Try
                                If rayIndex = -1 Then
                                    ' Example: RayNum 1 gives key 0; RayNum 0 gives -1 and throws
                                    ' just below. A RingReaderException thrown inside this Try is
                                    ' not a FormatException, so it passes the Catch unchanged.
                                    rayIndex = reader.ReadElementContentAsInt - 1
                                    positioned = True
                                    If rayIndex < 0 Then
                                        Throw New RingReaderException(String.Format("Invalid value for 'Rainum' {0}", GetTextReaderPosErrorMesage(reader)))
                                    End If
                                Else
                                    Throw New RingReaderException(String.Format("An 'RayNum' element was detected more than once {0}", GetTextReaderPosErrorMesage(reader)))
                                End If
                            Catch ex As FormatException
                                Throw New RingReaderException(String.Format("Invalid  value in 'RayNum' - {0} {1}", ex.Message, GetTextReaderPosErrorMesage(reader)))
                            End Try

                        Case "X"
                            Try
                                If x Is Nothing Then
                                    x = reader.ReadElementContentAsDouble()
                                    positioned = True
                                Else
                                    Throw New RingReaderException(String.Format("An 'X' element was detected more than once {0}", GetTextReaderPosErrorMesage(reader)))
                                End If
                            Catch ex As FormatException
                                Throw New RingReaderException(String.Format("Invalid 'X'  value - {0} {1}", ex.Message, GetTextReaderPosErrorMesage(reader)))
                            End Try
                        Case "Y"
                            Try
                                If y Is Nothing Then
                                    y = reader.ReadElementContentAsDouble()
                                    positioned = True
                                Else
                                    Throw New RingReaderException(String.Format("An 'Y' element was detected more than once {0}", GetTextReaderPosErrorMesage(reader)))
                                End If
                            Catch ex As FormatException
                                Throw New RingReaderException(String.Format("Invalid 'Y'  value - {0} {1}", ex.Message, GetTextReaderPosErrorMesage(reader)))
                            End Try

                        Case "Z"
                            Try
                                If z Is Nothing Then
                                    z = reader.ReadElementContentAsDouble()
                                    positioned = True
                                Else
                                    Throw New RingReaderException(String.Format("An 'Z' element was detected more than once {0}", GetTextReaderPosErrorMesage(reader)))
                                End If
                            Catch ex As FormatException
                                Throw New RingReaderException(String.Format("Invalid 'Z' value - {0} {1}", ex.Message, GetTextReaderPosErrorMesage(reader)))
                            End Try
                    End Select
                End If

                If reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name = "CurveParameters" Then
                    Exit While
                End If
            End While

            If rayIndex = -1 Then
                Throw New RingReaderException(String.Format("Unexpected end of XML. {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            If Not x.HasValue Then
                Throw New RingReaderException(String.Format("Unexpected end of XML. {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            If Not y.HasValue Then
                Throw New RingReaderException(String.Format("Unexpected end of XML. {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            If Not z.HasValue Then
                Throw New RingReaderException(String.Format("Unexpected end of XML. {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            ' Each ray may appear once per hole; for example, two CurveParameters with RayNum 2 in
            ' one hole both map to key 1, and the second throws.
            If SurveyedCurves.Keys.Contains(rayIndex) Then
                Throw New RingReaderException(String.Format("Duplicated: Surveyed curve with index [{0}]. The file cannot be read {1}", rayIndex, GetTextReaderPosErrorMesage(reader)))
            Else
                pt = New Point3(x.Value, y.Value, z.Value)
                ' Replaces the unconverted point built above, sending each coordinate through
                ' ConvertToBase on its own.
                If unit = UnitType.Imperial Then
                    pt = New Point3(converter.ConvertToBase(x.Value), converter.ConvertToBase(y.Value), converter.ConvertToBase(z.Value))
                End If
                SurveyedCurves.Add(rayIndex, pt)
            End If
        End Sub

        ''' <summary>
        ''' Builds one Hole from a Hole element. Name is required and non-blank; Loc, Diameter and
        ''' Center are optional and may appear once. Each CurveParameters child adds one surveyed
        ''' point, and at least two distinct rays are needed. Returns with the reader on
        ''' &lt;/Hole&gt;.
        ''' </summary>
        Private Function LoadHoleFromProfile(ByRef reader As XmlTextReader) As Hole
            Dim loc As String
            Dim diam As Double?
            Dim cen As Boolean?
            Dim holeName As String
            Dim SurveyedCurves As SortedList(Of Integer, Point3)
            Dim namePending As Boolean
            Dim positioned As Boolean

            If Not reader.Name.Equals("Hole") Then
                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            loc = ""
            diam = Nothing
            cen = Nothing
            holeName = ""
            SurveyedCurves = New SortedList(Of Integer, Point3)
            namePending = True

            ' After ParseUnitParameters returns, positioned stays False because the reader sits on
            ' </CurveParameters>, an end tag that the next Read can safely pass.
            While positioned OrElse reader.Read
                positioned = False
                If reader.NodeType = XmlNodeType.Element Then
                    Select Case reader.Name
                        Case "Loc"
                            ' A second Loc is refused only when the first held non-blank text; a
                            ' blank first Loc is replaced.
                            If String.IsNullOrWhiteSpace(loc) Then
                                loc = reader.ReadElementContentAsString
                                positioned = True
                            Else
                                Throw New RingReaderException(String.Format("Unexpected tag 'Loc' {0}", GetTextReaderPosErrorMesage(reader)))
                            End If
                        Case "Diameter"
                            Try
                                If diam Is Nothing Then
                                    diam = reader.ReadElementContentAsDouble()
                                    positioned = True
                                Else
                                    Throw New RingReaderException(String.Format("Unexpected tag 'Diameter' {0}", GetTextReaderPosErrorMesage(reader)))
                                End If
                            Catch ex As FormatException
                                Throw New RingReaderException(String.Format("'Diameter' {0} {1}", ex.Message, GetTextReaderPosErrorMesage(reader)))
                            End Try
                        Case "Name"
                            ' A Name inside CurveParameters never reaches this case, because
                            ' ParseUnitParameters consumes that subtree; either guard makes a
                            ' second hole-level Name throw.
                            If String.IsNullOrWhiteSpace(holeName) Then
                                If namePending Then
                                    holeName = reader.ReadElementContentAsString
                                    positioned = True
                                    If String.IsNullOrWhiteSpace(holeName) Then
                                        Throw New RingReaderException(String.Format("Empty 'Name' tag {0}", GetTextReaderPosErrorMesage(reader)))
                                    End If
                                    namePending = False
                                Else
                                    Throw New RingReaderException(String.Format("Unexpected 'Name' tag {0}", GetTextReaderPosErrorMesage(reader)))
                                End If
                            Else
                                Throw New RingReaderException(String.Format("Unexpected 'Name' tag {0}", GetTextReaderPosErrorMesage(reader)))
                            End If
                        Case "Center"
                            Try
                                If cen Is Nothing Then
                                    cen = reader.ReadElementContentAsBoolean()
                                    positioned = True
                                Else
                                    Throw New RingReaderException(String.Format("Unexpected 'Center' tag {0}", GetTextReaderPosErrorMesage(reader)))
                                End If
                            Catch ex As FormatException
                                Throw New RingReaderException(String.Format("'Center' {0} {1}", ex.Message, GetTextReaderPosErrorMesage(reader)))
                            End Try
                        Case "CurveParameters"
                            ParseUnitParameters(reader, SurveyedCurves)
                    End Select
                End If

                If reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name = "Hole" Then
                    Exit While
                End If
            End While
            If namePending Then
                Throw New RingReaderException(String.Format("Unexpected end of XML. {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            ' Count is the number of distinct rays, since duplicates have already thrown, so a
            ' hole with one point or none is rejected.
            If SurveyedCurves.Count < 2 Then
                Throw New RingReaderException(String.Format("No sufficient curves recorded to generate a valid file  {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            Dim pts As New List(Of Point3)

            ' SortedList enumerates by key, so points follow ascending ray number whatever the
            ' file order. Rays listed 3, 1, 2 give the polyline ray 1, ray 2, ray 3, and gaps such
            ' as rays 1 and 4 become adjacent points.
            For Each pt In SurveyedCurves
                pts.Add(pt.Value)
            Next

            'hole factory receives radius instead of diameter
            If unit = UnitType.Imperial Then
                If diam.HasValue Then
                    diam = converter.ConvertToBase(diam.Value)
                End If
            End If
            ' Example: Diameter 100 passes radius 50. With no Diameter, NaN is passed; with no
            ' Center, False; and with no Loc, an empty string.
            Return HoleFactory.NewHoleFromPolyline(holeName, pts, If(diam.HasValue, diam.Value / 2, Double.NaN), If(cen.HasValue, cen.Value, False), loc, True)
        End Function

        ''' <summary>
        ''' Builds a Ring from a Profile element, which needs one non-blank Name and at least one
        ''' Hole. Holes are added to the ring in document order, and the method returns with the
        ''' reader on &lt;/Profile&gt;.
        ''' </summary>
        Private Function LoadRing(ByVal reader As XmlTextReader) As Ring
            Dim RingName As String
            Dim holes As List(Of Hole)
            Dim namePending As Boolean
            Dim tmpring As Ring
            Dim positioned As Boolean

            If reader Is Nothing Then
                Throw New RingReaderException(String.Format("Unexpected end of XML "))
            End If
            If Not reader.Name.Equals("Profile") Then
                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            RingName = ""
            holes = New List(Of Hole)
            namePending = True

            While positioned OrElse reader.Read
                positioned = False
                If (reader.NodeType = XmlNodeType.Element) Then
                    Select Case reader.Name
                        Case "Hole"
                            ' LoadHoleFromProfile consumes the whole Hole subtree, so a Name
                            ' inside a Hole never reaches the Name case here. positioned stays
                            ' False because the reader rests on </Hole>.
                            holes.Add(LoadHoleFromProfile(reader))

                        Case "Name"
                            If namePending Then
                                RingName = reader.ReadElementContentAsString
                                positioned = True
                                If String.IsNullOrWhiteSpace(RingName) Then
                                    Throw New RingReaderException(String.Format("Empty 'Name' tag {0}", GetTextReaderPosErrorMesage(reader)))
                                Else
                                    namePending = False
                                End If
                            Else
                                Throw New RingReaderException(String.Format("Unexpected 'Name' tag {0}", GetTextReaderPosErrorMesage(reader)))
                            End If
                    End Select
                End If
                If (reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name = "Profile") Then
                    Exit While
                End If
            End While
            If namePending Then
                Throw New RingReaderException(String.Format("Unexpected end of XML {0}", GetTextReaderPosErrorMesage(reader)))
            End If
            If holes.Count < 1 Then
                Throw New RingReaderException(String.Format("No holes profile were detected cannot read ring {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            tmpring = New Ring(RingName)
            For Each hole In holes
                tmpring.Holes.Add(hole)
            Next

            Return tmpring
        End Function

        ''' <summary>
        ''' Reads the Holes element into a list of rings. It needs one non-blank Name naming the
        ''' ring set and at least one Profile, each parsed by LoadRing. It ends past &lt;/Holes&gt;
        ''' through ReadEndElement, which is why LoadFromOldBitControlFileStructure sets positioned
        ''' after calling it.
        ''' </summary>
        Private Function ParseRings(ByVal reader As XmlTextReader) As List(Of Ring)
            Dim tmpList As List(Of Ring)
            Dim processDetected As Boolean
            Dim positioned As Boolean

            If reader Is Nothing Then
                Throw New RingReaderException(String.Format("Unexpected end of XML "))
            End If
            If reader.Name.Equals("Holes") Then
                tmpList = New List(Of Ring)
            Else
                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            processDetected = True

            While positioned OrElse reader.Read()
                positioned = False
                If reader.NodeType = XmlNodeType.Element Then
                    Select Case reader.Name
                        Case "Name"
                            If Not processDetected Then
                                Throw New RingReaderException(String.Format("Invalid xml structure {0}", GetTextReaderPosErrorMesage(reader)))
                            End If
                            Dim setName = reader.ReadElementContentAsString()
                            positioned = True
                            ' When more than one file-content entry exists, the set name must
                            ' equal the stored _ringSetId under String.Compare's default
                            ' case-sensitive, culture-sensitive comparison. Otherwise the name is
                            ' written to the last entry and becomes the new _ringSetId.
                            If (_fileContents IsNot Nothing AndAlso _fileContents.Count > 1) AndAlso String.Compare(_ringSetId, setName) <> 0 Then
                                Throw New RingReaderException(String.Format("unexpected end of XML.  {0}", GetTextReaderPosErrorMesage(reader)))
                            Else
                                _fileContents.Last.RingSetName = setName
                                _ringSetId = setName
                            End If
                            If String.IsNullOrWhiteSpace(setName) Then
                                Throw New RingReaderException(String.Format("Project element seems to be missing. - {0}", GetTextReaderPosErrorMesage(reader)))
                            Else
                                processDetected = False
                            End If
                        Case "Profile"

                            Dim tmpring As Ring
                            tmpring = LoadRing(reader)
                            tmpList.Add(tmpring)

                    End Select
                End If
                If reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name = "Holes" Then
                    Exit While
                End If
            End While
            If processDetected Then
                Throw New RingReaderException(String.Format("unexpected end of XML.  {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            ' A Holes element that has a Name but no Profile throws here.
            If tmpList.Count < 1 Then
                Throw New RingReaderException(String.Format("unexpected end of XML.  {0}", GetTextReaderPosErrorMesage(reader)))
            End If

            ' Consumes </Holes> so the caller continues from the next node; if the loop ended
            ' because input ran out, this throws an XmlException instead.
            reader.ReadEndElement()
            Return tmpList
        End Function

        ''' <summary>
        ''' Reports the line and column of the node the reader currently sits on. After a
        ''' ReadElementContentAs call, that is the node following the element just read, not the
        ''' element itself.
        ''' </summary>
        Private Function GetTextReaderPosErrorMesage(reader As XmlTextReader) As String
            Return String.Format("(Line: {0}; Position:{1})", reader.LineNumber, reader.LinePosition)
        End Function

    End Class
End Namespace
