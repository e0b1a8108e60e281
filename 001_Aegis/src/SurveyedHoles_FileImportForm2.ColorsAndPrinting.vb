' Keeps the ring and hole match lists consistent when a user pairs a planned item with a surveyed
' one. When a row gains a new partner, other rows pointing at that same partner are either dropped
' or have that side cleared. The partner the row held before gets its own half-empty row. Toolbar
' buttons open colour and overlay dialogs, store error thresholds, and print or capture the form.
' PopulateSurveyedEntityList fills ring pairings from the surveyed set. Background colours are
' reapplied only once both IsSurveyListPopulated and IsRingmatchListPopulated are True.
Imports System.ComponentModel
Imports Aegis.Common
Imports Aegis.FileImporting
Imports Aegis.Reporting
Imports Aegis.SureveyedHoles
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.BindingList
Imports UUBase.Common.Core

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass
    Implements IParentForm
    Implements INotifyPropertyChangedNotification

#Region "Members"
    Private activeScenario As Scenario
    Private matchingHelper As SurveyedHoles_Matcher
    ''' <summary>
    ''' Rows pairing a planned ring with a surveyed ring. Its ItemChanged event drives
    ''' RingMatchListPropertyChanged, which can add, remove and edit rows of this same list.
    ''' </summary>
    Private ringMatchList As StromaBindingList(Of SureveyedHoles.RingMatch)
    ''' <summary>
    ''' Set False while PopulateSurveyedEntityList runs, so colouring is held back until the pass
    ''' finishes.
    ''' </summary>
    Private IsSurveyListPopulated As Boolean
    Private IsRingmatchListPopulated As Boolean

#End Region

