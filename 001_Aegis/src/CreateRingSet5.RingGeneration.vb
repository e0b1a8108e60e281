' Builds, previews and regenerates a ring set for a reference line on a background thread while
' keeping the dialog's controls in step. addRingSet and regenerateRingSet run on the UI thread:
' they cancel any earlier run, drop the previewed set, capture the UI SynchronizationContext and
' start a new thread. That thread either builds a fresh set through createRingSet or reuses the
' set being appended to. generateHoles then places rings along the reference line and posts
' progress, per-ring previews and a summary back through the captured context. The preview list
' and the preview set are shared between threads under SyncLock, and each run is tied to one
' CancellationTokenSource.
Imports Aegis.Extensions
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Names
Imports UUBase.Common.ObjectStyles
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Threading

Partial Public Class CreateRingSet5
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

#Region "Members"

    ''' <summary>
    ''' The set that regenerateRingSet works on in place; when Nothing, regeneration falls through
    ''' to addRingSet and builds a new set instead.
    ''' </summary>
    Private _ringSet2 As RingSet
    ''' <summary>
    ''' When True in copy mode, createRingSet sets up the copy tree against the new set once and
    ''' then clears this flag.
    ''' </summary>
    Private _isValidStartRing As Boolean
    ''' <summary>
    ''' Receives the copy tree's GeneratedRings whenever that tree reports a change.
    ''' </summary>
    Private _rings As List(Of RingEntity)
    ''' <summary>
    ''' Gates addRingSet and regenerateRingSet; updateSectionParameters sets it once both the
    ''' reference line and the drill are present.
    ''' </summary>
    Private _isValidReferenceLine As Boolean
    ''' <summary>
    ''' Set by resetScenarioComboBox to the project's active scenario.
    ''' </summary>
    Private _scenario As Scenario
    ''' <summary>
    ''' Snapshot of _ringSet2's rings taken just before each regeneration; on the next regeneration
    ''' any ring not in it, meaning one added by the previous run, is stripped from the set.
    ''' </summary>
    Private _generatedRings As List(Of RingEntity)
    Private _isPreviewChanging As Boolean
    ''' <summary>
    ''' Number that _ringSet2's ring naming convention restarts from on each regeneration.
    ''' </summary>
    Private _firstRingNumber As Integer
    ''' <summary>
    ''' Lock object that dropPreview holds while it takes the previewed set out of the scenario.
    ''' </summary>
    Private _vRuleRingNamingConvention_ThreadLock As Object
    ''' <summary>
    ''' When True, generateHoles posts no RingsUpdate after each successful ring.
    ''' </summary>
    Private _useForegroundThreadRingGeneration As Boolean
    ''' <summary>
    ''' Chooses GenerateRingSet over generateHoles in generateRings, leaves the New scenario entry
    ''' out of the scenario list and lets createRingSet set up the copy tree.
    ''' </summary>
    Private _copyFromExistingRings As Boolean

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds the scenario list: an optional New scenario entry, then one entry per project
    ''' scenario labelled with its ID minus every "sc_" (so "sc_Main" shows as "Main"), selecting
    ''' the active scenario and storing it in _scenario.
    ''' </summary>
    Private Sub resetScenarioComboBox()
        'Prevent events reacting to the combobox from firing
        RemoveHandler Me.RingSetParametersControl.scenarioCombobox.SelectedIndexChanged, AddressOf ringSetCombobox_SelectionChanged
        Me.RingSetParametersControl.scenarioCombobox.Items.Clear()
        If Not Me._copyFromExistingRings Then
            ' Setup new scenario option
            Dim newScenarioLabelItem = New LabelItem With {.Text = My.Resources.UI_Strings.str_New_Scenario}
            Me.RingSetParametersControl.scenarioCombobox.Items.Add(newScenarioLabelItem)
        End If
        ' Select the correct scenario
        For Each projectScenario In _global.ActiveProject.Scenarios.ToList
            Dim scenarioLabel = New LabelItem With {.Tag = projectScenario, .Text = projectScenario.ID.Replace("sc_", "")}
            Me.RingSetParametersControl.scenarioCombobox.Items.Add(scenarioLabel)
            If projectScenario Is _global.ActiveProject.ActiveScenario Then
                _scenario = projectScenario
                ' Setting SelectedIndex raises SelectedIndexChanged; because the handler was
                ' detached above, the rebuild triggers no selection handling.
                Me.RingSetParametersControl.scenarioCombobox.SelectedIndex = Me.RingSetParametersControl.scenarioCombobox.Items.IndexOf(scenarioLabel)
            End If
        Next
        'Restore combobox selection change handling (rings appended to a set stay in its scenario)
        If Me._SaveToRingSet Is Nothing Then
            AddHandler Me.RingSetParametersControl.scenarioCombobox.SelectedIndexChanged, AddressOf ringSetCombobox_SelectionChanged
        End If
    End Sub

    ''' <summary>
    ''' Pushes the reference line and drill into the stope layout parameters when both exist, and
    ''' enables OK only in that case. Parameters_PropertyChanged is detached meanwhile so that these
    ''' assignments do not trigger its handling.
    ''' </summary>
    Private Sub updateSectionParameters()
        RemoveHandler Me.AddRingParametersControl.StopeLayoutParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        ' And evaluates both operands; the section counts as valid only when neither the reference
        ' line nor the drill is Nothing.
        Dim isValidSectionParameters = Me._referenceLine IsNot Nothing And Me._Drill IsNot Nothing

        Dim inputControls As Control() = {Me.okButton}
        For i = 0 To inputControls.Length - 1
            inputControls(i).Enabled = isValidSectionParameters
        Next

        If Not isValidSectionParameters Then Exit Sub

        Me.AddRingParametersControl.StopeLayoutParameters.ReferenceLine = Me._referenceLine
        Me.AddRingParametersControl.StopeLayoutParameters.DrillRig = Me._Drill

        Me._isValidReferenceLine = isValidSectionParameters

        ' The charges control is given the hole radius currently set in the drilling parameters.
        Me.ChargesParametersControl.HoleRadius = Me.HolesParametersControl.DrillingParameters.HoleRadius

        AddHandler Me.AddRingParametersControl.StopeLayoutParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
    End Sub

    ''' <summary>
    ''' Under a lock on _global, detaches _ringSet's PropertyChanged handler and removes from the
    ''' active scenario the set whose Id matches, matching by Id rather than by reference.
    ''' </summary>
    Private Sub removeRingSet()
        SyncLock _global
            If Me._ringSet IsNot Nothing Then
                RemoveHandler Me._ringSet.PropertyChanged, AddressOf _ringSet_PropertyChanged
                _global.ActiveProject.ActiveScenario.RingSets.Remove(_global.ActiveProject.ActiveScenario.RingSets.FirstOrDefault(Function(rs) rs.Id = _ringSet.Id))
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Starts a fresh generation into a new set. The previous run is only signalled to cancel, not
    ''' joined, so its thread may still be finishing; the preview is dropped before a new token
    ''' source replaces the old one.
    ''' </summary>
    Private Sub addRingSet()
        If Not Me._isValidReferenceLine Then Exit Sub
        If _cancellationTokenSource IsNot Nothing Then
            _cancellationTokenSource.Cancel()
        End If
        dropPreview()
        ' This must run on the UI thread: the captured context is where the worker posts progress,
        ' previews and the summary.
        Dim dialogueContext = SynchronizationContext.Current
        _cancellationTokenSource = New CancellationTokenSource()
        Me.okButton.Enabled = False
        ClearOutputText()
        PostNotification(My.Resources.UI_Strings.str_Generating_Rings, Color.Black)
        ' The direction is read here on the UI thread and passed to the worker as a value.
        Dim direction = CType(Me.RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue, Views.Controls.RingSetParametersControl.DrillDirection)
        lastGenThread = New Thread(Sub() generateRings(dialogueContext, direction))
        lastGenThread.Start()
    End Sub

    ''' <summary>
    ''' The set the last generation previewed (or made, or appended to) leaves the scenario, with the rings
    ''' still waiting to be previewed; the next generation's rings are previewed in a set of their own.
    ''' </summary>
    Private Sub dropPreview()
        SyncLock _vRuleRingNamingConvention_ThreadLock
            If Me._ringSet IsNot Nothing Then
                _global.ActiveProject.ActiveScenario.RingSets.Remove(Me._ringSet)
                Me._ringSet = Nothing
            End If
        End SyncLock
        SyncLock Me.dicedBunchOfNewRings
            Me.dicedBunchOfNewRings.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Entry point of the generation thread. It builds a new set through createRingSet and hands
    ''' it, with the current token, to GenerateRingSet in copy mode or to generateHoles otherwise;
    ''' it exits without work if no token source exists.
    ''' </summary>
    Private Sub generateRings(ByVal dialogueContext As SynchronizationContext, ByVal direction As Views.Controls.RingSetParametersControl.DrillDirection)
        If _cancellationTokenSource Is Nothing Then Exit Sub
        If Me._copyFromExistingRings Then
            GenerateRingSet(dialogueContext, createRingSet(Me.RingSetParametersControl.ringSetNameTextbox.Text, direction), _cancellationTokenSource.Token)
        Else
            generateHoles(dialogueContext, createRingSet(Me.RingSetParametersControl.ringSetNameTextbox.Text, direction), _cancellationTokenSource.Token)
        End If
    End Sub

    ''' <summary>
    ''' Regenerates into the set being appended to. Unlike addRingSet, it joins the previous thread
    ''' after cancelling, so the old worker has stopped touching _ringSet2 before the set is edited
    ''' below.
    ''' </summary>
    Private Sub regenerateRingSet()
        ' A new ring set (no set to append to) is created afresh on each generation.
        If Me._isValidReferenceLine AndAlso Me._ringSet2 Is Nothing Then
            addRingSet()
        ElseIf Me._isValidReferenceLine Then
            If _cancellationTokenSource IsNot Nothing Then
                _cancellationTokenSource.Cancel()
                lastGenThread.Join()
            End If
            Dim dialogueContext = SynchronizationContext.Current
            _cancellationTokenSource = New CancellationTokenSource()
            Me.okButton.Enabled = False
            _global.ActiveProject.ActiveScenario.RingSets.Remove(Me._ringSet2)
            ' The last summary made the appended set the window's set: its preview would add the new rings to it too.
            dropPreview()

            ' Removes the rings the previous regeneration added, restoring the set to the snapshot
            ' taken before that run. Iterating over ToArray lets entities be removed without
            ' changing the collection being enumerated; on the first regeneration the snapshot is
            ' Nothing and nothing is removed.
            If Me._generatedRings IsNot Nothing Then
                For Each entity In Me._ringSet2.RingEntities.ToArray()
                    If Not Me._generatedRings.Contains(entity) Then
                        Me._ringSet2.RingEntities.Remove(entity)
                    End If
                Next
            End If

            ' Naming restarts at _firstRingNumber, so regenerated rings are numbered as if the
            ' previous run had not happened.
            Me._ringSet2.RingNamingConvention.Reset(Me._firstRingNumber)
            Me._ringSet2.HoleNamingConvention.Reset()
            ' The clones keep later edits in the dialog's controls from altering the set's
            ' parameters while the worker reads them.
            Me._ringSet2.StopeLayoutParameters = Me.AddRingParametersControl.StopeLayoutParameters.Clone()
            Me._ringSet2.DrillingParameters = Me.HolesParametersControl.DrillingParameters.Clone()
            Me._ringSet2.LoadingParameters = Me.ChargesParametersControl.LoadingParameters.Clone()
            Me._ringSet2.PrimingParameters = Me.PrimersAndDetonatorsControl.PrimingParameters.Clone()

            ' The generator and placement module are rebuilt so that this run uses the project's
            ' current void and contact meshes.
            Dim voidMeshes = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)
            Me._ringSet2.CreateRingGenerator(voidMeshes, _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact))
            Me._ringSet2.CreateDrillPlacementModule(voidMeshes)
            ' Snapshot of the set's rings before this run; the next regeneration strips anything
            ' that is not in it.
            Me._generatedRings = New List(Of RingEntity)(Me._ringSet2.RingEntities)
            ClearOutputText()
            PostNotification(My.Resources.UI_Strings.str_Generating_Rings, Color.Black)
            ' generateHoles finds the existing rings in this set and continues from the furthest
            ' one.
            lastGenThread = New Thread(Sub() generateHoles(dialogueContext, Me._ringSet2, _cancellationTokenSource.Token))
            lastGenThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Builds a ring set from the dialog's state: a copy of the reference line, naming conventions
    ''' cloned from the project, parameters cloned from the controls with theme overrides, and the
    ''' chosen drill direction. It runs on the generation thread, so the copy tree is reached
    ''' through Invoke.
    ''' </summary>
    Private Function createRingSet(ByVal ringSetName As String, ByVal direction As Views.Controls.RingSetParametersControl.DrillDirection) As RingSet
        ' The points are cloned so that the set's reference line is independent of the dialog's
        ' line; it is drawn solid black with thickness 1.
        Dim referenceLine = New AegisPath(Me._referenceLine.points.Select(Function(point) point.Clone()).ToList(), Me._referenceLine.color, Me._referenceLine.Id, Me._referenceLine.SourceFile, DateTime.Now, String.Empty, True, New LineStyle2 With {.Color = Color.Black, .DashStyle = DashStyle.Solid, .Thickness = 1.0F}, New List(Of String)())
        Dim newRingSet = New RingSet(ringSetName, RingSet.SourceType.Generated, "", referenceLine, Me._Drill)
        Dim voidMeshes = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)

        newRingSet.StopeOutline = Me._stopeOutline
        newRingSet.RingNamingConvention = New RingNamingConvention(_global.ActiveProject.RingNamingConvention.Clone())
        newRingSet.HoleNamingConvention = _global.ActiveProject.HoleNamingConvention.Clone()
        newRingSet.StopeLayoutParameters = Me.AddRingParametersControl.StopeLayoutParameters.Clone()
        ' Theme settings override the values cloned from the controls for this flag and for
        ' UseTrueOffset and UseTrueBurdens below.
        newRingSet.StopeLayoutParameters.StopDrillingIfOutsideStopeLimit = _global.Theme.StopDrillingIfOutsideStopeLimit
        newRingSet.DrillingParameters = Me.HolesParametersControl.DrillingParameters.Clone()
        newRingSet.DrillingParameters.UseTrueOffset = _global.Theme.UseTrueOffset
        newRingSet.DrillingParameters.UseTrueBurdens = _global.Theme.UseTrueBurdens
        newRingSet.LoadingParameters = Me.ChargesParametersControl.LoadingParameters.Clone()
        newRingSet.PrimingParameters = Me.PrimersAndDetonatorsControl.PrimingParameters.Clone()

        newRingSet.OffsetLine = Me._offsetLine
        newRingSet.CreateRingGenerator(voidMeshes, _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact))
        newRingSet.CreateDrillPlacementModule(voidMeshes)

        ' TargetLine uses the dialog's target line, UpHoles turns Downholes off, and the two
        ' custom-angle modes build a target line; any other direction leaves the set's defaults.
        If direction = Views.Controls.RingSetParametersControl.DrillDirection.TargetLine Then
            newRingSet.TargetLine = Me._targetLine
        ElseIf direction = Views.Controls.RingSetParametersControl.DrillDirection.UpHoles Then
            newRingSet.Downholes = False
        ElseIf direction = Views.Controls.RingSetParametersControl.DrillDirection.CustomAngle OrElse direction = Views.Controls.RingSetParametersControl.DrillDirection.CustomStartEndAngle Then
            Dim startAngle As Double = _DrillDirection_StartAngle
            Dim endAngle As Double = _DrillDirection_EndAngle
            ' Brings the angles within π of each other by lowering the larger one by 2π: start 0.2
            ' and end 6.0 differ by 5.8, so end becomes about -0.283; with start 6.0 and end 0.2,
            ' start becomes about -0.283.
            If Math.Abs(startAngle - endAngle) > Math.PI Then
                If startAngle < endAngle Then
                    endAngle -= 2 * Math.PI
                Else
                    startAngle -= 2 * Math.PI
                End If
            End If

            ' Offsets are turned into fractions of the line's length: for a length of 100 and a
            ' StartOffset of 5 the start point lies at 0.05, and an EndOffset of 10 puts the end
            ' point at 1 - 0.1 = 0.9.
            Dim startPoint = Me._referenceLine.getPointAt(newRingSet.StopeLayoutParameters.StartOffset / Me._referenceLine.length)
            Dim startNormal = Vector3.CreateNormalVector(newRingSet.StopeLayoutParameters.StartAzimuth, newRingSet.StopeLayoutParameters.StartDump)
            ' Frame in the ring plane: lateralAxis is horizontal and perpendicular to the plane
            ' normal, and verticalAxis lies in the plane perpendicular to both.
            Dim lateralAxis = Vector3.Up.crossProduct(startNormal).norm()
            Dim verticalAxis = startNormal.crossProduct(lateralAxis).norm()
            ' Angle 0 points along verticalAxis and π/2 along lateralAxis; the result has unit
            ' length because both axes are normalized and orthogonal.
            Dim startDirection = Math.Sin(startAngle) * lateralAxis + Math.Cos(startAngle) * verticalAxis

            Dim endPoint = Me._referenceLine.getPointAt(1.0 - newRingSet.StopeLayoutParameters.EndOffset / Me._referenceLine.length)
            Dim endNormal = Vector3.CreateNormalVector(newRingSet.StopeLayoutParameters.EndAzimuth, newRingSet.StopeLayoutParameters.EndDump)
            lateralAxis = Vector3.Up.crossProduct(endNormal).norm()
            verticalAxis = endNormal.crossProduct(lateralAxis).norm()
            Dim endDirection = Math.Sin(endAngle) * lateralAxis + Math.Cos(endAngle) * verticalAxis

            ' Each target point lies one unit from its start or end point along the matching
            ' direction.
            newRingSet.TargetLine = New AegisPath(New Point3() {startPoint + startDirection, endPoint + endDirection}, Color.Black, String.Empty, String.Empty)
        End If

        ' In copy mode the copy tree is set up against the new set once; Invoke blocks the worker
        ' until the UI thread has done this, and the flag is cleared so later calls skip the step.
        If Me._copyFromExistingRings AndAlso Me._isValidStartRing Then
            If Me.AddRingParametersControl.copyRingPlaneTree.InvokeRequired Then
                Me.Invoke(New MethodInvoker(Sub()
                                                Me.AddRingParametersControl.copyRingPlaneTree.SetupStopeRingTree(_global, False, newRingSet)
                                                Me._isValidStartRing = False
                                            End Sub))
            Else
                Me.AddRingParametersControl.copyRingPlaneTree.SetupStopeRingTree(_global, False, newRingSet)
                Me._isValidStartRing = False
            End If
        End If

        Return newRingSet
    End Function

    ''' <summary>
    ''' Places rings along the reference line into currentRingSet from the start location to the end
    ''' location, on the generation thread. Each ring is set up, counted as a success or a failure,
    ''' previewed on success, and followed by a progress post; cancellation is checked after every
    ''' ring.
    ''' </summary>
    Private Sub generateHoles(ByVal dialogueContext As SynchronizationContext, ByVal currentRingSet As RingSet, ByVal cancellationToken As CancellationToken)
        ' A cancellation requested before work starts posts ShowStatusStopCheck1. A null ring
        ' set or an empty Burden list exits without posting anything.
        If cancellationToken.IsCancellationRequested Then
            dialogueContext.Post(AddressOf ShowStatusStopCheck1, Nothing)
            Exit Sub
        End If
        If currentRingSet Is Nothing Then Exit Sub

        Dim parameters = currentRingSet.StopeLayoutParameters
        Dim successCount As Integer = 0
        Dim failedCount As Integer = 0
        If parameters.Burden.Count = 0 Then Exit Sub

        Try
            ' Collection-changed handling is detached while rings are added in bulk; the Catch
            ' path reattaches it when the run ends by exception.
            currentRingSet.RemoveRingEntitiesCollectionChangedHandler()

            ' startLoc and endLoc are fractions of the reference line's length, as in
            ' createRingSet.
            Dim startLoc As Double = parameters.StartOffset / _referenceLine.length
            Dim endLoc As Double = 1.0 - parameters.EndOffset / _referenceLine.length

            ' With Dice the toggle starts at 1, so the first ring gets (1 + 1) Mod 2 = 0, then 1,
            ' 0 and so on; without Dice every ring of a new set keeps -1.
            Dim dicing = If(parameters.Dice, 1, -1)
            Dim addFirstRing = True
            ' When appending, generation resumes at the furthest existing ring's parameter and
            ' continues the last ring's dicing value, so a last value of 0 gives the first new
            ' ring 1 under Dice.
            If currentRingSet.RingEntities.Count > 0 Then
                startLoc = currentRingSet.RingEntities.Select(Function(r) r.ReferenceLineParameter).Max
                dicing = currentRingSet.RingEntities.Last.DrillingParameters.DicingParameter
                addFirstRing = False
            End If

            Dim locations = CreateRingEntities(dialogueContext, startLoc, endLoc, _referenceLine, parameters.Burden, currentRingSet.Downholes, parameters)
            ' When appending, the first returned location is discarded, because startLoc was moved
            ' to the furthest existing ring.
            If Not addFirstRing AndAlso locations.Count > 0 Then locations.RemoveAt(0)

            ' Caps the run at RingLimit rings and widens the end offset to the space those rings
            ' leave: a length of 100, a Burden(0) of 3, 10 rings and a StartOffset of 5 leave 100
            ' - 27 - 5 = 68, so an EndOffset of 10 becomes 68 and endLoc becomes 0.32. startLoc is
            ' reset from StartOffset even when appending.
            If currentRingSet.StopeLayoutParameters.UseRingLimit Then
                Dim ringLimit = Math.Min(locations.Count, currentRingSet.StopeLayoutParameters.RingLimit)
                Dim spaceThatWillBeLeft = _referenceLine.length - parameters.Burden(0) * (ringLimit - 1.0) - parameters.StartOffset
                Dim newEndOffset = parameters.EndOffset
                If parameters.EndOffset < spaceThatWillBeLeft Then newEndOffset = spaceThatWillBeLeft
                startLoc = parameters.StartOffset / _referenceLine.length
                endLoc = 1.0 - newEndOffset / _referenceLine.length
                locations = locations.GetRange(0, ringLimit)
            End If

            Dim count = 0
            For Each ringLocation In locations
                Dim newRing = CreatePrototypeRingEntity(ringLocation, startLoc, endLoc, currentRingSet.Downholes, parameters)
                ' Each ring gets its own clones, so editing one ring's parameters does not affect
                ' the set or the other rings.
                newRing.DrillingParameters = currentRingSet.DrillingParameters.Clone()
                If parameters.Dice Then
                    dicing = (dicing + 1) Mod 2
                End If
                newRing.DrillingParameters.DicingParameter = dicing
                newRing.LoadingParameters = currentRingSet.LoadingParameters.Clone()
                newRing.PrimingParameters = currentRingSet.PrimingParameters.Clone()
                newRing.HoleNamingConvention = currentRingSet.HoleNamingConvention.Clone()
                currentRingSet.RingEntities.Add(newRing)
                ' The ring is added before SetupNewRing, so a ring whose setup fails stays in the
                ' set and is only reported.
                currentRingSet.SetupNewRing(newRing, cancellationToken)
                If newRing.ErrorData IsNot Nothing Then
                    PostNotification(dialogueContext, String.Format(My.Resources.UI_Strings.str_Error1, newRing.Id, newRing.ErrorData.Message), Color.Red)
                    failedCount += 1
                ElseIf newRing.Ring Is Nothing Then
                    PostNotification(dialogueContext, String.Format(My.Resources.UI_Strings.str_Error_Ring_Generation_Failure, newRing.Id), Color.Red)
                    failedCount += 1
                Else
                    successCount += 1
                    ' This lock is shared with addRingSet, which cancels and then clears the list under
                    ' the same lock, so a cancelled run adds no ring to the next run's preview. The
                    ' list receives a new RingEntity wrapping Ring.Clone().
                    SyncLock dicedBunchOfNewRings
                        If Not cancellationToken.IsCancellationRequested Then dicedBunchOfNewRings.Add(New RingEntity(newRing.Ring.Clone()))
                    End SyncLock
                    If Not Me._useForegroundThreadRingGeneration Then dialogueContext.Post(Sub(state) RingsUpdate(), Nothing)
                End If
                ' On cancellation the stop status is posted, then OperationCanceledException is
                ' thrown, and the Catch below swallows it after reattaching the handler.
                If cancellationToken.IsCancellationRequested Then
                    dialogueContext.Post(AddressOf ShowStatusStopCheck1, Nothing)
                    cancellationToken.ThrowIfCancellationRequested()
                End If
                ' The percentage is taken before count increments, so with 4 locations the posts
                ' read 0, 25, 50 and 75; an empty list never enters the loop and so never divides
                ' by zero.
                Dim percentage As Integer = CInt(count / locations.Count * 100.0)
                dialogueContext.Post(Sub(state) ShowGenerationProgress(percentage), Nothing)
                count += 1
            Next
            ' A summary still waiting when the next generation starts is left out: that generation's set replaces this one.
            dialogueContext.Post(Sub(state) If Not cancellationToken.IsCancellationRequested Then ShowGenerationSummary(currentRingSet, successCount, failedCount), Nothing)
        Catch ex As Exception
            currentRingSet.AttachRingEntitiesCollectionChangedHandler()
            ' Any other exception is rethrown on the generation thread after the handler has been
            ' reattached.
            If Not TypeOf ex Is OperationCanceledException Then
                Throw
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Responds to a change in the copy tree's ring list by storing the new list, flagging the
    ''' preview as changing and regenerating.
    ''' </summary>
    Private Sub copyRingPlaneTree_GeneratedRingsChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._rings = Me.AddRingParametersControl.copyRingPlaneTree.GeneratedRings
        Me._isPreviewChanging = True
        regenerateRingSet()
    End Sub

#End Region

End Class
