Imports DevExpress.Data.Filtering
Imports DevExpress.Data.Filtering.Helpers
Imports Newtonsoft.Json

Namespace Criteria
''' <summary>
''' Provides a method for applying filter criteria to a list of polyline assets.
''' </summary>
Public Module AegisPolylineCriteriaFilter
    ''' <summary>
    ''' Creates a dictionary of conditional styles to apply to assets for one or more groups of assets.
    ''' </summary>
    ''' <param name="polylines">A list of <see cref="AegisPath"/> which the styles should apply to.</param>
    ''' <param name="styles">The list of styles to be applied to the <paramref name="polylines"/>.</param>
    ''' <returns>A <see cref="Dictionary(Of AegisPath, _Settings_Objects.Polyline_Settings.PolylineConditionalStyle)"/> of the <paramref name="polylines"/> as its keys and the applied styles as its values.</returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function CreatePolylineStyleDictionary(polylines As List(Of AegisPath), styles As List(Of Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle)) As Dictionary(Of AegisPath, Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle)
        ' A null element is rejected here because every element becomes a dictionary key, and a
        ' key cannot be null.
        If polylines Is Nothing OrElse polylines.Contains(Nothing) Then Throw New ArgumentNullException(NameOf(polylines))
        If styles Is Nothing OrElse styles.Contains(Nothing) Then Throw New ArgumentNullException(NameOf(styles))

        Dim result As New Dictionary(Of AegisPath, Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle)
        Dim remainingPoints As New List(Of AegisPath)
        remainingPoints.AddRange(polylines)
        Try
            For Each style In styles
                ' Style order decides precedence: each style sees only the polylines that no
                ' earlier style matched. A blank criteria string matches every remaining polyline,
                ' so no later style gets any.
                Dim filtered = Filter(remainingPoints, style.Criteria)
                ' Except compares polylines by equality and returns distinct results, so a
                ' polyline listed twice ends up with a single key.
                remainingPoints = remainingPoints.Except(filtered).ToList
                For Each item In filtered
                    result(item) = style
                Next
            Next
        Catch ex As ArgumentException
            Throw New ArgumentException("One or more criteria strings were invalid.", NameOf(styles), ex)
        End Try

        ' Each input polyline gets a key. Polylines that match no style get the hidden style.
        If remainingPoints.Any Then
            ' One instance of the hidden style is shared by all leftover polylines.
            Dim hiddenLineStyle = Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle.HiddenLine()
            For Each pt In remainingPoints
                result(pt) = hiddenLineStyle
            Next
        End If

        Return result
    End Function

    Partial Public Class FilterObject
        ''' <summary>
        ''' A criteria string can refer only to these properties. Length is the one that points
        ''' lack.
        ''' </summary>
        Public Property Polyline As AegisPath
        Public Property Tags As String
        Public Property Name As String
        Public Property GroupName As String
        Public Property Length As Double

        ''' <summary>What a criteria string may test of the path: its tags (comma-separated), name (Id), group and length.</summary>
        Public Sub New(path As AegisPath)
            Polyline = path
            Tags = If(path.DescriptiveTags Is Nothing, String.Empty, String.Join(",", path.DescriptiveTags))
            Name = path.Id
            GroupName = path.GroupName
            Length = path.length()
        End Sub
    End Class

    ''' <summary>
    ''' Filters a list of <see cref="AegisPath"/> using <see cref="CriteriaOperator"/> syntax.
    ''' </summary>
    ''' <param name="polylines">A list of <see cref="AegisPath"/> to filter.</param>
    ''' <param name="criteriaString">A <see cref="String"/> containing the <see cref="CriteriaOperator"/> syntax to apply to the <paramref name="polylines"/>.</param>
    ''' <returns>A list of <see cref="AegisPath"/> which matched the provided criteria.</returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function Filter(polylines As List(Of AegisPath), criteriaString As String) As List(Of AegisPath)
        If polylines Is Nothing OrElse polylines.Contains(Nothing) Then Throw New ArgumentNullException(NameOf(polylines))
        ' A blank criteria string matches everything. The result is a new list rather than the
        ' caller's list.
        If String.IsNullOrWhiteSpace(criteriaString) Then Return New List(Of AegisPath)(polylines)

        ' These functions are registered before parsing so that criteria strings can call them.
        Aegis.DevExpressUtilities.StringListContainsCustomFunctionOperator.Register()
        Aegis.DevExpressUtilities.StringListNotContainsCustomFunctionOperator.Register()

        Dim Criteria As CriteriaOperator
        Dim Pred As Func(Of FilterObject, Boolean)
        Try
            Criteria = CriteriaOperator.Parse(criteriaString)
            Pred = CriteriaCompiler.ToPredicate(Of FilterObject)(Criteria, CriteriaCompilerDescriptor.Get(Of FilterObject)(), New CriteriaCompilerAuxSettings(False))
        Catch ex As Exception
            ' Every parse or compile failure is reported as an ArgumentException. The caller
            ' relies on that type to wrap it.
            Throw New ArgumentException("One or more criteria strings were invalid.", NameOf(criteriaString), ex)

        End Try

        Dim target As New List(Of FilterObject)
        For Each item In polylines
            target.Add(New FilterObject(item))
        Next
        ' Matches keep the order of the input list.
        Dim filtered = target.Where(Function(o) Pred(o)).ToList
        Return filtered.Select(Function(x) x.Polyline).ToList
    End Function


End Module
End Namespace
