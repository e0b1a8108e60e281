' Builds a BlockModel from a Datamine block model file once the base reader has loaded its fields
' and records. Read takes the grid origin, block counts and parent block size from the default
' values of the reserved fields, converting feet to metres when IsMetric is false. Numeric,
' non-reserved stored fields become per-block attributes, located in each record by their position
' among the stored fields. When xinc is implicit, each record fills a whole block by its ijk
' index; otherwise each record adds a sub-cell with its own offset and size.
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.Datamine.Readers
  Public Class BlockModelReader
    Inherits DatamineFileReader

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(fileName As String)
      MyBase.New(fileName)
    End Sub

    Public ReadOnly Property BlockModel As BlockModel
    Public Property IsMetric As Boolean

    ''' <summary>
    ''' Cells whose size vector has a magnitude at or below this are not inserted.
    ''' </summary>
    Private Const Epsilon As Double = .000001

    ''' <summary>
    ''' These fields describe grid geometry, not block values, so they never become attributes, and
    ''' OnFieldColumnsProcessed requires them. Field names are trimmed and lowercased before being
    ''' compared with this list.
    ''' </summary>
    Private Shared ReservedBmAttributes As String() = {"ijk", "xinc", "yinc", "zinc", "fxcell", "fycell", "fzcell", "xc", "yc", "zc", "nx", "ny", "nz"}

    Public Overrides Sub ReadHeader()
      MyBase.ReadHeader()
    End Sub

    ''' <summary>
    ''' IsMetric must be set before calling, because every length read here is converted from feet
    ''' when it is false.
    ''' </summary>
    Public Overrides Sub Read()
      MyBase.Read()

      ''''''''''''''''''''''''''''''''''''''''
      ' Ensure the block model origin and size are correct
      Dim originX = FindField("xc").DefaultNumeric
      Dim originY = FindField("yc").DefaultNumeric
      Dim originZ = FindField("zc").DefaultNumeric

      If Not IsMetric Then
        originX = Length.Convert(originX, Length.Unit.Feet, Length.Unit.SI)
        originY = Length.Convert(originY, Length.Unit.Feet, Length.Unit.SI)
        originZ = Length.Convert(originZ, Length.Unit.Feet, Length.Unit.SI)
      End If

      ' These are doubles until CInt at construction, which rounds rather than truncates a
      ' fractional value.
      Dim numberOfColumns = FindField("nx").DefaultNumeric
      Dim numberOfRows = FindField("ny").DefaultNumeric
      Dim numberOfLevels = FindField("nz").DefaultNumeric

      Dim xBlockSize = FindField("fxcell").DefaultNumeric
      Dim yBlockSize = FindField("fycell").DefaultNumeric
      Dim zBlockSize = FindField("fzcell").DefaultNumeric

      If Not IsMetric Then
        xBlockSize = Length.Convert(xBlockSize, Length.Unit.Feet, Length.Unit.SI)
        yBlockSize = Length.Convert(yBlockSize, Length.Unit.Feet, Length.Unit.SI)
        zBlockSize = Length.Convert(zBlockSize, Length.Unit.Feet, Length.Unit.SI)
      End If

      Dim origin = New Point3(originX, originY, originZ)
      Dim blockModelSize = New Vector3(xBlockSize, yBlockSize, zBlockSize)

      ''''''''''''''''''''''''''''''''''''''''
      ' Collect the fields that are stored in each data record
      Dim recordFields As New List(Of DMFieldColumn)

      ' Records carry only non-implicit fields, so a field's position in this list, not in Fields,
      ' is its index within a record.
      For Each field In Fields.Where(Function(x) Not x.IsImplicit)
        recordFields.Add(field)
      Next

      ''''''''''''''''''''''''''''''''''''''''
      ' Read the attribute names at the same time as their record indexes to determine which attributes are to be stored per block
      Dim attributeNames As New List(Of String)
      Dim attributeIndexes As New List(Of Integer)

      ' The two lists stay paired by position, so attributeNames(i) is read from record index
      ' attributeIndexes(i). For example, with stored fields [ijk, xinc, yinc, zinc, au], au gets
      ' index 4. Character fields are left out here, unlike in RetrieveAttributes.
      For Each field In Fields.Where(Function(x) Not ReservedBmAttributes.Contains(x.Name.Trim().ToLower()) AndAlso Not x.IsImplicit AndAlso x.Type = DMFieldColumn.DataType.numeric)
        attributeNames.Add(field.Name)
        attributeIndexes.Add(recordFields.IndexOf(field))
      Next

      ''''''''''''''''''''''''''''''''''''''''
      ' Handle a block model that is NOT rotated
      If Not IsBlockModelRotated() Then
        _BlockModel = New BlockModel(origin, blockModelSize, CInt(numberOfColumns), CInt(numberOfRows), CInt(numberOfLevels), attributeNames.ToArray, FileName)

      Else
        ' Handle a block model that is rotated
        ' The rotation origin defaults to the block model origin
        Dim rotationOrigin = New Double() {originX, originY, originZ}
        ' originIndex advances with each name, so xdole, ydole and zdole replace only their own
        ' axis. An absent field keeps the block model origin, which is already in metres.
        Dim originIndex = 0

        For Each fieldName In New String() {"xdole", "ydole", "zdole"}
          If FindField(fieldName) IsNot Nothing Then
            rotationOrigin(originIndex) = FindField(fieldName).DefaultNumeric

            If Not IsMetric Then
              rotationOrigin(originIndex) = Length.Convert(rotationOrigin(originIndex), Length.Unit.Feet, Length.Unit.SI)
            End If
          End If

          originIndex += 1
        Next

        Dim offsetX = rotationOrigin(0)
        Dim offsetY = rotationOrigin(1)
        Dim offsetZ = rotationOrigin(2)

        ' Angles and axis codes are used as read, with no unit conversion; the axis codes are
        ' rounded with CInt.
        Dim rotationAngle1 = FindField("angle1").DefaultNumeric
        Dim rotationAngle2 = FindField("angle2").DefaultNumeric
        Dim rotationAngle3 = FindField("angle3").DefaultNumeric

        Dim rotationAxis1 = FindField("rotaxis1").DefaultNumeric
        Dim rotationAxis2 = FindField("rotaxis2").DefaultNumeric
        Dim rotationAxis3 = FindField("rotaxis3").DefaultNumeric

        _BlockModel = New BlockModel(origin, blockModelSize, CInt(numberOfColumns), CInt(numberOfRows), CInt(numberOfLevels), attributeNames.ToArray, FileName, CInt(rotationAxis1), CInt(rotationAxis2), CInt(rotationAxis3), rotationAngle1, rotationAngle2, rotationAngle3, offsetX, offsetY, offsetZ)
      End If

      ' Records hold the stored fields only, so each is found by its place among them.
      Dim ijkIndex = recordFields.IndexOf(FindField("ijk"))

      ' An implicit xinc means records carry no sub-cell offsets, so each record maps to one whole
      ' block.
      If FindField("xinc").IsImplicit Then
        ' Every record holds a whole block
        For Each row As List(Of Object) In DataRecords
          ' ijk may be stored as a floating value, so it goes through CDbl before CInt.
          Dim currentRow = CInt(CDbl(row.Item(ijkIndex)))

          ' Create a list to store the attributes for the current row
          Dim attributes As New List(Of Double)
          For Each attributeIndex In attributeIndexes
            attributes.Add(CDbl(row.Item(attributeIndex)))
          Next

          BlockModel.Insert(currentRow, attributes.ToArray)
        Next

      Else
        ' Every record holds a cell with its own offset and size
        Dim xincIndex = recordFields.IndexOf(FindField("xinc"))
        Dim yincIndex = recordFields.IndexOf(FindField("yinc"))
        Dim zincIndex = recordFields.IndexOf(FindField("zinc"))

        Dim fxCellIndex = recordFields.IndexOf(FindField("fxcell"))
        Dim fyCellIndex = recordFields.IndexOf(FindField("fycell"))
        Dim fzCellIndex = recordFields.IndexOf(FindField("fzcell"))

        For Each row As List(Of Object) In DataRecords
          Dim currentRow = CInt(CDbl(row.Item(ijkIndex)))

          Dim xInc = CDbl(row.Item(xincIndex))
          Dim yInc = CDbl(row.Item(yincIndex))
          Dim zInc = CDbl(row.Item(zincIndex))

          ' If() evaluates only the chosen branch, so the -1 index of an implicit fxcell is never
          ' read. An implicit fxcell falls back to the parent size, which is already in metres; a
          ' stored one is converted per record, so 10 ft becomes 3.048 m.
          Dim xSize = If(FindField("fxcell").IsImplicit, xBlockSize, If(IsMetric, CDbl(row.Item(fxCellIndex)), Length.Convert(CDbl(row.Item(fxCellIndex)), Length.Unit.Feet, Length.Unit.SI)))
          Dim ySize = If(FindField("fycell").IsImplicit, yBlockSize, If(IsMetric, CDbl(row.Item(fyCellIndex)), Length.Convert(CDbl(row.Item(fyCellIndex)), Length.Unit.Feet, Length.Unit.SI)))
          Dim zSize = If(FindField("fzcell").IsImplicit, zBlockSize, If(IsMetric, CDbl(row.Item(fzCellIndex)), Length.Convert(CDbl(row.Item(fzCellIndex)), Length.Unit.Feet, Length.Unit.SI)))

          Dim cellAttributes = New List(Of Double)

          For Each attributeIndex In attributeIndexes
            cellAttributes.Add(CDbl(row.Item(attributeIndex)))
          Next

          If Not IsMetric Then
            xInc = Length.Convert(xInc, Length.Unit.Feet, Length.Unit.SI)
            yInc = Length.Convert(yInc, Length.Unit.Feet, Length.Unit.SI)
            zInc = Length.Convert(zInc, Length.Unit.Feet, Length.Unit.SI)
          End If

          Dim offset = New Point3(xInc, yInc, zInc)

          Dim cellSize = New Vector3(xSize, ySize, zSize)

          Dim cell = New BlockModel.BlockModelEntry(offset, cellSize, cellAttributes.ToArray)

          ' A cell sized (0, 0, 0) has magnitude 0, which is not above 1e-6, so it is skipped.
          If cell.Size.magnitude() > Epsilon Then
            BlockModel.Insert(currentRow, cell)
          End If
        Next

      End If

    End Sub

    ''' <summary>
    ''' The header is read only if no fields are known yet. Unlike Read, this list also includes
    ''' non-numeric fields.
    ''' </summary>
    Public Function RetrieveAttributes() As List(Of String)
      ' Return a list of the names of all of the attributes

      ' Ensure that the header has been read and the field columns are identified
      If Me.Fields Is Nothing OrElse Me.Fields.Count = 0 Then
        Me.ReadHeader()
      End If

      Dim attributes = New List(Of String)

      For Each field In Fields.Where(Function(x) Not ReservedBmAttributes.Contains(x.Name.Trim().ToLower()) AndAlso Not x.IsImplicit)
        attributes.Add(field.Name)
      Next

      Return attributes
    End Function

    Protected Overrides Sub OnFieldColumnsProcessed()
      ' Validate that all expected field columns are present
      MyBase.OnFieldColumnsProcessed()

      ' This counts fields whose names match the reserved list, so a file missing any one name
      ' fails the check unless another name repeats.
      If Fields.Where(Function(x) ReservedBmAttributes.Contains(x.Name.Trim().ToLower())).Count() <> ReservedBmAttributes.Count() Then
        Throw New Exception("The block model does not contain all of the required fields")
      End If
    End Sub

    ''' <summary>
    ''' Names are trimmed and lowercased on the field side, but the argument is only lowercased.
    ''' Find returns Nothing when no field matches.
    ''' </summary>
    Private Function FindField(fieldName As String) As DMFieldColumn
      Return Fields.Find(Function(field) field.Name.Trim().ToLower() = fieldName.ToLower())
    End Function

  End Class

End Namespace
