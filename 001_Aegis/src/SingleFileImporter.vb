' Imports one CAD file through a viewport control on a background thread and stores the meshes in
' CADMeshes, scaled uniformly when the file is not in metres. The constructor passes the path and
' units to the base importer, and each normal exit from OnDoWork reports 100 percent.
Imports UU_CAD
Imports UUBase.Common.Math.Units

Public Class SingleFileImporter

    Inherits WireframeFileImporter


    Private CADViewportControl As CADViewportControl

    Public Sub New(filePath As String, fileUnits As Length.Unit, viewport As CADViewportControl)
        MyBase.New(filePath, fileUnits)
        CADViewportControl = viewport
    End Sub


    Protected Overrides Sub OnDoWork(ByVal e As System.ComponentModel.DoWorkEventArgs)
        MyBase.OnDoWork(e)

        ' A fresh list means an empty or Nothing import leaves CADMeshes empty rather than Nothing
        ' or holding an earlier run's meshes.
        Me.CADMeshes = New List(Of CADMesh)
        Dim meshes As List(Of CADMesh) = Me.CADViewportControl.Import(Me.FilePath)

        If meshes Is Nothing OrElse meshes.Count <= 0 Then
            ReportProgress(100)
            Exit Sub
        End If

        If Me.FileUnits = Length.Unit.m Then
            For Each mesh As CADMesh In meshes
                Me.CADMeshes.Add(mesh)
            Next
            ReportProgress(100)
            Exit Sub
        End If

        ' ConvertToBase(1) gives the size of one file unit, used as a single scale factor for x, y
        ' and z.
        Dim ulscalingfactor As Double = New LengthConverter(Length.Unit.m, Me.FileUnits).ConvertToBase(1)
        ' A 4x4 homogeneous matrix with the factor on the diagonal and 1 in the corner scales
        ' without translation, because VB zero-fills all other entries.
        Dim trans(3, 3) As Double

        trans(0, 0) = ulscalingfactor
        trans(1, 1) = ulscalingfactor
        trans(2, 2) = ulscalingfactor
        trans(3, 3) = 1

        For Each mesh As CADMesh In meshes
            Me.CADMeshes.Add(mesh.Transform(trans))
        Next

        ReportProgress(100)
    End Sub
End Class
