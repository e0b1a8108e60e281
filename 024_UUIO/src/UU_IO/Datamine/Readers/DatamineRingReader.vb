' Reads a Datamine ring file into DatamineRing objects, one for each sector number, and each ring
' holds holes keyed by hole number. The base reader parses the columns and records, and the
' OnFieldColumnsProcessed override rejects the file when any required column is missing. Each
' record adds one point to one hole. The first record seen for a sector sets that ring's name,
' azimuth, dip and origin, and the first record for a hole sets the hole's name and pivot. Every
' coordinate goes through the optional UnitConverter. The finished rings are exposed through
' Rings, in ascending sector order.
Imports UU_IO.Datamine.Models
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.Datamine.Readers
    Partial Public Class DatamineRingReader
        Inherits DatamineFileReader

        Private _unitConverter As UnitConverter

        ''' <summary>
        ''' A reader of the file; with a converter, the file's lengths are in its target unit and are
        ''' read in its base unit (Nothing: coordinates stay in the file's own units).
        ''' </summary>
        Public Sub New(ByVal filePath As String, ByVal converter As UnitConverter)
            MyBase.New(filePath)
            _unitConverter = converter
        End Sub
        ''' <summary>
        ''' Names in this list are lowercase because every comparison trims and lowercases the
        ''' column name first. OnFieldColumnsProcessed requires all fifteen of them.
        ''' </summary>
        Private Shared _requiredFieldNames() As String = {
            "xpivot", "ypivot", "zpivot",
            "x1", "x2", "y1", "y2", "z1", "z2",
            "sector_number", "ring_number", "hole_number", "original_hole_number",
            "azimuth", "dip"
        }

        Private _dataRings As List(Of DatamineRing)
        ''' <summary>
        ''' Rings is Nothing until Read has run.
        ''' </summary>
        Public ReadOnly Property Rings As List(Of DatamineRing)
            Get
                Return _dataRings
            End Get
        End Property

        Public Overrides Sub Read()
            MyBase.Read()
            Dim excludeRequiredFieldNames As New List(Of String)
            Dim excludeIndexes As New List(Of Integer)

            For Each fieldColumn In Me.Fields.Where(Function(_field) Not _requiredFieldNames.Contains(_field.Name.Trim().ToLower()) AndAlso Not _field.IsImplicit)
                excludeRequiredFieldNames.Add(fieldColumn.Name)
                excludeIndexes.Add(Me.Fields.IndexOf(fieldColumn))
            Next


            ' Each column index is looked up once, before the record loop. GetField lowercases
            ' both sides of the comparison, so "Azimuth" and "Dip" match the lowercase entries.
            Dim num_x1 = GetFieldIndex("x1")
            Dim num_y1 = GetFieldIndex("y1")
            Dim num_z1 = GetFieldIndex("z1")
            Dim num_ring_number = GetFieldIndex("ring_number")
            Dim num_hole_number = GetFieldIndex("hole_number")
            Dim num_original_hole_number = GetFieldIndex("original_hole_number")
            Dim num_sector_number = GetFieldIndex("sector_number")
            Dim num_azimuth = GetFieldIndex("Azimuth")
            Dim num_dip = GetFieldIndex("Dip")

            Dim num_x_pivot = GetFieldIndex("xpivot")
            Dim num_y_pivot = GetFieldIndex("ypivot")
            Dim num_z_pivot = GetFieldIndex("zpivot")

            Dim num_x2 = GetFieldIndex("x2")
            Dim num_y2 = GetFieldIndex("y2")
            Dim num_z2 = GetFieldIndex("z2")

            ' A SortedDictionary keyed by sector number makes the final list come out in ascending
            ' sector order. For example, sectors read in the order 12, 3, 7 produce rings 3, 7,
            ' 12.
            Dim ringslist As New SortedDictionary(Of Integer, DatamineRing)

            For Each _dataRecord In Me.DataRecords ' process each record (line) in the file
                Dim ringNumber = CInt(_dataRecord(num_ring_number))
                Dim holeNumber = CInt(_dataRecord(num_hole_number))

                Dim readPoint As Point3
                ' The x1/y1/z1 values become the point added to the hole, and the x2/y2/z2 values
                ' become the hole's pivot. Both are tagged with the record's ring number.
                readPoint = ToPoint3(_dataRecord(num_x1), _dataRecord(num_y1), _dataRecord(num_z1))
                Dim pointOnHole = New DatamineHole.HolePoint(readPoint.x, readPoint.y, readPoint.z, ringNumber)
                readPoint = ToPoint3(_dataRecord(num_x2), _dataRecord(num_y2), _dataRecord(num_z2))

                Dim _pivot = New DatamineHole.HolePoint(readPoint.x, readPoint.y, readPoint.z, ringNumber)

                Dim _sectorNumber = CInt(_dataRecord(num_sector_number))
                ' Later records of the same sector leave the ring's name, azimuth, dip and origin
                ' unchanged. The origin comes from the pivot columns.
                If Not ringslist.ContainsKey(_sectorNumber) Then
                    Dim _dmRing As New DatamineRing()
                    _dmRing.Name = _sectorNumber.ToString()

                    _dmRing.Azimuth = _dataRecord(num_azimuth)
                    _dmRing.Dip = _dataRecord(num_dip)

                    readPoint = ToPoint3(_dataRecord(num_x_pivot), _dataRecord(num_y_pivot), _dataRecord(num_z_pivot))
                    _dmRing.Origin = readPoint
                    ringslist.Add(_sectorNumber, _dmRing)
                End If

                ' Only the first record of a hole sets its name and pivot. The name is
                ' original_hole_number formatted as a Double, so 4 becomes "4". Later records of
                ' that hole only append their x1/y1/z1 point, so the points keep file order.
                If Not ringslist(_sectorNumber).Holes.ContainsKey(holeNumber) Then
                    Dim _dhole As New DatamineHole
                    _dhole.Name = CDbl(_dataRecord(num_original_hole_number)).ToString()
                    _dhole.Points.Add(pointOnHole)
                    _dhole.Pivot = _pivot
                    ringslist(_sectorNumber).Holes.Add(holeNumber, _dhole)
                Else
                    ringslist(_sectorNumber).Holes(holeNumber).Points.Add(pointOnHole)
                End If

            Next

            _dataRings = New List(Of DatamineRing)
            For Each kvp In ringslist
                _dataRings.Add(kvp.Value)
            Next

        End Sub

        ''' <summary>
        ''' Each coordinate is converted separately with ConvertToBase. Without a converter, the
        ''' values pass through unchanged.
        ''' </summary>
        Private Function ToPoint3(ByVal c As Double, ByVal e As Double, ByVal f As Double) As Point3
            If _unitConverter IsNot Nothing Then
                Dim x = _unitConverter.ConvertToBase(c)
                Dim y = _unitConverter.ConvertToBase(e)
                Dim z = _unitConverter.ConvertToBase(f)
                Return New Point3(x, y, z)
            Else
                Return New Point3(c, e, f)
            End If

        End Function

        Private Function GetFieldIndex(ByVal fieldName As String) As Integer
            Return Fields.IndexOf(GetField(fieldName))
        End Function

        ''' <summary>
        ''' Find returns the first match, so when two columns share a name, the earlier one wins.
        ''' </summary>
        Private Function GetField(ByVal fieldName As String) As DMFieldColumn
            Return Fields.Find(Function(field) field.Name.Trim().ToLower() = fieldName.ToLower())
        End Function

        Protected Overrides Sub OnFieldColumnsProcessed()
            MyBase.OnFieldColumnsProcessed()
            ' The check passes only when the number of columns whose trimmed, lowercased name
            ' appears in the list equals the fifteen required names. Otherwise it throws, with the
            ' file name attached to the exception.
            If Me.Fields.Where(Function(_field) _requiredFieldNames.Contains(_field.Name.Trim().ToLower())).Count() <> _requiredFieldNames.Count Then
                Throw New InvalidRingFileFormatException("One or more of the required fields were not found in the record", Me.FileName)
            End If

        End Sub

        Partial Public Class InvalidRingFileFormatException
            Inherits System.Exception

            Public Sub New()
            End Sub

            Public Sub New(ByVal message As String)
                MyBase.New(message)
            End Sub

            ''' <summary>
            ''' This overload stores the path of the file that failed, so a handler can report which
            ''' file was rejected.
            ''' </summary>
            Public Sub New(ByVal message As String, ByVal filePath As String)
                MyBase.New(message)
                Me.FilePath = filePath
            End Sub

            Private _filePath As String

            Public Property FilePath() As String
                Get
                    Return _filePath
                End Get
                Set(ByVal value As String)
                    _filePath = value
                End Set
            End Property

        End Class
    End Class
End Namespace
