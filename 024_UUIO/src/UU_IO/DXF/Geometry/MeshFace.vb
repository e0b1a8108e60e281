' MeshFace wraps a list of integer indices. Its constructor does not pass a layer to the base, so
' Layer stays Nothing unless set afterwards.
Namespace UU_IO.DXF.Geometry
Public Class MeshFace
    Inherits GeometricEntity

    Public Sub New(faceIndexList As List(Of Integer))
        Me._FaceIndexList = faceIndexList
    End Sub

#Region "Properties"

    Private _FaceIndexList As List(Of Integer)
    Public ReadOnly Property FaceIndexList() As List(Of Integer)
        Get
            Return Me._FaceIndexList
        End Get
    End Property

#End Region

#Region "Overloaded Methods"

    ''' <summary>
    ''' Each index becomes one line of text, formatted from a resource string with the index's
    ''' position counted from 1 and the index itself. For example, indices 4, 7 give lines for (1,
    ''' 4) and (2, 7), and an empty list gives an empty string.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim sb As New Text.StringBuilder()
        Dim i As Integer = 1

        For Each vertexIndex As Integer In Me._FaceIndexList
            sb.AppendFormat(My.Resources.UUException1204, i, vertexIndex.ToString()).AppendLine()
            i += 1
        Next

        Return sb.ToString()

    End Function

#End Region

End Class
End Namespace
