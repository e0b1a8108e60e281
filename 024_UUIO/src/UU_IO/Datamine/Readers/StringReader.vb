Imports calmeZo.Utilities
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Namespace UU_IO.Datamine.Readers
''' <summary>
''' A class to read strings from a Datamine file.
''' </summary>
Public Class StringReader
    Inherits DatamineFileReader

    Private units As UnitConverter

    ''' <summary>
    ''' The collector of strings read from the file.
    ''' </summary>
    Private m_strings As List(Of PiecewiseLinearPath3)

    ''' <summary>
    ''' The collector of per-string attributes associated with read strings.
    ''' </summary>
    Private m_stringsAndAttributes As List(Of Tuple(Of PiecewiseLinearPath3, Double()))

    Private m_perStringAttributes As String()

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal fileName As String)
        MyBase.New(fileName)
    End Sub

    ''' <summary>
    ''' Coordinates are converted to the converter's base unit; Nothing keeps them as read.
    ''' </summary>
    Public Sub New(ByVal fileName As String, ByVal units As UnitConverter)
        MyBase.New(fileName)
        Me.units = units
    End Sub

    ''' <summary>
    ''' The strings read from the file.
    ''' </summary>
    ''' <value>Strings constructed from the values loaded from the file.</value>
    Public ReadOnly Property Strings As List(Of PiecewiseLinearPath3)
        Get
            ' Nothing until Read has run.
            Return Me.m_strings
        End Get
    End Property

    Public ReadOnly Property StringsAndAttributes As List(Of Tuple(Of PiecewiseLinearPath3, Double()))
        Get
            Return Me.m_stringsAndAttributes
        End Get
    End Property

    ''' <summary>
    ''' Names of the per-string attribute columns to import, or <c>Nothing</c> to import none.
    ''' </summary>
    ''' <value>Current names or absence of names of per-string property columns to import.</value>
    Public Property PerStringAttributes As String()
        Get
            Return Me.m_perStringAttributes
        End Get
        Set(value As String())
            Me.m_perStringAttributes = value
        End Set
    End Property

    Public Overrides Sub Read()
        ' Mapping from string ID to (string points, attribute array) for that string ID.
        Dim stringDictionary As Dictionary(Of Integer, Tuple(Of SortedDictionary(Of Integer, Point3), Double()))
        ' Want to map string color to readable string ID.
        Dim colorMap As Dictionary(Of Integer, System.Drawing.Color)

        ' This call comes before any column lookup, since every index below is taken from Fields.
        MyBase.Read()

        ' Identify whatever columns we need to read.
        Dim columnNames As New List(Of String)
        Dim columnReadIndices As New List(Of Integer)
        ' Explicit columns other than the coordinate and ID columns.
        For Each aColorField As DMFieldColumn In Me.Fields.Where(Function(field As DMFieldColumn)
                                                                     Return Not StringReader.reservedAttributeColumnNames.Contains(field.Name.Trim.ToLower, StringComparer.OrdinalIgnoreCase) AndAlso Not field.IsImplicit
                                                                 End Function)
            columnNames.Add(aColorField.Name)
            columnReadIndices.Add(Me.Fields.IndexOf(aColorField))
        Next
        ' Set up collector
        Me.m_strings = New List(Of PiecewiseLinearPath3)
        Me.m_stringsAndAttributes = New List(Of Tuple(Of PiecewiseLinearPath3, Double()))

        ' Get index of X, Y, Z coordinates, Ids, Color, and any attribute columns
        Dim xIdx As Integer = GetColumnIndexByName("XC")
        Dim yIdx As Integer = GetColumnIndexByName("YC")
        Dim zIdx As Integer = GetColumnIndexByName("ZC")
        Dim idIdx As Integer = GetColumnIndexByName("LENGTH")
        Dim subIdx As Integer = GetColumnIndexByName("IPATH")
        ' A missing Color column leaves colorIdx at -1, because Find yields Nothing and IndexOf
        ' then finds no match. Colour handling is skipped in that case.
        Dim colorIdx As Integer = GetColumnIndexByName("ICODE")

        Dim perStringAttributeColumnsToRead As Integer() = Nothing
        ' What about attribute columns?
        If Me.m_perStringAttributes IsNot Nothing Then
            ' indices in fields, if specified.
            perStringAttributeColumnsToRead = New Integer(0 To Me.m_perStringAttributes.Count - 1) {}
            For pa As Integer = 0 To Me.m_perStringAttributes.Count - 1
                perStringAttributeColumnsToRead(pa) = GetColumnIndexByName(Me.m_perStringAttributes(pa))
            Next
        End If
        stringDictionary = New Dictionary(Of Integer, Tuple(Of SortedDictionary(Of Integer, Point3), Double()))
        colorMap = New Dictionary(Of Integer, System.Drawing.Color)

        Dim colorPalette As New DatamineColorPaletteMap

        ' Result collector
        Dim xYZ As Point3
        For Each record As List(Of Object) In Me.DataRecords
            ' Get X, Y Z, as specified or converted
            If Me.units Is Nothing Then
                xYZ = New Point3(CType(record(xIdx), Double),
                                 CType(record(yIdx), Double),
                                 CType(record(zIdx), Double))
            Else
                Dim x As Double = units.ConvertToBase(CType(record(xIdx), Double))
                Dim y As Double = units.ConvertToBase(CType(record(yIdx), Double))
                Dim z As Double = units.ConvertToBase(CType(record(zIdx), Double))
                xYZ = New Point3(x, y, z)
            End If

            ' Get the corresponding string Id from the record
            Dim id As Integer = CInt(CDbl(record(idIdx)))
            Dim subId As Integer = CInt(CDbl(record(subIdx)))

            ' Also, perhaps do color...
            Dim color As Integer
            If colorIdx >= 0 Then
                color = ReaderMethods.CorrectOutOfRangeInteger(Convert.ToDouble(record(colorIdx)))
                Dim stringColor As System.Drawing.Color = colorPalette.GetColor(color)
                ' Every record overwrites the colour for its SUBID, so the last record of a string
                ' sets that string's colour.
                If colorMap.ContainsKey(subId) Then
                    colorMap(subId) = stringColor
                Else
                    colorMap.Add(subId, stringColor)
                End If
            End If

            ' Use the attributes indexes to assemble a value array for the current row.
            Dim perStringAttributeValues As Double()
            ' Stays Nothing when PerStringAttributes is Nothing, so each stored attribute array is
            ' Nothing too.
            perStringAttributeValues = Nothing
            If perStringAttributeColumnsToRead IsNot Nothing Then
                perStringAttributeValues = New Double(0 To perStringAttributeColumnsToRead.Count - 1) {}
                For pa As Integer = 0 To perStringAttributeValues.Count - 1
                    perStringAttributeValues(pa) = CType(record(perStringAttributeColumnsToRead(pa)), Double)
                Next
            End If

            ' If we hadn't seen the string ID already, add a new pair.
            If Not stringDictionary.ContainsKey(subId) Then
                ' Attribute values come from the first record seen for each SUBID. Values on later
                ' records of the same string are read but discarded.
                stringDictionary.Add(subId,
                                     New Tuple(Of SortedDictionary(Of Integer, Point3),
                                                  Double())(New SortedDictionary(Of Integer, Point3),
                                                            perStringAttributeValues))
            End If
            ' Get the  string point map for the current sub-string ID.
            With stringDictionary(subId).Item1
                ' Add point to dictionary, frag Id as key and point as value.
                If Not .ContainsKey(id) Then
                    .Add(id, xYZ)
                End If
            End With
        Next

        ' Now, per-string dictionary consolidated into one instance, assign each to a sequence of points.
        For Each aStringPair As KeyValuePair(Of Integer, Tuple(Of SortedDictionary(Of Integer, Point3), Double())) In stringDictionary
            Dim ptsInString As New List(Of Point3)
            ' SortedDictionary enumerates keys in ascending order, so vertices follow point ID
            ' rather than record order in the file.
            For Each anIDAndPoint As KeyValuePair(Of Integer, Point3) In aStringPair.Value.Item1
                ptsInString.Add(anIDAndPoint.Value)
            Next anIDAndPoint
            ' A string needs at least two points to form a path. Single-point strings are dropped
            ' along with their colour and attribute values.
            If ptsInString.Count > 1 Then
                Dim newString = New PiecewiseLinearPath3(ptsInString)
                If colorMap.ContainsKey(aStringPair.Key) Then
                    '  Set the color property from the point list if present.
                    newString.ImportedColor = colorMap(aStringPair.Key)
                End If
                Me.m_strings.Add(newString)
                ' The same path instance goes into both lists at the same position, so Strings(i)
                ' pairs with StringsAndAttributes(i).
                Me.m_stringsAndAttributes.Add(New Tuple(Of PiecewiseLinearPath3, Double())(newString, aStringPair.Value.Item2))
            End If
        Next
    End Sub

    Private Function GetColumnIndexByName(ByVal columnName As String) As Integer
        Return Me.Fields.IndexOf(Me.GetColumnByName(columnName))
    End Function

    Private Function GetColumnByName(ByVal columnName As String) As DMFieldColumn
        Return Me.Fields.Find(Function(field As DMFieldColumn)
                                  ' Only the field name is trimmed and lowercased, so a request
                                  ' for "X" matches a field named " x ".
                                  Return field.Name.Trim.ToLower = columnName.ToLower
                              End Function)
    End Function

    Private Shared ReadOnly reservedAttributeColumnNames As String() = {"XC", "YC", "ZC", "LENGTH", "IPATH"}
    Protected Overrides Sub OnFieldColumnsProcessed()
        MyBase.OnFieldColumnsProcessed()

        ' throw exception if we don't have x, y, z.
        If Me.Fields.Where(Function(field As DMFieldColumn)
                               Return StringReader.reservedAttributeColumnNames.Contains(field.Name.Trim.ToLower, StringComparer.OrdinalIgnoreCase)
                           End Function).Count <>
        StringReader.reservedAttributeColumnNames.Count Then
            Throw New Exception("Not solids records in string file; aborting.")
        End If
    End Sub
End Class
End Namespace
