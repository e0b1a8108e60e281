Imports System.Text
Imports UU_IO.Datamine.Structures
Imports UUBase.Common.Math.Units

Namespace UU_IO.Datamine.Readers
    ''' <summary>
    ''' The reader's constructor and the small types it works with.
    ''' </summary>
    Partial Public Class DataMineMeshReader

        ''' <summary>
        ''' Without a converter, coordinates are kept as they stand in the files.
        ''' </summary>
        Public Sub New(ByVal pointFileName As String, ByVal triangleFileName As String, ByVal converter As UnitConverter)
            Me.pp_pointfile = New WireframePointsFileReader(pointFileName)
            Me.pp_trianglefile = New WireframeTrianglesFileReader(triangleFileName)
            Me.pp_uconverter = converter
            Me.pp_loadlog = New StringBuilder()
            Me.pp_progressRange = 0.5
        End Sub

        Partial Private Class EdgeOnlyByVertexIDCache
            Public Sub New(ByVal pid1 As Integer, ByVal pid2 As Integer)
                Me.PID1 = pid1
                Me.PID2 = pid2
            End Sub
        End Class

        ''' <summary>
        ''' Counts how often each token was added, keeping the first-added token first.
        ''' </summary>
        Private Class TokenCounter
            Public ReadOnly Property counter As New Dictionary(Of String, Integer)

            Public Sub Add(ByVal token As String)
                counter(token) = If(counter.ContainsKey(token), counter(token), 0) + 1
            End Sub
        End Class

        ''' <summary>
        ''' The load log's lines and the tags and group names given to the meshes read.
        ''' </summary>
        Private NotInheritable Class LanguageTranslationString
            Public Const DataMineMeshReader_6 As String = "Points read: {0}"
            Public Const DataMineMeshReader_8 As String = "Triangles read: {0}"
            Public Const DataMineMeshReader_14 As String = "Duplicate points merged: {0}"
            Public Const DataMineMeshReader_50 As String = "M4D {0}"
            Public Const DataMineMeshReader_54 As String = "Group {0}"
            Public Const DataMineMeshReader_58 As String = "Colour: {0}"
            Public Const DataMineMeshReader_62 As String = "{0}"
            Public Const DataMineMeshReader_66 As String = "Surface ID {0}"
            Public Const DataMineMeshReader_70 As String = "Surface {0}"
            Public Const DataMineMeshReader_72 As String = "No surface"
            Public Const DataMineMeshReader_76 As String = DataMineMeshReader_72
            Public Const DataMineMeshReader_102 As String = "Duplicate triangles removed: {0}"
            Public Const DataMineMeshReader_106 As String = "Degenerate triangles removed: {0}"
        End Class

    End Class
End Namespace
