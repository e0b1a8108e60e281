Imports System.IO

Namespace Aegis.BlockModel

    ''' <summary>
    ''' A Datamine block model file of whole blocks of one size, as the block model reader reads it: the origin, the block
    ''' counts and sizes in implicit fields, which come first, then each block's index (IJK) and values.
    ''' </summary>
    Friend NotInheritable Class BlockModelFile
        Inherits UU_IO.Datamine.Writers.DatamineWriter

        Private ReadOnly _fields As DMField()
        Private ReadOnly _records As List(Of Double())
        Private _next As Integer

        ''' <summary>Blocks of size metres from the origin (x0, y0, z0), nx by ny by nz; blocks maps an IJK to its values.</summary>
        Friend Sub New(fileName As String, x0 As Double, y0 As Double, z0 As Double, size As Double, nx As Integer, ny As Integer, nz As Integer,
                       attributes As String(), blocks As Dictionary(Of Integer, Double()))
            MyBase.New(fileName)
            Dim implicitValues As New Dictionary(Of String, Double) From {
                {"XC", x0}, {"YC", y0}, {"ZC", z0}, {"NX", nx}, {"NY", ny}, {"NZ", nz},
                {"XINC", 0}, {"YINC", 0}, {"ZINC", 0}, {"FXCELL", size}, {"FYCELL", size}, {"FZCELL", size}}
            _fields = implicitValues.Select(Function(f) New DMField(True, f.Key, 0, 0, f.Value)).
                Concat({"IJK"}.Concat(attributes).Select(Function(name, i) New DMField(True, name, i + 1, 0, 0))).ToArray()
            _records = blocks.Select(Function(b) {CDbl(b.Key)}.Concat(b.Value).ToArray()).ToList()
        End Sub

        Protected Overrides ReadOnly Property Fields As DMField()
            Get
                Return _fields
            End Get
        End Property

        Protected Overrides ReadOnly Property RecordCount As Integer
            Get
                Return _records.Count
            End Get
        End Property

        Protected Overrides Sub writeNextRecord(writer As BinaryWriter)
            For Each value In _records(_next)
                writer.Write(value)
            Next
            _next += 1
        End Sub

    End Class

End Namespace
