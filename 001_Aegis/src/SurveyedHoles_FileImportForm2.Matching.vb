Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports calmeZo.Utilities.Extensions
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports CalmeZo.GlobalResources.LocalizationExtensions
Imports calmeZo.Aegis.UI
Imports CalteNor
Imports UU_IO
Imports UUBase.Common.BindingList
Imports UUBase.ExtensionMethods.Concurrency
Imports UUBase.Common.Core

Partial Public Class SurveyedHoles_FileImportForm2 : Inherits ChildFormSuperClass : Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification, IParentForm

#Region "Private Import Datastructures"
    Private _SurveyedRings As RingSet
    Private _PlannedRings As RingSet
    Private _FullPlannedRings As RingSet
    Private _RingReaders As UU_IO.AbstractRingReader
    Private _IsOpenhole As Boolean
    Private _RingMatches As StromaBindingList(Of Aegis.SureveyedHoles.RingMatch)
    Private _RingMatchStates As Dictionary(Of Aegis.SureveyedHoles.RingMatch, StromaBindingList(Of Aegis.SureveyedHoles.HoleMatch))
    Private _openholeButtonsFlag As AegisToastNotification


#End Region


#Region "Surveyed Ring Set Generation"


    Private Sub RunExtraAssignmentsGenerateData()

        ' Nothing to import if the reader has no rings.
        If _RingReaders Is Nothing OrElse _RingReaders.Rings.Count = 0 Then
            Return
        End If

        Dim ringCollection As List(Of Ring) = _RingReaders.Rings

        Dim name As String = _RingReaders.RingSetID
        _SurveyedRings = New RingSet(name, RingSet.SourceType.Surveyed)
        ' The second set shares the surveyed name and source type. It stays empty unless the
        ' import is open-hole.
        _FullPlannedRings = New RingSet(name, RingSet.SourceType.Surveyed)

        For Each surveyRing As Ring In ringCollection
            Dim surveyRingEntity As RingEntity = New RingEntity(surveyRing)
            ' The plane is computed before the entity is added, so the set never holds a ring
            ' without a plane.
            surveyRingEntity.Ring.plane = RingEntityCalculations.CalculateApproximateRingPlane(surveyRingEntity)
            _SurveyedRings.RingEntities.Add(surveyRingEntity)
            If _IsOpenhole Then

                ' In open-hole mode the planned side mirrors each surveyed ring. It uses its own
                ' RingEntity built from a clone of the ring, so the plane set below belongs to
                ' that entity.
                Dim surveyOpenholePlanRingEntity As RingEntity = New RingEntity(surveyRing.Clone)
                surveyOpenholePlanRingEntity.Ring.plane = RingEntityCalculations.CalculateApproximateRingPlane(surveyOpenholePlanRingEntity)
                _FullPlannedRings.RingEntities.Add(surveyOpenholePlanRingEntity)
            End If

        Next

        ' IDs are made unique before matching, so matching and the binding list see the final IDs.
        _SurveyedRings.EnforceUniqueRingAndHoleIDs()
        RunInitialMatching()
        PopulateRingMatchBindingList(_RingMatches)

    End Sub

#End Region

#Region "Outbound Surveyed Holes:  Code that outputs to ring/hole files"

#End Region

#Region "Review Changes"