#Region "Event handlers"

    ''' <summary>
    ''' Re-pairs rings after a row's PlannedRing or SurveyedRing changes. It projects the new pair,
    ''' refreshes hole data, then resolves conflicts with other rows and recolours the grid.
    ''' </summary>
    Private Sub RingMatchListPropertyChanged(which As Object, args As PropertyNotificationEventArgs)
        ' Only partner changes matter here; IncludeRing and other property edits pass straight
        ' through.
        If Not args.PropertyName.Equals(NameOf(RingMatch.PlannedRing)) AndAlso Not args.PropertyName.Equals(NameOf(RingMatch.SurveyedRing)) Then
            Return
        End If

        Dim changedMatch As RingMatch = CType(args.Item, RingMatch)
        If changedMatch Is Nothing Then
            Return
        End If

        Dim changedList = DirectCast(which, StromaBindingList(Of SureveyedHoles.RingMatch))
        If changedList Is Nothing Then
            Return
        End If

        ' Editing a pairing ticks the row for inclusion automatically.
        changedMatch.IncludeRing = True

        ' Detached while projecting, so any row changes ProjectSurveyedRing makes do not re-enter
        ' this handler recursively.
        RemoveHandler ringMatchList.ItemChanged, AddressOf RingMatchListPropertyChanged
        ProjectSurveyedRing(changedMatch.PlannedRing, changedMatch.SurveyedRing)
        AddHandler ringMatchList.ItemChanged, AddressOf RingMatchListPropertyChanged

        RefreshHolesBinding(changedMatch)
        RefreshSurveyedHolesMatch(changedMatch)

        Dim oldRing As RingEntity = CType(args.OldValue, RingEntity)
        Dim newRing As RingEntity = CType(args.NewValue, RingEntity)

        ' Conflict resolution needs both sides set; a half-empty row cannot clash with another
        ' pairing.
        If changedMatch.SurveyedRing Is Nothing Then
            Return
        End If
        If changedMatch.PlannedRing Is Nothing Then
            Return
        End If

        Dim plannedRingList As New List(Of RingMatch)
        Dim surveyedRingList As New List(Of RingMatch)

        ' Example: row X is set to planned ring P. Another row (P, no survey) is queued for
        ' removal. Another row (P, survey S) is queued to lose P and keep S.
        If args.PropertyName.Equals(NameOf(RingMatch.PlannedRing)) Then
            Dim ringList = From rm In changedList Where rm IsNot changedMatch AndAlso rm.PlannedRing Is changedMatch.PlannedRing

            ' The query is deferred, so Count and the loop each re-scan changedList.
            If ringList.Count() > 0 Then
                For Each itm In ringList
                    If itm.SurveyedRing Is Nothing Then
                        plannedRingList.Add(itm)
                    End If
                    If itm.SurveyedRing IsNot Nothing Then
                        surveyedRingList.Add(itm)
                    End If
                Next
            End If
        ElseIf args.PropertyName.Equals(NameOf(RingMatch.SurveyedRing)) Then
            ' Mirror case: rows sharing the same surveyed ring are split by whether they hold a
            ' planned ring.
            Dim ringList = From rm In changedList Where rm IsNot changedMatch AndAlso rm.SurveyedRing Is changedMatch.SurveyedRing

            If ringList.Count() > 0 Then
                For Each itm In ringList
                    If itm.PlannedRing Is Nothing Then
                        plannedRingList.Add(itm)
                    End If
                    If itm.PlannedRing IsNot Nothing Then
                        surveyedRingList.Add(itm)
                    End If
                Next
            End If
        End If

        ' Rows that held only the now-claimed ring would be empty once it moves, so they are
        ' removed.
        For Each match In plannedRingList
            changedList.Remove(match)
        Next

        ' Rows with a real pairing are kept but lose the claimed ring, so that ring appears in one
        ' row only.
        For Each match In surveyedRingList
            If args.PropertyName.Equals(NameOf(RingMatch.PlannedRing)) Then
                match.PlannedRing = Nothing
            End If
            If args.PropertyName.Equals(NameOf(RingMatch.SurveyedRing)) Then
                match.SurveyedRing = Nothing
            End If
        Next

        ' A ring displaced from the edited row gets a row of its own and stays visible. No row is
        ' added when the side was empty before.
        If args.OldValue IsNot Nothing Then
            ' Inserting at the edited row's index places the new row directly above it.
            Dim pos As Integer = changedList.IndexOf(changedMatch)
            Dim newMatch As RingMatch = Nothing
            If args.PropertyName.Equals(NameOf(RingMatch.PlannedRing)) Then
                newMatch = New RingMatch(Nothing, oldRing)
            ElseIf args.PropertyName.Equals(NameOf(RingMatch.SurveyedRing)) Then
                newMatch = New RingMatch(oldRing, Nothing)
            End If

            ' Under the PlannedRing branch the old ring goes in the constructor's second argument,
            ' and in the SurveyedRing branch in the first. Keep that order if the constructor
            ' changes.
            changedList.Insert(pos, newMatch)
            RefreshHolesBinding(newMatch)
        End If

        If IsSurveyListPopulated AndAlso IsRingmatchListPopulated Then
            applyBackgroundColors()
        End If
    End Sub

    Private Sub RingMatchListChangedEventHandler(sender As Object, e As ListChangedEventArgs)
    End Sub

    ''' <summary>
    ''' Same conflict rules as RingMatchListPropertyChanged, applied to hole rows. It has no
    ''' projection and no binding refresh, so the list's own handler stays attached throughout.
    ''' </summary>
    Private Sub HoleMatchListChangedEventHandler(which As Object, args As PropertyNotificationEventArgs)
        If Not args.PropertyName.Equals(NameOf(HoleMatch.PlannedHole)) AndAlso Not args.PropertyName.Equals(NameOf(HoleMatch.SurveyedHole)) Then
            Return
        End If

        Dim changedMatch As HoleMatch = CType(args.Item, HoleMatch)
        If changedMatch Is Nothing Then
            Return
        End If

        Dim holeMatchList = DirectCast(which, StromaBindingList(Of SureveyedHoles.HoleMatch))
        If holeMatchList Is Nothing Then
            Return
        End If

        changedMatch.IncludeHole = True
        Dim oldHole As Hole = CType(args.OldValue, Hole)
        Dim newHole As Hole = CType(args.NewValue, Hole)

        ' Both holes must be set before rows pointing at the same hole are resolved.
        If changedMatch.SurveyedHole Is Nothing OrElse changedMatch.PlannedHole Is Nothing Then
            Return
        End If

        Dim plannedHoles As New List(Of SureveyedHoles.HoleMatch)
        Dim surveyedHoles As New List(Of SureveyedHoles.HoleMatch)

        If args.PropertyName.Equals(NameOf(HoleMatch.PlannedHole)) Then
            Dim plannedHoleList = From hm In holeMatchList Where hm IsNot changedMatch AndAlso hm.PlannedHole Is changedMatch.PlannedHole

            ' A LINQ query is never Nothing, so only the Count test limits this branch.
            If plannedHoleList IsNot Nothing AndAlso plannedHoleList.Count() > 0 Then
                For Each match In plannedHoleList
                    If match.SurveyedHole Is Nothing Then
                        plannedHoles.Add(match)
                    End If
                    If match.SurveyedHole IsNot Nothing Then
                        surveyedHoles.Add(match)
                    End If
                Next
            End If
        ElseIf args.PropertyName.Equals(NameOf(HoleMatch.SurveyedHole)) Then
            Dim surveyedHoleList = From hm In holeMatchList Where hm IsNot changedMatch AndAlso hm.SurveyedHole Is changedMatch.SurveyedHole

            If surveyedHoleList IsNot Nothing AndAlso surveyedHoleList.Count() > 0 Then
                For Each match In surveyedHoleList
                    If match.PlannedHole Is Nothing Then
                        plannedHoles.Add(match)
                    End If
                    If match.PlannedHole IsNot Nothing Then
                        surveyedHoles.Add(match)
                    End If
                Next
            End If
        End If

        For Each match In plannedHoles
            holeMatchList.Remove(match)
        Next

        For Each match In surveyedHoles
            If args.PropertyName.Equals(NameOf(HoleMatch.PlannedHole)) Then
                match.PlannedHole = Nothing
            End If
            If args.PropertyName.Equals(NameOf(HoleMatch.SurveyedHole)) Then
                match.SurveyedHole = Nothing
            End If
        Next

        ' The hole this row held before returns as its own half-empty row at the edited row's
        ' position.
        If args.OldValue IsNot Nothing Then
            Dim pos As Integer = holeMatchList.IndexOf(changedMatch)
            Dim newMatch As HoleMatch = Nothing
            If args.PropertyName.Equals(NameOf(HoleMatch.PlannedHole)) Then
                newMatch = New HoleMatch(Nothing, oldHole)
            ElseIf args.PropertyName.Equals(NameOf(HoleMatch.SurveyedHole)) Then
                newMatch = New HoleMatch(oldHole, Nothing)
            End If

            holeMatchList.Insert(pos, newMatch)
        End If

        If IsSurveyListPopulated AndAlso IsRingmatchListPopulated Then
            applyBackgroundColors()
        End If
    End Sub

    ''' <summary>
    ''' Opens the surveyed-hole colour, line-style and scale settings without blocking the form; the
    ''' three Theme names tell the dialog which settings to edit.
    ''' </summary>
    Private Sub ButtonColorOptions_Click(sender As Object, e As EventArgs) Handles ButtonRingViewSurveyed.Click
        Dim optionsDialog As New ColourOptions(_global, My.Resources.UI_Strings.str_Surveyed_Hole_Display_Settings, NameOf(Theme.SurveyedHoleColor), NameOf(Theme.SurveyedHoleLineStyle), NameOf(Theme.SurveyedHoleScale))
        optionsDialog.Show(Me)
    End Sub

    ''' <summary>
    ''' Same dialog, bound to the planned-hole Theme settings.
    ''' </summary>
    Private Sub ButtonColorOptions_Click2(sender As Object, e As EventArgs)
        Dim optionsDialog As New ColourOptions(_global, My.Resources.UI_Strings.str_Planned_Hole_Display_Settings, NameOf(Theme.HoleColor), NameOf(Theme.HoleLineStyle), NameOf(Theme.HoleScale))
        optionsDialog.Show(Me)
    End Sub

    Private Sub ButtonPlannedOverlay_Click(sender As Object, e As EventArgs) Handles ButtonPlannedOverlay.Click
        ' The button is toggled by hand and the layout control follows its new Checked state.
        ButtonPlannedOverlay.Checked = Not ButtonPlannedOverlay.Checked
        HoleLayoutControl1.ShowPlannedHoles = ButtonPlannedOverlay.Checked
    End Sub

    Private Sub OverlaySettings_Click(sender As Object, e As EventArgs)

        ' Modal, so Dispose runs only after the user closes it.
        Dim optionsDialog As New HoleOverlayOptions(_global, NameOf(My.MySettings.PlannedHoleOverlayLineColor), My.Resources.UI_Strings.str_Planned_Hole_Overlay_Settings)
        optionsDialog.ShowDialog(Me)
        optionsDialog.Dispose()
    End Sub

    Private Sub Picker_SelectedColorChanged(sender As Object, e As EventArgs)

        ' Invalidate repaints the layout so the new colour shows at once.
        CADPlannedHoleColor = PlannedHoleColorPicker.SelectedColor
        HoleLayoutControl1.Invalidate()
    End Sub

    Private Sub Picker_SelectedColorChanged1(sender As Object, e As EventArgs)

        CADSurveyedHoleColor = SurveyedHoleColorPicker.SelectedColor
        HoleLayoutControl1.Invalidate()
    End Sub

    Private Sub TxtB_ErrorChanged(sender As Object, e As EventArgs)

        ' Stores the spinner value as the collar threshold; other threshold handlers follow the
        ' same pattern.
        CollarErrorThreshold = TxtB_CollarError.Value
    End Sub

    ''' <summary>
    ''' Runs on Validated, so the threshold updates only after the box passes validation and loses
    ''' focus.
    ''' </summary>
    Private Sub TxtB_ErrorChanged1(sender As Object, e As EventArgs) Handles TxtB_ToeError.Validated
        ToeErrorThreshold = TxtB_ToeError.Value
    End Sub

    Private Sub TxtB_ErrorChanged2(sender As Object, e As EventArgs)

        LengthErrorThreshold = TxtB_LengthError.Value
    End Sub

    Private Sub ButtonPrint_Click(sender As Object, e As EventArgs) Handles ButtonPrint.Click
        PrintMe()
    End Sub

    Private Sub ButtonCopyClipboard_Click(sender As Object, e As EventArgs) Handles ButtonCopyClipboard.Click
        CopyToClipboard()
    End Sub

    ''' <summary>
    ''' Both print buttons open the same preview rather than printing directly.
    ''' </summary>
    Private Sub ButtonPrintPreview_Click(sender As Object, e As EventArgs) Handles ButtonSendToPrinter.Click
        PrintMe()
    End Sub

    Private Sub PrintMe()
        ' Builds a printable image of the whole form, tagged with the active project's CreatedBy,
        ' and shows it in preview.
        PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyToClipboard()
        ' Passing True keeps the captured image on the clipboard after the application exits.
        Clipboard.SetDataObject(ScreenCapture.Capture(Me), True)
    End Sub

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Picks the scenario ring set that matches the surveyed set. Nothing happens until both a
    ''' scenario and a surveyed set are loaded.
    ''' </summary>
    Private Sub MatchScenarioSurveys()

        If activeScenario IsNot Nothing AndAlso surveyedRingSet IsNot Nothing Then
            SourceRingSet = matchingHelper.FindMatchingRingSetIDs(activeScenario.RingSets.ToList(), surveyedRingSet)
        End If
    End Sub

    ''' <summary>
    ''' For each surveyed ring with a planned counterpart, finds its row by surveyed ID and assigns
    ''' the planned ring. Example: surveyed ring ID 7 matches planned ring R, so the row holding ID
    ''' 7 becomes (R, 7).
    ''' </summary>
    Private Sub PopulateSurveyedEntityList()
        If surveyedRingSet Is Nothing Then
            Return
        End If

        IsSurveyListPopulated = False

        For Each entity In surveyedRingSet.RingEntities
            Dim plannedRing As RingEntity = matchingHelper.FindMatchingRingEntityIDs(plannedRingSet, entity)

            If plannedRing Is Nothing Then
                ' Surveyed rings with no planned counterpart keep their current row unchanged.
                Continue For
            End If

            ' Matches by ID rather than by reference, so a row whose SurveyedRing is a different
            ' object with the same ID still counts.
            Dim ringMatchRes = From rm In ringMatchList Where rm.SurveyedRing IsNot Nothing AndAlso rm.SurveyedRing.ID = entity.ID

            ' ElementAtOrDefault re-runs the query each time, and only the first row with this ID
            ' is updated.
            If ringMatchRes.ElementAtOrDefault(0) IsNot Nothing Then
                ' If the list's ItemChanged handler is attached, this assignment also runs the
                ' conflict resolution in RingMatchListPropertyChanged.
                ringMatchRes.ElementAtOrDefault(0).PlannedRing = plannedRing
                RefreshSurveyedHolesMatch(ringMatchRes.ElementAtOrDefault(0))
            End If
        Next
        IsSurveyListPopulated = True

        ' Colours only when the ring match list is also marked populated; otherwise that other
        ' step applies them later.
        If IsRingmatchListPopulated AndAlso IsSurveyListPopulated Then
            applyBackgroundColors()
        End If

    End Sub

#End Region

End Class
