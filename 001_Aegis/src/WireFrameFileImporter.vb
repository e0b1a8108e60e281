' Wraps a BackgroundWorker around the details of one wireframe file: its path, the file and
' display names taken from it, its coordinate unit, color and mesh type. It also has three
' properties that can hold meshes in different forms. The full constructor must be used for the
' worker to report progress or accept cancellation.
Imports UU_CAD
Imports UUBase.Common.Math.Geometry

Public Class WireframeFileImporter
    Inherits System.ComponentModel.BackgroundWorker

#Region "Public Properties"
    Public Property FilePath As String
    Public Property FileName As String
    Public Property FileUnits As UUBase.Common.Math.Units.Length.Unit
    Public Property Color As Color
    Public Property Name As String
    Public Property Type As AegisMesh.MeshType

    Public Property Meshes As IEnumerable(Of Mesh)
    Public Property CADMeshes As List(Of CADMesh)
    Public Property AegisMeshes As List(Of AegisMesh)

#End Region

    ''' <summary>
    ''' Leaves every property unset and keeps the BackgroundWorker defaults, so progress reporting
    ''' and cancellation are off.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>An importer of the file, whose coordinates are written in the given unit; it reports its progress.</summary>
    Public Sub New(filePath As String, fileUnits As UUBase.Common.Math.Units.Length.Unit)
        Me.FilePath = filePath
        ' A path ending in "part.obj" gives FileName "part.obj" and Name "part".
        Me.FileName = System.IO.Path.GetFileName(filePath)
        Me.Name = System.IO.Path.GetFileNameWithoutExtension(filePath)
        Me.FileUnits = fileUnits
        ' BackgroundWorker throws InvalidOperationException from ReportProgress or CancelAsync
        ' unless these flags are set.
        WorkerReportsProgress = True
        WorkerSupportsCancellation = True
    End Sub

    Friend Shared Function AlwaysTrue() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse() As Boolean
        Return False
    End Function

End Class

Friend Class ILLicenseModule

    Friend Shared Function AlwaysTrue() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse() As Boolean
        Return False
    End Function

End Class
