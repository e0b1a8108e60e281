' Reads an XML file of surveyed holes into the ring list held by the base reader. Load advances to
' the first RingSet element and hands it to ReadNodeRingSet, which sends each child element to the
' date, creator, matrix or holes reader. Each of those readers consumes nodes until the end tag of
' the element it started on, so the calling loop resumes right after it. Hole readers append to
' currentHoles and the matrix reader sets currentMatrix. Load then wraps the collected holes into
' one new Ring and records the matrix under that ring's id.
Imports System.Xml
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports calmeZo.Utilities.Strings

Namespace UU_IO
''' <summary>
''' Each successful Load appends exactly one Ring to _rings and one entry to
''' dRingTransformationMatrices.
''' </summary>
Public Class SurveyedHolesIREDESReader
    Inherits AbstractRingReader

    ''' <summary>
    ''' Header text filled by ReadNodeCreator; each field keeps the last value read and is left
    ''' unchanged when the file has no matching element.
    ''' </summary>
    Private _companyOrClient As String
    Private _projectName As String
    Private _startedBy As String
    Private _clientDepartment As String
    ''' <summary>
    ''' Name for the ring that Load creates: taken from the Description element (made unique against
    ''' existing ring ids), or generated in Load when still empty.
    ''' </summary>
    Private _firstRingName As String
    Private _ringSetName As String
    Private _ringName As String

    ''' <summary>
    ''' Matrix set by ReadNodeTransformationMatrix during parsing; Load stores it under the id of
    ''' the ring it creates.
    ''' </summary>
    Private currentMatrix As Matrix4
    ''' <summary>
    ''' Holes appended by ReadNodeHole while parsing; Load clears it first, so each ring gets only
    ''' the holes from its own file.
    ''' </summary>
    Private currentHoles As List(Of Hole)
    ''' <summary>
    ''' Ring id to transformation matrix; read by TransformationMatrix and
    ''' TransformationMatrixIncluded.
    ''' </summary>
    Private dRingTransformationMatrices As Dictionary(Of String, Matrix4)

    ''' <summary>
    ''' True when any stored matrix differs from the identity; an empty dictionary, or one holding
    ''' only identity matrices, gives False.
    ''' </summary>
    Public ReadOnly Property TransformationMatrixIncluded As Boolean
        Get
            Return dRingTransformationMatrices.Where(Function(matrix) matrix.Value.IsIdentity = False).Count() > 0
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for a null or empty id, Identity for an id with no stored entry (for example
    ''' a ring this reader never loaded), and otherwise the stored matrix.
    ''' </summary>
    Public Function TransformationMatrix(ringID As String) As Matrix4
        If String.IsNullOrEmpty(ringID) Then
            TransformationMatrix = Nothing
        ElseIf Not dRingTransformationMatrices.ContainsKey(ringID) Then
            TransformationMatrix = Matrix4.Identity
        Else
            TransformationMatrix = dRingTransformationMatrices(ringID)
        End If

    End Function

    ''' <summary>
    ''' Gets the file contents through CheckInitialFile, parses the first RingSet, then builds one
    ''' ring from the holes collected during parsing.
    ''' </summary>
    Public Overrides Sub Load(fileName As String)
        Dim inputFile As SurveyedFileContents = Me.CheckInitialFile(fileName)

        ' Holes from an earlier Load would otherwise be added to this file's ring as well.
        If currentHoles IsNot Nothing Then currentHoles.Clear()

        ' The name table, namespace manager and context are needed by the XmlTextReader
        ' constructor that parses the contents as an element fragment.
        Dim nt As New NameTable
        Dim nsmgr As New XmlNamespaceManager(nt)
        Dim context As New XmlParserContext(Nothing, nsmgr, Nothing, XmlSpace.None)
        Dim rtr As XmlTextReader = Nothing

        Try
            Dim ringSetMissing As Boolean = True
            rtr = New XmlTextReader(inputFile.FileContents, XmlNodeType.Element, context)
            ' Stops the reader from resolving external resources that the document refers to.
            rtr.XmlResolver = Nothing
            ' Drops whitespace nodes, so every loop below sees only elements, text and end tags.
            rtr.WhitespaceHandling = WhitespaceHandling.None
            ' After ReadNodeRingSet returns, the reader sits on the RingSet end tag, so the next
            ' pass takes the EndElement branch and exits; any later RingSet is never read.
            While (rtr IsNot Nothing) AndAlso Not rtr.EOF
                If rtr.NodeType = XmlNodeType.Element AndAlso rtr.Name.Equals("RingSet") Then
                    ' nested loop, more details for this node type
                    Call ReadNodeRingSet(rtr, inputFile)
                    ringSetMissing = False
                ElseIf rtr.NodeType = XmlNodeType.EndElement AndAlso rtr.Name.Equals("RingSet") Then
                    Exit While
                Else
                    rtr.Read()
                End If
            End While
            ' A document with no RingSet element is rejected here, before any ring is built.
            If ringSetMissing Then
                Throw New RingReaderException("")
            End If
            rtr.Close()
        Catch ex As XmlException
            ' The reader is closed before the XML error is passed on to the caller.
            If rtr IsNot Nothing Then rtr.Close()
            Throw ex
        End Try

        ' When no Description gave a name, one is derived from "Ring" through GetUniqueName
        ' against the ids of rings already held.
        If String.IsNullOrEmpty(_firstRingName) Then _firstRingName = "Ring".GetUniqueName(_rings.Select(Function(r) r.Id).ToList, False, 0, False)

        Dim currentRing As New Ring(_firstRingName)

        ' Add holes to ring
        For Each hole As Hole In currentHoles
            currentRing.Holes.Add(hole)
        Next

        ' The ring is added before its matrix is recorded, and its Id becomes the dictionary key;
        ' Dictionary.Add throws if that key is already present.
        _rings.Add(currentRing)

        ' For Each pair (ringID, TransformationMatrix)
        dRingTransformationMatrices.Add(currentRing.Id, currentMatrix)

    End Sub

    ''' <summary>
    ''' Dispatches the children of a RingSet until its end tag. alNeccessaryNodes maps each required
    ''' element to True while it is still missing. Each handler sets its entry to False. After the
    ''' loop, any entry still True raises a missing-element error.
    ''' </summary>
    Private Sub ReadNodeRingSet(rtr As XmlTextReader, ByRef inputFile As SurveyedFileContents)
        Dim elementName As String
        Dim alNeccessaryNodes As Dictionary(Of String, Boolean)
        Dim newRingName As String

        elementName = rtr.Name
        If Not elementName.Equals("RingSet") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(elementName), MyPosition(rtr)))
        End If

        ' Every required entry starts as True, meaning not yet seen.
        alNeccessaryNodes = New Dictionary(Of String, Boolean)
        alNeccessaryNodes.Add("", True)
        alNeccessaryNodes.Add("Cutfaces", True)
        alNeccessaryNodes.Add("Description", True)

        Do While (rtr IsNot Nothing) AndAlso Not rtr.EOF
            If rtr.NodeType = XmlNodeType.Element Then
                Select Case rtr.Name
                    ' Both date elements share one reader; in ReadNodeCreationDate a Created value
                    ' read later in the document overwrites an earlier one.
                    Case "CreationDate", "ModifDate"
                        Call ReadNodeCreationDate(rtr, inputFile)
                    Case ""
                        Call ReadNodeChildOfRingSet(rtr, inputFile)
                    Case "", ""
                        If Not alNeccessaryNodes("") Then
                            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyUnexpectedElement(rtr.Name), MyPosition(rtr)))
                        End If
                        Call ReadNodeTransformationMatrix(rtr, inputFile)
                        alNeccessaryNodes("") = False
                    Case "Cutfaces", "Holes"
                        ' Only one holes block is accepted; a second Cutfaces or Holes element is
                        ' reported as unexpected at its position.
                        If alNeccessaryNodes("Cutfaces") Then
                            Call ReadNodeHoles(rtr, inputFile)
                            alNeccessaryNodes("Cutfaces") = False
                        Else
                            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyUnexpectedElement(rtr.Name), MyPosition(rtr)))
                        End If
                    Case "Description", ""
                        ' The description text becomes the ring name after GetUniqueName is
                        ' applied with the ids of rings already in _rings.
                        newRingName = rtr.ReadElementContentAsString()
                        _firstRingName = newRingName.GetUniqueName(_rings.Select(Function(r) r.Id).ToList, True, 0, False)
                        alNeccessaryNodes("Description") = False
                    ' Unknown elements are stepped over one node at a time, so their children are
                    ' also visited by this Select.
                    Case Else
                        rtr.Read()
                End Select
            ElseIf rtr.NodeType = XmlNodeType.EndElement AndAlso rtr.Name.Equals("RingSet") Then
                Exit Do
            Else
                rtr.Read()
            End If
        Loop

        ' Checking if all neccessary nodes are were not found
        For Each entry As KeyValuePair(Of String, Boolean) In alNeccessaryNodes
            ' Runs with the reader on the RingSet end tag, so MyPosition reports that location for
            ' any missing element.
            If entry.Value Then Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyMissingElement(entry.Key), MyPosition(rtr)))
        Next
    End Sub

    ''' <summary>
    ''' Moves to the first ID descendant and stores its text as the ring-set id. If there is none,
    ''' ReadToDescendant leaves the reader on this element's end tag and the Name check skips the
    ''' read. Children after ID are left to the RingSet loop.
    ''' </summary>
    Private Sub ReadNodeChildOfRingSet(rtr As XmlTextReader, ByRef inputFile As SurveyedFileContents)

        Dim elementName As String = rtr.Name

        If Not elementName.Equals("") AndAlso Not rtr.Name.Equals("") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(elementName), MyPosition(rtr)))
        End If

        rtr.ReadToDescendant("ID")
        If rtr.Name.Equals("ID") Then
            _ringSetId = rtr.ReadElementContentAsString()
        End If

    End Sub

    ''' <summary>
    ''' Handles both CreationDate and ModifDate. Only a Created element sets the file date; the
    ''' program identifier is read as text and skipped.
    ''' </summary>
    Private Sub ReadNodeCreationDate(rtr As XmlTextReader, ByRef inputFile As SurveyedFileContents)
        Dim elementname As String
        Dim value As String
        Dim creationDate As Date

        elementname = rtr.Name()
        If Not elementname.Equals("CreationDate") AndAlso Not rtr.Name.Equals("ModifDate") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(elementname), MyPosition(rtr)))
        End If

        ' Loops until the end tag that matches the starting name. ReadElementContentAs* calls move
        ' past their own element, so no extra Read is needed after them.
        Do While rtr.NodeType <> XmlNodeType.EndElement OrElse Not rtr.Name.Equals(elementname)

            If rtr.NodeType = XmlNodeType.Element Then
                value = rtr.Name

                Select Case value
                    Case "ModProgID"
                        ' The program identifier is plain text and is not part of the date.
                        rtr.Read()

                    Case "Created"
                        Try
                            ' The text must be in XML dateTime form; a FormatException is rethrown
                            ' as RingReaderException carrying the element name and position.
                            creationDate = rtr.ReadElementContentAsDateTime
                            If inputFile IsNot Nothing Then inputFile.FileCreationDate = creationDate
                        Catch ex As FormatException
                            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyInvalidValue(value), MyPosition(rtr), ex.Message))
                        End Try

                    Case "Creator", ""
                        Call ReadNodeCreator(rtr, inputFile)

                    Case Else
                        rtr.Read()
                End Select

            Else

                rtr.Read()

            End If

        Loop

    End Sub

    ''' <summary>
    ''' Copies the creator's child texts into the header fields and skips unknown children until the
    ''' Creator end tag.
    ''' </summary>
    Private Sub ReadNodeCreator(rtr As XmlTextReader, ByRef inputFile As SurveyedFileContents)
        Dim elementname As String

        elementname = rtr.Name()
        If Not elementname.Equals("Creator") AndAlso Not rtr.Name.Equals("") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(elementname), MyPosition(rtr)))
        End If

        Do While rtr.NodeType <> XmlNodeType.EndElement OrElse Not rtr.Name.Equals(elementname)
            If rtr.NodeType = XmlNodeType.Element Then
                Select Case rtr.Name
                    Case "", ""
                        _projectName = rtr.ReadElementContentAsString()
                    Case "", ""
                        _startedBy = rtr.ReadElementContentAsString()
                    Case "", ""
                        _clientDepartment = rtr.ReadElementContentAsString()
                    Case "", ""
                        _companyOrClient = rtr.ReadElementContentAsString()
                    Case Else
                        rtr.Read()
                End Select
            Else
                rtr.Read()
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Collects row elements in document order until this element's end tag, then builds the matrix
    ''' and stores it in currentMatrix.
    ''' </summary>
    Private Sub ReadNodeTransformationMatrix(rtr As XmlTextReader, ByRef inputFile As SurveyedFileContents)

        Dim elementname As String
        Dim matrixRows As List(Of Double())
        Dim matrix As Matrix4

        elementname = rtr.Name()
        If Not elementname.Equals("") AndAlso Not rtr.Name.Equals("") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(elementname), MyPosition(rtr)))
        End If

        matrixRows = New List(Of Double())

        Do While rtr.NodeType <> XmlNodeType.EndElement OrElse Not rtr.Name.Equals(elementname)
            If rtr.NodeType = XmlNodeType.Element Then
                Select Case rtr.Name
                    Case "", ""
                        matrixRows.Add(ReadNodeMatrixRow(rtr))
                    Case "", ""
                        _ringName = rtr.ReadElementContentAsString()
                    Case Else
                        rtr.Read()
                End Select
            Else
                rtr.Read()
            End If
        Loop

        ' The arguments take matrixRows(r)(c) with r changing fastest, so each file row becomes a
        ' column of the argument order. For example, a first row {a, b, c, d} fills arguments 1,
        ' 5, 9 and 13. At least four rows are needed; rows beyond the fourth are ignored.
        matrix = New Matrix4(matrixRows(0)(0), matrixRows(1)(0), matrixRows(2)(0), matrixRows(3)(0),
                             matrixRows(0)(1), matrixRows(1)(1), matrixRows(2)(1), matrixRows(3)(1),
                             matrixRows(0)(2), matrixRows(1)(2), matrixRows(2)(2), matrixRows(3)(2),
                             matrixRows(0)(3), matrixRows(1)(3), matrixRows(2)(3), matrixRows(3)(3))
        currentMatrix = matrix

    End Sub

    ''' <summary>
    ''' Reads the four components of one matrix row in any order, each at most once. A repeated
    ''' component, or any of the four missing at the end tag, raises RingReaderException. The result
    ''' is always in X, Y, Z, W order.
    ''' </summary>
    Private Function ReadNodeMatrixRow(rtr As XmlTextReader) As Double()
        Dim elementname As String

        Dim cX As Double?
        Dim cY As Double?
        Dim cZ As Double?
        Dim cW As Double?

        elementname = rtr.Name()
        If Not elementname.Equals("") AndAlso Not rtr.Name.Equals("") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(elementname), MyPosition(rtr)))
        End If

        Do While rtr.NodeType <> XmlNodeType.EndElement OrElse Not rtr.Name.Equals(elementname)
            If rtr.NodeType = XmlNodeType.Element Then
                Select Case rtr.Name
                    Case "", ""
                        If cX IsNot Nothing Then
                            Throw New RingReaderException(String.Format(My.Resources.String_Error_XAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord, MyPosition(rtr)))
                        Else
                            cX = rtr.ReadElementContentAsDouble()
                        End If
                    Case "", ""
                        If cY IsNot Nothing Then
                            Throw New RingReaderException(String.Format(My.Resources.String_Error_YAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord, MyPosition(rtr)))
                        Else
                            cY = rtr.ReadElementContentAsDouble()
                        End If
                    Case "", ""
                        If cZ IsNot Nothing Then
                            Throw New RingReaderException(String.Format(My.Resources.String_Error_ZAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord, MyPosition(rtr)))
                        Else
                            cZ = rtr.ReadElementContentAsDouble()
                        End If
                    Case "", ""
                        If cW IsNot Nothing Then
                            Throw New RingReaderException(String.Format("", MyPosition(rtr)))
                        Else
                            cW = rtr.ReadElementContentAsDouble()
                        End If
                    Case Else
                        rtr.Read()
                End Select
            Else
                rtr.Read()
            End If
        Loop

        ' Check if the coordinates are not complete
        If cX Is Nothing OrElse cY Is Nothing OrElse cZ Is Nothing OrElse cW Is Nothing Then
            Throw New RingReaderException(String.Format(My.Resources.String_Error_IncompleteNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord, MyPosition(rtr)))
        End If

        Return New Double() {cX.Value, cY.Value, cZ.Value, cW.Value}

    End Function

    ''' <summary>
    ''' Reads holes until the end tag of the Cutfaces or Holes element it started on, passing each
    ''' hole element to ReadNodeHole.
    ''' </summary>
    Private Sub ReadNodeHoles(rtr As XmlTextReader, ByRef inputFile As SurveyedFileContents)
        Dim elementname As String

        elementname = rtr.Name
        If Not elementname.Equals("Cutfaces") AndAlso Not rtr.Name.Equals("Holes") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(elementname), MyPosition(rtr)))
        End If

        Do While rtr.NodeType <> XmlNodeType.EndElement OrElse Not rtr.Name.Equals(elementname)

            ' A self-closing element never produces an EndElement. A self-closing container would
            ' leave the loop waiting for an end tag that never comes, so any empty element met
            ' here is rejected.
            If rtr.IsEmptyElement Then
                Throw New RingReaderException(String.Format("", MyPosition(rtr)))
            End If

            If rtr.NodeType = XmlNodeType.Element Then
                Select Case rtr.Name
                    Case "Hole", ""
                        Call ReadNodeHole(rtr, inputFile)
                    Case Else
                        rtr.Read()
                End Select
            Else
                rtr.Read()
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Builds one straight hole from the name, start point, end point and direction sign, then
    ''' appends it to currentHoles. Any field missing from the file keeps the default set below: an
    ''' empty name, the origin, or a positive direction.
    ''' </summary>
    Private Sub ReadNodeHole(rtr As XmlTextReader, ByRef inputFile As SurveyedFileContents)
        Dim holeName As String
        Dim dirIsPositive As Boolean
        Dim elementname As String
        Dim collarCoord As Point3
        Dim pointEnd As Point3
        Dim logHole As Hole

        elementname = rtr.Name()
        If Not elementname.Equals("Hole") AndAlso Not rtr.Name.Equals("") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(elementname), MyPosition(rtr)))
        End If

        holeName = String.Empty
        collarCoord = Point3.Origin
        pointEnd = Point3.Origin
        dirIsPositive = True

        Do While rtr.NodeType <> XmlNodeType.EndElement OrElse Not rtr.Name.Equals(elementname)

            If rtr.NodeType = XmlNodeType.Element Then
                Select Case rtr.Name
                    Case "Name", ""
                        holeName = rtr.ReadElementContentAsString()
                    Case "StartingPoint", ""
                        collarCoord = ReadNodeCoord(rtr)
                    Case "EndingPoint", ""
                        pointEnd = ReadNodeCoord(rtr)
                    Case "Direction", ""
                        ' Only the sign matters: values above zero count as positive, and zero or
                        ' a negative value counts as non-positive.
                        dirIsPositive = rtr.ReadElementContentAsDouble() > 0
                    Case Else
                        rtr.Read()
                End Select
            Else
                rtr.Read()
            End If

        Loop

        ' Applied after the loop, so element order does not matter. With Direction -1, start
        ' (1,2,3) and end (4,5,6), the end becomes (1,2,3), which gives a zero-length hole.
        If Not dirIsPositive Then
            pointEnd = New Point3(collarCoord.x, collarCoord.y, collarCoord.z)
        End If

        logHole = HoleFactory.NewStraightHole(holeName, collarCoord, pointEnd, Double.NaN, True)
        ' The survey date is copied from inputFile.FileCreationDate, which a Created element may
        ' have set while the header was read.
        If logHole.Surveyed IsNot Nothing Then
            logHole.Surveyed.Details.DateSurveyed = inputFile.FileCreationDate
        End If
        currentHoles.Add(logHole)

    End Sub

    ''' <summary>
    ''' Reads X, Y and Z once each until the end tag of the start or end point. A duplicate raises
    ''' RingReaderException; because that exception is not a FormatException, it passes straight
    ''' through the Catch blocks. Non-numeric text is wrapped together with its position.
    ''' </summary>
    Private Function ReadNodeCoord(rtr As XmlTextReader) As Point3
        Dim elementname As String

        Dim cX As Double?
        Dim cY As Double?
        Dim cZ As Double?

        elementname = rtr.Name()
        If Not rtr.Name.Equals("StartingPoint") AndAlso Not rtr.Name.Equals("") AndAlso Not rtr.Name.Equals("EndingPoint") AndAlso Not rtr.Name.Equals("") Then
            Throw New RingReaderException(String.Format(My.Resources.String_FileFormat_UnknownE1_E2, MyElementName(""), MyPosition(rtr)))
        End If

        cX = Nothing
        cY = Nothing
        cZ = Nothing

        Do While rtr.NodeType <> XmlNodeType.EndElement OrElse Not rtr.Name.Equals(elementname)
            If rtr.NodeType = XmlNodeType.Element Then
                Select Case rtr.Name
                    Case "X", ""
                        Try
                            If cX IsNot Nothing Then
                                Throw New RingReaderException(String.Format("", MyPosition(rtr)))
                            End If
                            cX = rtr.ReadElementContentAsDouble()
                        Catch ex As FormatException
                            Throw New RingReaderException(String.Format("", ex.Message, MyPosition(rtr)))
                        End Try
                    Case "Y", ""
                        Try
                            If cY IsNot Nothing Then
                                Throw New RingReaderException(String.Format("", MyPosition(rtr)))
                            End If
                            cY = rtr.ReadElementContentAsDouble()
                        Catch ex As FormatException
                            Throw New RingReaderException(String.Format("", ex.Message, MyPosition(rtr)))
                        End Try
                    Case "Z", ""
                        Try
                            If cZ IsNot Nothing Then
                                Throw New RingReaderException(String.Format("", MyPosition(rtr)))
                            End If
                            cZ = rtr.ReadElementContentAsDouble()
                        Catch ex As FormatException
                            Throw New RingReaderException(String.Format("", ex.Message, MyPosition(rtr)))
                        End Try
                    Case Else
                        rtr.Read()
                End Select
            Else
                rtr.Read()
            End If
        Loop

        ' Check if the coordinates are not complete
        If (cX Is Nothing OrElse cY Is Nothing OrElse cZ Is Nothing) Then
            Throw New RingReaderException(String.Format("", elementname, MyPosition(rtr)))
        End If

        Return New Point3(cX.Value, cY.Value, cZ.Value)

    End Function

    ''' <summary>
    ''' These helpers only place names or positions into text for the error messages thrown above.
    ''' </summary>
    Private Function MyMissingElement(elementName As String, parentName As String) As String
        Return String.Format("", elementName, parentName)
    End Function

    Private Function MyMissingElement(elementName As String) As String
        Return String.Format("", elementName)
    End Function

    Private Function MyUnexpectedElement(elementName As String, parentName As String) As String
        Return String.Format("", elementName, parentName)
    End Function

    Private Function MyUnexpectedElement(elementName As String) As String
        Return String.Format("", elementName)
    End Function

    ''' <summary>
    ''' Line and column are reported only while the reader has not reached the end of the input;
    ''' after that a fixed text is used instead.
    ''' </summary>
    Private Function MyPosition(rtr As XmlTextReader) As String
        Dim position As String

        If Not rtr.EOF Then
            position = String.Format("", rtr.LineNumber, rtr.LinePosition)
        Else
            position = ""
        End If

        Return position
    End Function

    Private Function MyInvalidValue(elementName As String) As String
        Return String.Format("", elementName)
    End Function

    Private Function MyElementName(elementName As String) As String
        Return String.Format("", elementName)
    End Function
End Class
End Namespace
