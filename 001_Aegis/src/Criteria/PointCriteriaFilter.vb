Imports DevExpress.Data.Filtering
Imports DevExpress.Data.Filtering.Helpers
Imports calmeZo.Aegis.UI.Assets
Imports Newtonsoft.Json

Namespace Criteria
''' <summary>
''' Provides a method for applying filter criteria to a list of point assets.
''' </summary>
Public Module PointCriteriaFilter


    ''' <summary>
    ''' Creates a dictionary of conditional styles to apply to assets for one or more groups of assets.
    ''' </summary>
    ''' <param name="points">A list of <see cref="PointAsset"/> which the styles should apply to.</param>
    ''' <param name="styles">The list of styles to be applied to the <paramref name="points"/>.</param>
    ''' <returns>A <see cref="Dictionary{T, U}"/> of the <paramref name="points"/> as its keys and the applied styles as its values.</returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function CreatePointStyleDictionary(points As List(Of PointAsset), styles As List(Of Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle)) As Dictionary(Of PointAsset, Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle)
        ' A null element is rejected here because every element becomes a dictionary key, and a
        ' key cannot be null.
        If points Is Nothing OrElse points.Contains(Nothing) Then Throw New ArgumentNullException(NameOf(points))
        If styles Is Nothing OrElse styles.Contains(Nothing) Then Throw New ArgumentNullException(NameOf(styles))

        Dim result As New Dictionary(Of PointAsset, Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle)
        Dim remainingPoints As New List(Of PointAsset)
        remainingPoints.AddRange(points)
        Try
            For Each style In styles
                ' Style order decides precedence: each style sees only the points that no earlier
                ' style matched. A blank criteria string matches every remaining point, so no
                ' later style gets any.
                Dim filtered = Filter(remainingPoints, style.Criteria)
                ' Except compares points by equality and returns distinct results, so a point
                ' listed twice ends up with a single key.
                remainingPoints = remainingPoints.Except(filtered).ToList
                For Each item In filtered
                    result(item) = style
                Next
            Next
        Catch ex As ArgumentException
            Throw New ArgumentException("One or more criteria strings were invalid.", NameOf(styles), ex)
        End Try

        ' Each input point gets a key. Points that match no style get the hidden style, so nothing
        ' is left unstyled.
        If remainingPoints.Any Then
            ' One instance of the hidden style is shared by all leftover points.
            Dim hiddenPointStyle = Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle.HiddenPoint()
            For Each pt In remainingPoints
                result(pt) = hiddenPointStyle
            Next
        End If

        Return result
    End Function


    Partial Public Class FilterObject
        ''' <summary>
        ''' A criteria string can refer only to properties of this class. The wrapped point is
        ''' carried along so each match can be mapped back to its asset.
        ''' </summary>
        Public Property Point As PointAsset
        Public Property Tags As String
        Public Property Name As String
        Public Property GroupName As String

        ''' <summary>What a criteria string may test of the point: its tags (comma-separated), name and group.</summary>
        Public Sub New(asset As PointAsset)
            Point = asset
            Tags = If(asset.DescriptiveTags Is Nothing, String.Empty, String.Join(",", asset.DescriptiveTags))
            Name = asset.Name
            GroupName = asset.GroupName
        End Sub
    End Class

    ''' <summary>
    ''' Filters a list of <see cref="PointAsset"/> using <see cref="CriteriaOperator"/> syntax.
    ''' </summary>
    ''' <param name="points">A list of <see cref="PointAsset"/> to filter.</param>
    ''' <param name="criteriaString">A <see cref="String"/> containing the <see cref="CriteriaOperator"/> syntax to apply to the <paramref name="points"/>.</param>
    ''' <returns>A list of <see cref="PointAsset"/> which matched the provided criteria.</returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function Filter(points As List(Of PointAsset), criteriaString As String) As List(Of PointAsset)
        If points Is Nothing OrElse points.Contains(Nothing) Then Throw New ArgumentNullException(NameOf(points))
        ' A blank criteria string matches everything. The result is a new list, so the caller's
        ' list is never returned.
        If String.IsNullOrWhiteSpace(criteriaString) Then Return New List(Of PointAsset)(points)

        ' These functions are registered before parsing so that criteria strings can call them.
        Aegis.DevExpressUtilities.StringListContainsCustomFunctionOperator.Register()
        Aegis.DevExpressUtilities.StringListNotContainsCustomFunctionOperator.Register()


        Dim Criteria As CriteriaOperator
        Dim Pred As Func(Of FilterObject, Boolean)
        Try
            Criteria = CriteriaOperator.Parse(criteriaString)
            ' Parsing and compiling are both done before any point is evaluated, so a bad string
            ' fails before any result is produced.
            Pred = CriteriaCompiler.ToPredicate(Of FilterObject)(Criteria, CriteriaCompilerDescriptor.Get(Of FilterObject)(), New CriteriaCompilerAuxSettings(False))
        Catch ex As Exception
            ' Every parse or compile failure is reported as an ArgumentException. The caller
            ' relies on that type to wrap it.
            Throw New ArgumentException("One or more criteria strings were invalid.", NameOf(criteriaString), ex)
        End Try

        Dim target As New List(Of FilterObject)
        For Each item In points
            target.Add(New FilterObject(item))
        Next

        ' Matches keep the order of the input list.
        Dim filtered As List(Of FilterObject) = target.Where(Function(o) Pred(o)).ToList
        Dim pointsResult As List(Of PointAsset) = filtered.Select(Function(x) x.Point).ToList

        Return pointsResult
    End Function


End Module
End Namespace