#Region "Survey Plan vs Drill Plan Comparison"

    ''' <summary>
    ''' Returns a scenario name for the surveyed plan that does not yet exist in the project.
    ''' </summary>
    ''' <param name="SurveyPlanName">The name to derive the scenario name from.</param>
    ''' <param name="proj">The project whose scenarios are checked for name conflicts.</param>
    ''' <param name="NameConflictCounter">Counts the attempts; after 100 the default scenario name is used.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ExportSurveyPlantoTestNameBuildMaker(ByVal SurveyPlanName As String, ByVal proj As Project, Optional ByRef NameConflictCounter As Integer = 0) As String

        Dim SurveyedProjectname As String

        ' With no project or no base name there is nothing to check against, so the default name
        ' is returned and the counter is left unchanged.
        If proj Is Nothing OrElse String.IsNullOrEmpty(SurveyPlanName) Then
            SurveyedProjectname = My.Resources.UI_Strings.str_Surveyed_Scenario
            Return SurveyedProjectname
        End If

        NameConflictCounter += 1
        ' This caps the retries at 100 so the recursion always ends. The fallback name returned
        ' here is not checked against the project's scenarios.
        If NameConflictCounter > 100 Then
            SurveyedProjectname = My.Resources.UI_Strings.str_Surveyed_Scenario
            Return SurveyedProjectname
        End If

        SurveyedProjectname = SurveyPlanName
        If Regex.IsMatch(SurveyedProjectname, My.Resources.UI_Strings.str_Surveyed4) Then
            'Gives pattern a number.  
            Dim Pattern0 As New Regex(My.Resources.UI_Strings.str_Surveyed1)
            Dim Match0 As Match = Pattern0.Match(SurveyedProjectname)
            If Match0.Success Then
                Dim PatternXY As Match = Regex.Match(Match0.Value, "\d+")
                If PatternXY.Success Then
                    Dim Number0 As Integer
                    ' If parsing fails, Number0 stays 0, so the new suffix becomes 1.
                    Int32.TryParse(PatternXY.Value, Number0)
                    Number0 = Number0 + 1
                    SurveyedProjectname = Regex.Replace(SurveyedProjectname,
                                                        My.Resources.UI_Strings.str_Surveyed1,
                                                        String.Format(My.Resources.UI_Strings.str_Surveyed3, Number0.ToString))
                End If
            Else
                ' This is reached when the name matches str_Surveyed4 but not str_Surveyed1. Only
                ' an underscore is added, and each conflict adds another one.
                SurveyedProjectname = String.Format("_{0}", SurveyedProjectname)
            End If
        Else
            SurveyedProjectname = String.Format(My.Resources.UI_Strings.str_Surveyed2, SurveyedProjectname)
        End If

        ' NameConflictCounter is passed ByRef, so retries share one count. The retry starts from
        ' the name just built, so a numbered name goes up by one on each pass and an unnumbered
        ' one gets one more leading underscore.
        If (proj.Scenarios.Where(Function(s) s.name = SurveyedProjectname).Count) > 0 Then
            'This exists.  Do it again.
            SurveyedProjectname = ExportSurveyPlantoTestNameBuildMaker(SurveyedProjectname, proj, NameConflictCounter)
        End If

        Return SurveyedProjectname
    End Function

    ''' <summary>
    ''' Shows the notification when a selected surveyed ring has no matched planned ring, otherwise closes it.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CdCheckPerPage()

        ' With no notification there is nothing to show or close.
        If _openholeButtonsFlag Is Nothing Then Return

        If _IsOpenhole Then
            '  Loop through all selected rows
            For Each selected As Object In StromaSuperGrid_Rings.PrimaryGrid.SelectedRows
                Dim row As GridRow = TryCast(selected, GridRow)
                ' A selected item that is not a GridRow ends the scan, and the remaining
                ' selections are not checked.
                If row Is Nothing Then Exit For
                Dim newRingMatch As Aegis.SureveyedHoles.RingMatch = CType((row.DataItem), Aegis.SureveyedHoles.RingMatch)

                ' A surveyed ring without a matched planned ring shows the notification.
                If newRingMatch.SurveyedRing IsNot Nothing AndAlso newRingMatch.PlannedRing Is Nothing Then
                    ' The first unmatched selected ring is enough to show the notification.
                    _openholeButtonsFlag.Show()
                    Return
                End If
            Next
        End If

        ' This is reached when the import is not open-hole or no selected surveyed ring lacks a
        ' planned ring.
        _openholeButtonsFlag.Close()
    End Sub

    ''' <summary>
    ''' Builds the summary footer below the rings supergrid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CdSummAllPagesurv()
        Dim FootGridText As String
        ' The footer stays hidden while its text is rebuilt. Visibility is set again at the end.
        StromaSuperGrid_Rings.PrimaryGrid.Footer.Visible = False

        Dim OutStr3 As String = CdSummAllPagesurv2()
        Dim OutStr7 As String = CdSummAllPagesurv6()
        Dim OutStr5 As String = CdSummAllPagesurv4()
        Dim OutStr6 As String = CdSummAllPagesurv5()

        ' When both the unmatched and out-of-tolerance messages are present, one combined message
        ' takes the place of the two.
        If Not String.IsNullOrEmpty(OutStr7) AndAlso Not String.IsNullOrEmpty(OutStr3) Then
            FootGridText = My.Resources.UI_Strings.str_May_contain_incorrect_and_un_matched
            DirectCast(StromaSuperGrid_Rings.PrimaryGrid.Footer, GridTextRow).Text = String.Format(My.Resources.UI_Strings.str_div_align_center_valign_middle_font5, FootGridText, OutStr5)
        Else
            DirectCast(StromaSuperGrid_Rings.PrimaryGrid.Footer, GridTextRow).Text = String.Format(My.Resources.UI_Strings.str_div_align_center_valign_middle_font6, OutStr7, OutStr3, OutStr5)
        End If

        ' The reference-line message replaces whatever text was set above.
        If Not String.IsNullOrEmpty(OutStr6) Then DirectCast(StromaSuperGrid_Rings.PrimaryGrid.Footer, GridTextRow).Text = OutStr6

        ' Visibility includes OutStr6, so a reference-line message alone also shows the footer.
        StromaSuperGrid_Rings.PrimaryGrid.Footer.Visible = Not (String.IsNullOrEmpty(OutStr7) AndAlso String.IsNullOrEmpty(OutStr3) AndAlso String.IsNullOrEmpty(OutStr5) AndAlso String.IsNullOrEmpty(OutStr6))

    End Sub

    ''' <summary>
    ''' Summary footer added below the rings superGrid
    ''' </summary>
    ''' <remarks></remarks>
    ''' <returns>The message for un-matched surveyed holes in included rings, or an empty string if there are none.</returns>
    Private Function CdSummAllPagesurv2() As String
        Dim valueHM1 As String

        'Checks In _RingMatchStates first to see if there are any surveyed holes.  
        'Then it checks to see if any of those are unmatched.  if there are any unmatched surveyed
        'holes for matched Rings it shows that message in the summary footer below the Rings supergrid.

        If _RingMatchStates Is Nothing Then Return String.Empty
        Dim countRingsWithMatchHole = 0
        For Each ringState In _RingMatchStates
            ' Only included rings count, and within them only included holes that have a surveyed
            ' hole but no planned hole.
            If Not ringState.Key.IncludeRing Then Continue For
            For Each holeState In ringState.Value
                If holeState.SurveyedHole Is Nothing OrElse holeState.PlannedHole IsNot Nothing Then Continue For
                If holeState.IncludeHole Then
                    ' This is used as a flag. Its value 1 means a hit, and the outer loop stops at
                    ' the first one.
                    countRingsWithMatchHole = 1
                    Exit For
                End If
            Next

            If Not countRingsWithMatchHole = 0 Then
                'At least one item in the list matched the criteria.  There are unmatched holes in at least one ring.
                Exit For
            End If
        Next

        If countRingsWithMatchHole = 0 Then
            valueHM1 = String.Empty
        Else
            valueHM1 = My.Resources.UI_Strings.str_Contains_un_matched_surveyed_holes
        End If
        Return valueHM1

    End Function

    ''' <summary>
    ''' Checks if any surveyed hole has no length, then puts a message in the footer.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CdSummAllPagesurv4() As String
        Dim valueHM3 As String = String.Empty
        ' Checks if any surveyed hole has no length.

        Dim HasUndrilledHoles As Boolean = False
        If _RingMatchStates IsNot Nothing Then
            ' Unlike the unmatched check, this looks at every ring, including excluded ones. Only
            ' a length of exactly 0 counts as undrilled.
            For Each ringState In _RingMatchStates
                For Each holeState In ringState.Value
                    If holeState.SurveyedHole Is Nothing OrElse Not holeState.SurveyedHole.length = 0 Then
                        Continue For
                    End If
                    HasUndrilledHoles = True
                    Exit For
                Next
                If HasUndrilledHoles Then Exit For
            Next
        End If

        If HasUndrilledHoles Then
            valueHM3 = My.Resources.UI_Strings.str_Contains_holes_that_were_not_drilled
            Return valueHM3
        End If

        valueHM3 = String.Empty
        If _RingMatchStates Is Nothing Then
            valueHM3 = String.Empty
        End If
        Return valueHM3
    End Function

    ''' <summary>
    ''' Checks _RingMatches if there is any matched Ring that do not cross the reference line.
    ''' Adds a message to the footer of the supergrid if that happens.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CdSummAllPagesurv5() As String
        Dim valueHM4 As String

        If _RingMatches Is Nothing Then
            valueHM4 = String.Empty
            Return valueHM4
        End If

        Dim MatchesExist As Boolean = False
        For Each ringMatch In _RingMatches
            If ringMatch.SurveyedRing Is Nothing OrElse ringMatch.PlannedRing Is Nothing Then Continue For
            ' MatchesExist is overwritten on each matched ring, but the loop stops at the first
            ' true. It therefore ends true only if some matched planned ring misses the reference
            ' line. _PlannedRings must be set whenever a match exists.
            MatchesExist = Not ProjectHelperFunctions.IntersectsReferenceLine(CType(_PlannedRings.ReferenceLine, UUBase.Common.Math.Geometry.PiecewiseLinearPath3), ringMatch.PlannedRing)
            If MatchesExist = True Then
                Exit For
            End If
        Next

        If MatchesExist Then
            valueHM4 = String.Format(My.Resources.UI_Strings.str_div_align_center_valign_middle_font7, My.Resources.UI_Strings.str_May_contain_an_invalid_matched)
            Return valueHM4
        End If

        valueHM4 = String.Empty
        Return valueHM4

    End Function

    ''' <summary>
    ''' Checks if any surveyed hole has a length difference >= LengthErrorThreshold or a Collar difference >= CollarErrorThreshold 
    ''' or a Toe difference >= ToeErrorThreshold.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CdSummAllPagesurv6() As String
        Dim valueHM5 As String

        ' Each of the three checks skips holes that are missing, undrilled (length 0) or have a
        ' NaN difference. A value equal to its threshold already counts, and any one check is
        ' enough.
        Dim countHoleToeDif As Boolean = False
        If _RingMatchStates IsNot Nothing Then
            For Each ringState In _RingMatchStates
                For Each holeState In ringState.Value
                    ' If the surveyed hole was drilled, check if the length difference exceeds a threshold.

                    If Not (holeState.SurveyedHole Is Nothing OrElse
                            holeState.SurveyedHole.length = 0 OrElse
                            Double.IsNaN(holeState.LengthDifference)) AndAlso
                        holeState.LengthDifference >= LengthErrorThreshold Then
                        countHoleToeDif = True
                        Exit For
                    End If

                    ' If the surveyed hole was drilled, check if the collar position difference exceeds a threshold.
                    If Not (holeState.SurveyedHole Is Nothing OrElse
                            holeState.SurveyedHole.length = 0 OrElse
                            Double.IsNaN(holeState.CollarDifference)) AndAlso
                        holeState.CollarDifference >= CollarErrorThreshold Then
                        countHoleToeDif = True
                        Exit For
                    End If

                    ' If the surveyed hole was drilled, check if the toe position difference exceeds a threshold.
                    If Not (holeState.SurveyedHole Is Nothing OrElse
                            holeState.SurveyedHole.length = 0 OrElse
                            Double.IsNaN(holeState.ToeDifference)) AndAlso
                        holeState.ToeDifference >= ToeErrorThreshold Then
                        countHoleToeDif = True
                        Exit For
                    End If
                Next
                ' The Exit For statements above only leave the hole loop, so this stops the ring
                ' loop.
                If countHoleToeDif Then Exit For
            Next


        End If

        If Not countHoleToeDif Then
            valueHM5 = String.Empty
            Return valueHM5
        End If


        valueHM5 = My.Resources.UI_Strings.str_May_contain_incorrect_surveyed_holes
        Return valueHM5
    End Function

    ''' <summary>
    ''' Checks if there is any included hole in the holes Supergrid that has a surveyed hole and no planned hole.
    ''' If there is, returns the un-matched message, or else String.Empty.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CdCheckPerPage28Thing() As String
        Dim FindVar1 As String
        'Checks in the holes Supergrid for any surveyed holes that are not matched.
        '   That is, no planned hole assigned but there is a surveyed hole.

        If StromaSuperGrid_Holes Is Nothing Then
            FindVar1 = String.Empty
            Return FindVar1
        End If

        Dim LengthFound As Boolean = False
        ' This reads only the rows held by the holes grid, not all ring states as the summary
        ' check does.
        For Each holeGridRow As GridRow In StromaSuperGrid_Holes.PrimaryGrid.Rows
            Dim newHoleMatch As Aegis.SureveyedHoles.HoleMatch = DirectCast(holeGridRow.DataItem, Aegis.SureveyedHoles.HoleMatch)
            ' Rows without a HoleMatch data item are skipped rather than treated as unmatched.
            If newHoleMatch Is Nothing Then Continue For
            If newHoleMatch.SurveyedHole Is Nothing OrElse newHoleMatch.PlannedHole IsNot Nothing OrElse (Not newHoleMatch.IncludeHole) Then Continue For
            LengthFound = True
            Exit For
        Next
        If LengthFound Then
            FindVar1 = My.Resources.UI_Strings.str_Contains_un_matched_surveyed_holes
        Else
            FindVar1 = String.Empty
        End If

        Return FindVar1

    End Function

