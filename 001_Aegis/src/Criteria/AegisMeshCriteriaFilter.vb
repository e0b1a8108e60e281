Imports DevExpress.Data.Filtering
Imports Aegis.DevExpressUtilities

Namespace Criteria
Public Module AegisMeshCriteriaFilter
    Public Class FilterObject
        Public Property AssociatedWireframe As AegisMesh
        Public Property Type As AegisMesh.MeshType
        Public Property Tags As String

        ''' <summary>What a criteria string may test of the mesh: its type and its descriptive tags (comma-separated).</summary>
        Public Sub New(mesh As AegisMesh)
            AssociatedWireframe = mesh
            Type = mesh.Type
            Tags = If(mesh.DescriptiveTags Is Nothing, String.Empty, String.Join(",", mesh.DescriptiveTags))
        End Sub
    End Class

    ''' <summary>
    ''' Create a dictionary of how the wireframes display given a list of styles
    ''' </summary>
    Public Function CreateStyleDictionary(meshes As List(Of AegisMesh), styles As List(Of WireframeConditionalStyle)) As Dictionary(Of AegisMesh, WireframeConditionalStyle)
        ' Null elements are rejected up front because every mesh becomes a dictionary key and is
        ' wrapped for filtering.
        If meshes Is Nothing OrElse meshes.Contains(Nothing) Then : Throw New ArgumentNullException(NameOf(meshes))
        End If
        If styles Is Nothing OrElse styles.Contains(Nothing) Then : Throw New ArgumentNullException(NameOf(styles))
        End If

        Dim dict As New Dictionary(Of AegisMesh, WireframeConditionalStyle)

        'Get the base set of meshes
        Dim remainingMeshes As New List(Of AegisMesh)
        remainingMeshes.AddRange(meshes)

        Try
            ' Styles are applied in list order and each one only sees meshes no earlier style
            ' matched, so the first matching style wins. A style with blank criteria takes every
            ' remaining mesh, and later styles get none.
            For Each style In styles
                'For every style, filter the remaining list
                Dim filteredMeshes = Filter(remainingMeshes, style.Criteria)

                'Reduce the set of remaining meshes
                remainingMeshes = remainingMeshes.Except(filteredMeshes).ToList

                'Map the filtered meshes to the styles
                For Each m In filteredMeshes
                    dict(m) = style
                Next
            Next
        Catch ex As ArgumentException
            ' Filter reports parse or compile failures as ArgumentException; here they are
            ' reported against the styles argument.
            Throw New ArgumentException("Invalid criteria string", NameOf(styles), ex)
        End Try

        'If there are any left, they satisfy the criteria of the blank style
        If remainingMeshes.Any Then
            ' Meshes matched by no style, or every mesh when styles is empty, get the blank style,
            ' so every input mesh ends up as a key.
            Dim blank = WireframeConditionalStyle.BlankStyle
            For Each m In remainingMeshes
                dict(m) = blank
            Next
        End If

        Return dict
    End Function

    ''' <summary>
    ''' Filter the list of meshes given a criteria string
    ''' </summary>
    ''' <param name="meshes"></param>
    ''' <param name="criteriaString">A criteria to filter mesh objects by</param>
    ''' <returns>A list of meshes</returns>
    Public Function Filter(meshes As List(Of AegisMesh), criteriaString As String) As List(Of AegisMesh)
        If meshes Is Nothing OrElse meshes.Contains(Nothing) Then : Throw New ArgumentNullException(NameOf(meshes))
        End If

        'If the criteria is empty or null then just return everything
        If String.IsNullOrWhiteSpace(criteriaString) Then
            ' Returns a new list so callers can change the result without changing the input.
            Return New List(Of AegisMesh)(meshes)
        End If

        'Register custom functions
        StringListContainsCustomFunctionOperator.Register()
        StringListNotContainsCustomFunctionOperator.Register()

        Dim crit As CriteriaOperator
        Dim pred As Func(Of FilterObject, Boolean)
        Try
            'Try to create a criteria from this string
            crit = CriteriaOperator.Parse(criteriaString)
            'convert the criteria into a predicate to filter against
            pred = CriteriaCompiler.ToPredicate(Of FilterObject)(crit, CriteriaCompilerDescriptor.Get(Of FilterObject)(), New CriteriaCompilerAuxSettings(False))
        Catch ex As Exception
            ' Any parse or compile error becomes ArgumentException, which CreateStyleDictionary
            ' relies on.
            Throw New ArgumentException("Invalid criteria string", NameOf(criteriaString), ex)
        End Try


        'Create a list of filter objects
        Dim objsToFilter As New List(Of FilterObject)
        For Each m In meshes
            objsToFilter.Add(New FilterObject(m))
        Next

        'Filter out the objects that do not meet the criteria
        Dim filteredObjs = objsToFilter.Where(pred).ToList

        'Return the associate wireframes
        Return filteredObjs.Select(Function(x) x.AssociatedWireframe).ToList
    End Function

End Module
End Namespace
