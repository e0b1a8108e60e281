' Reads an INSERT entity, a placed block reference, from a DXF token stream. After the base
' constructor runs on the reader, this constructor pulls each field out by its DXF group code and
' fills in defaults for any that are missing. For geometry output only the insertion point is
' used, and it is converted to the target unit when a converter is given.
Imports UU_IO.DXF.Entities
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.DXF.Entities

    Public Class DXFInsert
        Inherits DXFEntity

        ''' <summary>
        ''' Matched against the value of group code 0, which in DXF names the type of the entity
        ''' that starts at that token.
        ''' </summary>
        Public Const INSERT_SECTION_START As String = "INSERT"

        Public Const INSERT_BLOCK_NAME As Integer = 2
        Public Const INSERT_ORIGIN_X As Integer = 10
        Public Const INSERT_ORIGIN_Y As Integer = 20
        Public Const INSERT_ORIGIN_Z As Integer = 30
        Public Const INSERT_SCALE_X As Integer = 41
        Public Const INSERT_SCALE_Y As Integer = 42
        Public Const INSERT_SCALE_Z As Integer = 43
        Public Const INSERT_ROTATION As Integer = 50
        Public Const INSERT_COLUMN_COUNT As Integer = 70
        Public Const INSERT_ROW_COUNT As Integer = 71
        Public Const INSERT_COLUMN_SPACING As Integer = 44
        Public Const INSERT_ROW_SPACING As Integer = 45
        Public Const INSERT_NORMAL_X As Integer = 210
        Public Const INSERT_NORMAL_Y As Integer = 220
        Public Const INSERT_NORMAL_Z As Integer = 230

        ''' <summary>
        ''' Scales default to 1 and the array counts to one column and one row; the normal stays
        ''' Nothing when the file gives none.
        ''' </summary>
        Public Sub New(reader As DXFTokenReader)
            MyBase.New(reader)
            BlockName = ValueOf(INSERT_BLOCK_NAME)
            ' A missing origin falls back to the point 0,0,0 on the entity's layer, so Origin is
            ' never Nothing after construction and GetGeometry can use it directly.
            Origin = If(PointAt(INSERT_ORIGIN_X, Layer), New Point3D(0, 0, 0, Layer))
            Normal = PointAt(INSERT_NORMAL_X, Layer)
            ScaleX = NumberOf(INSERT_SCALE_X, 1)
            ScaleY = NumberOf(INSERT_SCALE_Y, 1)
            ScaleZ = NumberOf(INSERT_SCALE_Z, 1)
            Rotation = NumberOf(INSERT_ROTATION, 0)
            ' CInt rounds to the nearest integer with ties going to even, so a count read as 2.5
            ' becomes 2 and 3.5 becomes 4. A value beyond the Integer range throws
            ' OverflowException.
            ColumnCount = CInt(NumberOf(INSERT_COLUMN_COUNT, 1))
            RowCount = CInt(NumberOf(INSERT_ROW_COUNT, 1))
            ColumnSpacing = NumberOf(INSERT_COLUMN_SPACING, 0)
            RowSpacing = NumberOf(INSERT_ROW_SPACING, 0)
        End Sub

        ''' <summary>
        ''' Returns default_value when ValueOf yields Nothing for the group code; otherwise the text
        ''' is parsed by StringToDouble. An absent scale therefore gives 1, while a scale the file
        ''' does give is taken as written.
        ''' </summary>
        Private Function NumberOf(group_code As Integer, default_value As Double) As Double
            Dim value As String = ValueOf(group_code)
            Return If(value Is Nothing, default_value, StringToDouble(value))
        End Function

        Public Property BlockName As String
        Public Property Origin As Point3D
        Public Property Normal As Point3D
        Public Property ScaleX As Double
        Public Property ScaleY As Double
        Public Property ScaleZ As Double
        Public Property Rotation As Double
        Public Property ColumnCount As Integer
        Public Property RowCount As Integer
        Public Property ColumnSpacing As Double
        Public Property RowSpacing As Double

        Public Property Polylines As List(Of Polyline)
        Public Property Lines As List(Of Line)
        Public Property Meshes As List(Of Mesh)
        Public Property Faces As List(Of ThreeDFace)

        ''' <summary>
        ''' Only Origin feeds the result; scale, rotation, normal and the column and row array have
        ''' no effect on it. With no converter the stored point object itself is returned.
        ''' </summary>
        Public Overrides Function GetGeometry(unitConverter As UnitConverter) As GeometricEntity
            Dim newStartPoint As Point3D = Origin

            If unitConverter IsNot Nothing Then
                newStartPoint = ConvertPointToProperUnit(newStartPoint, unitConverter)
            End If

            Return newStartPoint
        End Function

        Public Shared Function IsInsertStart(token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return IsGroupCodeAndValue(0, INSERT_SECTION_START, token)
        End Function

    End Class


End Namespace