#End Region
#End Region



#Region "Initial matching"

    ''' <summary>
    ''' Pairs each surveyed ring with the planned ring of the same ID (SurveyedHoles_Matcher; in
    ''' open-hole mode the planned side is the mirrored set), and inside a pair each surveyed hole
    ''' with the planned hole of the same ID. What finds no partner gets a one-sided match: planned
    ''' rings nobody surveyed come last. The hole matches of each ring match are kept in
    ''' _RingMatchStates.
    ''' </summary>
    Private Sub RunInitialMatching()
        _RingMatches = New StromaBindingList(Of Aegis.SureveyedHoles.RingMatch)
        _RingMatchStates = New Dictionary(Of Aegis.SureveyedHoles.RingMatch, StromaBindingList(Of Aegis.SureveyedHoles.HoleMatch))
        If _SurveyedRings Is Nothing Then Return

        Dim planned As RingSet = If(_IsOpenhole, _FullPlannedRings, If(_PlannedRings, _FullPlannedRings))
        Dim matcher As New SurveyedHoles_Matcher()
        Dim usedPlanned As New HashSet(Of RingEntity)

        For Each surveyed As RingEntity In _SurveyedRings.RingEntities
            Dim partner As RingEntity = Nothing
            If planned IsNot Nothing Then partner = matcher.FindMatchingRingEntityIDs(planned, surveyed)
            If partner IsNot Nothing AndAlso usedPlanned.Contains(partner) Then partner = Nothing
            If partner IsNot Nothing Then usedPlanned.Add(partner)
            AddRingMatch(New Aegis.SureveyedHoles.RingMatch(surveyed, partner), matcher)
        Next

        If planned IsNot Nothing Then
            For Each plannedRing As RingEntity In planned.RingEntities
                If usedPlanned.Contains(plannedRing) Then Continue For
                AddRingMatch(New Aegis.SureveyedHoles.RingMatch(Nothing, plannedRing), matcher)
            Next
        End If
    End Sub

    Private Sub AddRingMatch(match As Aegis.SureveyedHoles.RingMatch, matcher As SurveyedHoles_Matcher)
        Dim holes As New StromaBindingList(Of Aegis.SureveyedHoles.HoleMatch)
        Dim plannedHoles As New List(Of Hole)
        If match.PlannedRing IsNot Nothing AndAlso match.PlannedRing.Ring IsNot Nothing Then plannedHoles.AddRange(match.PlannedRing.Ring.Holes)
        If match.SurveyedRing IsNot Nothing AndAlso match.SurveyedRing.Ring IsNot Nothing Then
            For Each surveyedHole As Hole In match.SurveyedRing.Ring.Holes
                Dim plannedHole As Hole = Nothing
                If match.PlannedRing IsNot Nothing AndAlso match.PlannedRing.Ring IsNot Nothing Then
                    plannedHole = matcher.FindMatchingHoleIDs(match.PlannedRing.Ring, surveyedHole)
                End If
                If plannedHole IsNot Nothing AndAlso Not plannedHoles.Contains(plannedHole) Then plannedHole = Nothing
                If plannedHole IsNot Nothing Then plannedHoles.Remove(plannedHole)
                holes.Add(New Aegis.SureveyedHoles.HoleMatch(surveyedHole, plannedHole))
            Next
        End If
        For Each plannedHole As Hole In plannedHoles
            holes.Add(New Aegis.SureveyedHoles.HoleMatch(Nothing, plannedHole))
        Next
        _RingMatches.Add(match)
        _RingMatchStates.Add(match, holes)
    End Sub

    ''' <summary>
    ''' Shows the ring matches in the ring grid and the hole matches of the first one in the hole
    ''' grid.
    ''' </summary>
    Private Sub PopulateRingMatchBindingList(matches As StromaBindingList(Of Aegis.SureveyedHoles.RingMatch))
        StromaSuperGrid_Rings.PrimaryGrid.DataSource = matches
        If matches IsNot Nothing AndAlso matches.Count > 0 AndAlso _RingMatchStates IsNot Nothing AndAlso _RingMatchStates.ContainsKey(matches(0)) Then
            StromaSuperGrid_Holes.PrimaryGrid.DataSource = _RingMatchStates(matches(0))
        Else
            StromaSuperGrid_Holes.PrimaryGrid.DataSource = Nothing
        End If
    End Sub

#End Region

End Class
