Imports System.Runtime.CompilerServices
Imports UU_CAD

Namespace Extensions
    ''' <summary>
    ''' What the project's callers ask of its meshes, paths, planes, reference lines and comparisons.
    ''' </summary>
    Public Module ProjectExtensions

        <Extension()>
        Public Function GetAllMeshes(project As Project) As List(Of AegisMesh)
            Return project.CADMeshes.OfType(Of AegisMesh).ToList()
        End Function

        ''' <summary>The project's meshes as the mesh pickers list them.</summary>
        <Extension()>
        Public Function GetProjectMeshes(project As Project) As List(Of AegisMesh)
            Return project.GetAllMeshes()
        End Function

        <Extension()>
        Public Function GetAllMeshesOfType(project As Project, type As AegisMesh.MeshType) As List(Of AegisMesh)
            Return project.CADMeshes.OfType(Of AegisMesh).Where(Function(m) m.Type = type).ToList()
        End Function

        <Extension()>
        Public Function GetAllContactMeshes(project As Project) As List(Of AegisMesh)
            Return project.GetAllMeshesOfType(AegisMesh.MeshType.Contact)
        End Function

        <Extension()>
        Public Function GetProjectPaths(project As Project) As List(Of AegisPath)
            Return project.CADPaths.OfType(Of AegisPath).ToList()
        End Function

        <Extension()>
        Public Function GetAllPlaneNames(project As Project) As List(Of String)
            Return project.CADPlanes.OfType(Of AegisPlane).Select(Function(p) p.ID).ToList()
        End Function

        ''' <summary>True when the line is already one of the project's paths.</summary>
        <Extension()>
        Public Function ContainsPolyline(project As Project, line As CADLinearPath) As Boolean
            Return project.CADPaths.Contains(line)
        End Function

        ''' <summary>True when the line is the reference line of one of the project's ring sets.</summary>
        <Extension()>
        Public Function ContainsReferenceLine(project As Project, line As CADLinearPath) As Boolean
            Return project.Scenarios.Any(Function(s) s.RingSets.Any(Function(rs) rs.ReferenceLine Is line))
        End Function

        <Extension()>
        Public Sub RemoveLineFromCadPaths(project As Project, line As CADLinearPath)
            project.CADPaths.Remove(line)
        End Sub

        ''' <summary>The line leaves the ring-set reference lines, and with them the project's paths.</summary>
        <Extension()>
        Public Sub RemoveLineFromCadRingSetReferenceLinePaths(project As Project, line As CADLinearPath)
            project.CADRingSetReferenceLinePaths.Remove(line)
        End Sub

        ''' <summary>The comparisons that compare any of the blasts.</summary>
        <Extension()>
        Public Function GetUsedComparisonsInBlasts(project As Project, blasts As IEnumerable(Of Blast)) As List(Of Comparison)
            Return project.Comparisons.Where(Function(c) c.LeftBlasts.Any(Function(b) blasts.Contains(b)) OrElse
                                                          c.RightBlasts.Any(Function(b) blasts.Contains(b))).ToList()
        End Function

        <Extension()>
        Public Function GetUsedComparisonsInBlasts(project As Project, blast As Blast) As List(Of Comparison)
            Return project.GetUsedComparisonsInBlasts({blast})
        End Function

    End Module
End Namespace
