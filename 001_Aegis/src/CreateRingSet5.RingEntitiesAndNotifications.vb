' Generates a ring set on a worker thread by copying the chosen ring planes and applying the
' window's drilling, loading, priming and naming parameters, and reports back to the window's
' thread only through SynchronizationContext.Post. Each good ring is also cloned into
' dicedBunchOfNewRings, which RingsUpdate drains on the window's thread to build a preview set in
' the active scenario while the worker is alive; changePrimeerAndLoader stops the worker from
' posting more updates while one is adding rings. A run ends with ShowGenerationSummary, which
' puts the generated set in the preview's place and reports warnings and totals, or, when
' cancelled between planes, with ShowStatusStopCheck1. Separately, CreateRingEntities lays ring
' locations along a path from cycling spacings, with dump and azimuth interpolated between the
' stope's start and end values. Messages go to an output grid as timestamped rows, trimmed from
' the top.
Imports System.ComponentModel
Imports System.Threading
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Classes
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.RingGeneration

Partial Public Class CreateRingSet5
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' The worker running the generation; RingsUpdate stops adding preview rings once it is no
    ''' longer alive.
    ''' </summary>
    Private lastGenThread As Thread
    ''' <summary>
    ''' Set by the Ctrl+Shift+R shortcut and by an accepted offset-mode dialog, each time just
    ''' before UpdateParameterControlsEnabled runs.
    ''' </summary>
    Private wasRingOffsMoDe As Boolean
    ''' <summary>
    ''' Chooses the units of the totals in the summary; see DistanceDisplayString and
    ''' _WeightDisplayString.
    ''' </summary>
    Private useImpUnits As Boolean
    Private notificationsCollection As List(Of Tuple(Of String, Color))
    ''' <summary>
    ''' Lock around the body of RingsUpdate. Monitor locks are re-entrant, so a RingsUpdate reached
    ''' through its own DoEvents on the same thread still enters.
    ''' </summary>
    Private syncThis As Object
    ''' <summary>
    ''' True while RingsUpdate is adding queued rings; the worker reads it to skip posting another
    ''' RingsUpdate, so rings queued meanwhile wait for a later update.
    ''' </summary>
    Private changePrimeerAndLoader As Boolean
    ''' <summary>
    ''' Rings handed from the worker to the window's thread; both sides lock on the list itself, the
    ''' worker to add one and RingsUpdate to take all and clear.
    ''' </summary>
    Private dicedBunchOfNewRings As List(Of RingEntity)

    ''' <summary>
    ''' Worker body: each chosen plane is copied into ringSet, set up and redrilled with the set's
    ''' parameters; successes and failures are counted and passed to ShowGenerationSummary, unless
    ''' the token is cancelled, in which case ShowStatusStopCheck1 is posted instead and no summary
    ''' follows.
    ''' </summary>
    Private Sub GenerateRingSet(ByVal syncContext As SynchronizationContext, ByVal ringSet As RingSet,
                                ByVal cancelToken As CancellationToken)
        Dim stopePar As StopeLayoutParameters = ringSet.StopeLayoutParameters
        Dim newUnaccesdGenerations As Integer = 0
        Dim endDump As Integer = 0

        ' An OperationCanceledException from setup or redrill ends the method quietly, with
        ' neither the summary nor the cancel notice posted.
        Try
            ' The planes are read once into a list, so the loop works from a fixed snapshot of
            ' _rings.
            Dim copyRings As New List(Of Ring)

            For Each baseringplane As RingEntity In _rings
                copyRings.Add(baseringplane.Ring.Clone())
            Next

            ' The set's collection-changed handler is detached while rings are added;
            ' ShowGenerationSummary attaches it again when the finished set has rings.
            ringSet.RemoveRingEntitiesCollectionChangedHandler()

            ' With dicing the seed is 1, so the toggle below gives 0 to the first ring, 1 to the
            ' second, and so on alternating; without dicing every ring gets -1.
            Dim dice As Integer = If(stopePar.Dice, 1, -1)

            Dim originalRingCount As Integer = copyRings.Count
            ' With no planes the loop does nothing, and the summary still runs, reporting this as
            ' one error and zero rings.
            If originalRingCount = 0 Then
                PostNotification(syncContext, String.Format(My.Resources.UI_Strings.str_No_ring_planes_chosen_to_copy_from),
                                 Color.Red)
                endDump += 1
            End If
            For originalringPlaneIndex As Integer = 0 To originalRingCount - 1
                ' Share done after this plane as a whole percent: plane 1 of 3 gives 1/3*100 =
                ' 33.3, shown as 33; the last plane gives 100.
                Dim percentage As Integer = CInt((originalringPlaneIndex + 1) / originalRingCount * 100)
                syncContext.Post(Sub(state) ShowGenerationProgress(percentage), Nothing)

                Dim newring As RingEntity = New RingEntity(copyRings(originalringPlaneIndex).Clone())

                'transfer the params into this new ring
                newring.Downholes = ringSet.Downholes
                ' Turning the look direction adds half a turn and wraps past 2π: 4.0 rad becomes
                ' 7.14 Mod 6.283 = 0.858 rad.
                If stopePar.FlipLookDirection Then
                    newring.Azimuth = (newring.Azimuth + Math.PI) Mod (Math.PI * 2)
                End If
                newring.DrillingParameters = ringSet.DrillingParameters.Clone()
                If stopePar.Dice Then
                    dice = (dice + 1) Mod 2
                End If
                newring.DrillingParameters.DicingParameter = dice
                newring.LoadingParameters = ringSet.LoadingParameters.Clone()
                newring.PrimingParameters = ringSet.PrimingParameters.Clone()
                newring.HoleNamingConvention = ringSet.HoleNamingConvention.Clone()

                ' The ring joins the set before setup and redrill, so it stays in ringSet even
                ' when it then fails; the summary skips rings with no Ring when checking holes.
                ringSet.RingEntities.Add(newring)
                ringSet.SetupNewRing(newring, cancelToken)
                ringSet.ReDrill(newring, cancelToken, False, False)

                ' Two kinds of failure are told apart, an error recorded on the ring (its message
                ' shown) or no ring produced; each adds one to the error count.
                If newring.ErrorData IsNot Nothing Then
                    PostNotification(syncContext,
                                     String.Format(My.Resources.UI_Strings.str_Error1, newring.Id, CType(newring.ErrorData, Exception).Message), Color.Red)
                    endDump += 1
                ElseIf newring.Ring Is Nothing Then
                    PostNotification(syncContext,
                                     String.Format(My.Resources.UI_Strings.str_Error_Ring_Generation_Failure, newring.Id),
                                     Color.Red)
                    endDump += 1
                Else
                    newUnaccesdGenerations += 1
                    ' The preview gets a new entity built from a clone of the ring, not the entity
                    ' held in ringSet.
                    SyncLock Me.dicedBunchOfNewRings
                        Me.dicedBunchOfNewRings.Add(New RingEntity(newring.Ring.Clone()))
                    End SyncLock
                    ' While a RingsUpdate is adding rings none is posted; the summary replaces the
                    ' preview at the end in any case.
                    If Not changePrimeerAndLoader Then
                        syncContext.Post(Sub(state) RingsUpdate(), Nothing)
                    End If
                End If

                ' Cancellation is checked once per plane, after that plane is finished, so the
                ' ring in progress always completes.
                If cancelToken.IsCancellationRequested Then
                    syncContext.Post(AddressOf ShowStatusStopCheck1, Nothing)
                    Return
                End If

            Next

            syncContext.Post(Sub(state) ShowGenerationSummary(ringSet, newUnaccesdGenerations, endDump), Nothing)
        Catch ex As OperationCanceledException
        End Try
    End Sub

    ''' <summary>
    ''' Builds a ring entity at a path parameter, with dump and azimuth interpolated linearly
    ''' between the stope's start and end values by where Location lies between Start and End.
    ''' </summary>
    Private Function CreatePrototypeRingEntity(Location As Double, Start As Double, [End] As Double, ls As Boolean,
                                               par As StopeLayoutParameters) As RingEntity
        ' t = (Location - Start)/(End - Start), or 0 when Start and End are within 0.0001, so a
        ' zero-length span takes the start values. Start 0.2, End 0.6, Location 0.3 give t = 0.25
        ' and dump = 0.75·StartDump + 0.25·EndDump.
        Dim ParameterIncrement As Double = If((Math.Abs([End] - Start) < 0.0001), 0, ((Location - Start) / ([End] - Start)))
        Dim _dump As Double = par.StartDump * (1 - ParameterIncrement) +
                              par.EndDump * ParameterIncrement
        ' The azimuth is blended as plain numbers with no wrap at 2π: start 1.0 and end 2.0 rad at
        ' t = 0.25 give 1.25 rad.
        Dim az As Double = par.StartAzimuth * (1 - ParameterIncrement) + par.EndAzimuth * ParameterIncrement

        If par.PlaceRingsPerpendicular Then
            ' The azimuth is taken from the reference line's segment and replaces the interpolated
            ' one. CType throws if the segment at Location is not a Line.
            az = CType(_referenceLine.getSegmentAt(Location), Line).Direction.azimuth()
        End If

        ' This half-turn applies only to perpendicular rings; interpolated azimuths are used
        ' unturned.
        If par.FlipLookDirection AndAlso par.PlaceRingsPerpendicular Then
            az = (az + Math.PI) Mod (Math.PI * 2)
        End If

        Return New RingEntity(Location, _dump, az, ls)
    End Function

    ''' <summary>
    ''' Returns the path parameters of the rings from start to end: start itself, then each point
    ''' one spacing further along, cycling through spacings, while it stays at or before end. start
    ''' and end are fractions of the path length in [0, 1]; out of range, an error is posted and an
    ''' empty list returned.
    ''' </summary>
    Private Function CreateRingEntities(ByVal syncContext As SynchronizationContext, start As Double, [end] As Double,
                                        ByVal path As AegisPath, ByVal spacings As List(Of Double), ByVal ls As Boolean,
                                        ByVal par As StopeLayoutParameters) As List(Of Double)
        If start < 0 OrElse start > 1 Then
            PostNotification(syncContext,
                             String.Format(My.Resources.UI_Strings.str_Offset_to_Start_should_be_less_than, path.length),
                             Color.Red)
            Return New List(Of Double)
        End If
        If [end] < 0 OrElse [end] > 1 Then
            PostNotification(syncContext,
                             String.Format(My.Resources.UI_Strings.str_Offset_from_End_should_be_less_than, path.length),
                             Color.Red)
            Return New List(Of Double)
        End If

        ' start is always the first location, even when no spacing fits before end.
        Dim locations As New List(Of Double)({start})
        ' ylim is the distance along the path, in path length units, of the last location placed.
        Dim ylim As Double = start * path.length

        Dim complete = False

        Dim index As Integer = 0
        ' A local set that holds the prototypes so each can take its previous distance; only the
        ' parameters leave this method.
        Dim prototypeRingSet As New RingSet("Simple Ring Set",
                                            RingSet.SourceType.Generated, Nothing, path, Nothing)

        prototypeRingSet.RingEntities.Add(CreatePrototypeRingEntity(start, start, [end], ls, par))
        Do
            Dim spacing = SpacingValueAtindex(index, spacings)
            ' Worked case: length 100, start 0.1, end 0.5, spacings {3, 5} place rings at 10, 13,
            ' 18, 21, 26, 29, 34, 37, 42, 45 and 50, that is 0.10 to 0.50; 53 passes end and stops
            ' the loop. The loop ends only when a location passes end, so the spacings need a
            ' positive sum.
            Dim newLocation = (spacing + ylim) / (path.length)
            If newLocation <= [end] Then
                Dim ringEntity As RingEntity = CreatePrototypeRingEntity(newLocation, start, [end], ls,
                                                                         par)
                prototypeRingSet.RingEntities.Add(ringEntity)
                ' The spacing just used is the distance to the previous ring; the theme's
                ' UseTrueBurdens is passed along with it.
                ringEntity.SetPreviousDistance(spacing,
                                               _global.Theme.UseTrueBurdens)
                ' The parameter is read back from the entity rather than taken from newLocation.
                locations.Add(ringEntity.ReferenceLineParameter)
            Else
                complete = True
            End If
            ylim += spacing
            index += 1
        Loop Until complete

        Return locations
    End Function

    ''' <summary>
    ''' Spacings repeat in order: with three spacings, index 4 takes spacings(1). A negative index,
    ''' or an empty or missing list, throws.
    ''' </summary>
    Private Function SpacingValueAtindex(ByVal index As Integer, ByVal spacings As List(Of Double)) As Double
        If index < 0 Then Throw New ArgumentOutOfRangeException("Negative index is not allowed")
        If spacings Is Nothing OrElse spacings.Count = 0 Then Throw New ArgumentNullException("At least one spacing")
        Dim effectivedIndex = index Mod spacings.Count

        Return spacings(effectivedIndex)
    End Function

    ''' <summary>
    ''' The distance is taken as feet: when useImpUnits is False it is shown in metres in
    ''' fixed-point format with "m", else as given with "ft". 10 ft shows as 3.05 m where the
    ''' culture uses two decimals.
    ''' </summary>
    Private Function DistanceDisplayString(ByVal distance As Double) As String
        Dim Str As String

        If Not useImpUnits Then

            Str = String.Format("{0} {1}", Length.Convert(distance, Length.Unit.Foot, Length.Unit.Metre).ToString("F"), "m")
            Return Str
        End If
        Str = String.Format("{0} {1}", distance.ToString(""), "ft")
        Return Str
    End Function

    ''' <summary>
    ''' When useImpUnits is False the value goes through the kilogram-to-pound conversion and is
    ''' labelled lbs; when True it is printed in fixed-point format and labelled kg/m.
    ''' </summary>
    Private Function _WeightDisplayString(ByVal Weight As Double) As String
        Dim Str As String
        If Not useImpUnits Then
            Str = String.Format("{0} {1}", UUBase.Common.Math.Units.Weight.Convert(Weight, UUBase.Common.Math.Units.Weight.unit.KiloGram, UUBase.Common.Math.Units.Weight.unit.pound).ToString("F"), "lbs")
            Return Str
        End If
        Str = String.Format("{0} {1}", Weight.ToString("F"), "kg/m")
        Return Str
    End Function

    ''' <summary>
    ''' Empties both the notification list, when there is one, and the output grid.
    ''' </summary>
    Private Sub ClearOutputText()
        If Me.notificationsCollection IsNot Nothing Then
            Me.notificationsCollection.Clear()
        End If
        outputGrid.PrimaryGrid.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Runs on the window's thread. Posted messages can arrive after the window is gone, hence the
    ''' disposed check. At 101 rows the oldest is removed before the new one is added, so the grid
    ''' holds at most 101 rows.
    ''' </summary>
    Private Sub PostNotification(str As String, color As Color)
        If outputGrid.IsDisposed Then Return

        If outputGrid.PrimaryGrid.Rows.Count > 100 Then
            outputGrid.PrimaryGrid.Rows.RemoveAt(0)
        End If

        ' Each row holds the time the message reaches the window's thread and the message.
        Dim c = New GridRow(Now.ToLongTimeString(), str)
        outputGrid.PrimaryGrid.Rows.Add(c)
    End Sub

    ''' <summary>
    ''' Returns the last cell of the first row, the message cell of the oldest row shown.
    ''' </summary>
    Private Function GetGridColumn() As GridCell
        Dim firstRow = TryCast(outputGrid.PrimaryGrid.Rows.First, GridRow)
        Return firstRow.Cells.Last

    End Function

    ''' <summary>
    ''' Worker-side form: Post queues the call on the window's thread and returns without waiting,
    ''' so a message may show after the worker has moved on.
    ''' </summary>
    Private Sub PostNotification(ByVal syncContext As SynchronizationContext, ByVal msg As String,
                                 ByVal color As Color)
        syncContext.Post(Sub(state) PostNotification(msg, color), Nothing)

    End Sub

    ''' <summary>
    ''' Returns a copy of img with a marker in its lower-left corner: a dark gray outline over x 0–5
    ''' and y Height−7 to Height−2, whose inside, a 4×4 square at x 1–4 and y Height−6 to Height−3,
    ''' is filled with color. The image passed in is not drawn on.
    ''' </summary>
    Private Function AddLogo(ByVal img As Image, ByVal color As Color) As Image
        Dim r As Image
        Dim colorBrush As SolidBrush
        Dim g As Graphics

        r = CType(img.Clone, Image)
        g = Graphics.FromImage(r)

        Dim p = Pens.DarkGray

        g.DrawSafeLine(p, 1, r.Height - 2, 4, r.Height - 2)
        g.DrawSafeLine(p, 0, r.Height - 2 - 1, 0, r.Height - 2 - 4)
        g.DrawSafeLine(p, 5, r.Height - 2 - 1, 5, r.Height - 2 - 4)
        g.DrawSafeLine(p, 1, r.Height - 2 - 4 - 1, 4, r.Height - 2 - 4 - 1)

        colorBrush = New SolidBrush(color)
        Using colorBrush
            g.FillRectangle(colorBrush, 1, r.Height - 4 - 2, 4, 4)
        End Using

        Return r
    End Function

    ''' <summary>
    ''' Runs on the window's thread, posted by the worker after each good ring. It creates the
    ''' preview set on first use and puts it in the active scenario, moves every queued ring into
    ''' it, then makes it the scenario's active set.
    ''' </summary>
    Private Sub RingsUpdate()
        SyncLock syncThis
            ' Nothing to do once the worker has stopped, or when an earlier update already took
            ' the queue.
            If Not Me.lastGenThread.IsAlive OrElse Me.dicedBunchOfNewRings.Count = 0 Then
                Return
            End If

            ' From here until the flag clears, the worker posts no further updates.
            Me.changePrimeerAndLoader = True

            If Me._ringset Is Nothing Then
                'create a new ring set
                Me._ringset = createRingSet(Me.RingSetParametersControl.ringSetNameTextbox.Text,
                                         CType(Me.RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue, Views.Controls.RingSetParametersControl.DrillDirection))
                Me._ringset.Visible = True
                ' Scenario lists are changed under the _global lock, the same lock the summary
                ' takes.
                SyncLock _global
                    BeforeRingSetAdded()
                    _global.ActiveProject.ActiveScenario.RingSets.Add(Me._ringset)
                End SyncLock
            End If

            'populate the new ring set with the unaccessed stope of rings

            Dim newRings As RingEntity()
            newRings = Nothing

            SyncLock dicedBunchOfNewRings
                ' The queue is taken whole and emptied under its lock, so rings the worker adds
                ' during the loop wait for the next update.
                newRings = dicedBunchOfNewRings.ToArray
                dicedBunchOfNewRings.Clear()
            End SyncLock

            ' DoEvents below may run the generation summary, which replaces the previewed set.
            Dim preview As RingSet = Me._ringset
            For Each ringEntity As RingEntity In newRings
                Me._ringset.RingEntities.Add(ringEntity)
                Application.DoEvents()
                ' DoEvents lets other UI messages run mid-loop. If the worker is no longer alive,
                ' or _ringset no longer is the previewed set, the preview is taken back out of the
                ' scenario and the flag reset; a set the summary put in its place stays.
                If Not Me.lastGenThread.IsAlive OrElse Me._ringset IsNot preview Then
                    'generation cancelled
                    SyncLock _global
                        If Me._ringset Is preview AndAlso
                            _global.ActiveProject.ActiveScenario.RingSets.Contains(Me._ringset) Then
                            _global.ActiveProject.ActiveScenario.RingSets.Remove(Me._ringset)
                        End If
                        If Me._ringset Is preview Then Me._ringset = Nothing
                        Me.changePrimeerAndLoader = False
                        Return
                    End SyncLock
                End If
                ' The ring just added becomes selected, so after the loop the newest ring is
                ' selected.
                Me._ringset.SelectedRing = Me._ringset.RingEntities.Last
            Next

            ' Clearing first makes the assignment a change of value even when the preview already
            ' was the active set.
            _global.ActiveProject.ActiveScenario.ActiveRingSet = Nothing
            _global.ActiveProject.ActiveScenario.ActiveRingSet = Me._ringset

            Me.changePrimeerAndLoader = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Shows the angular convention of converter in a read-only dialog over this window; nothing is
    ''' shown without a converter.
    ''' </summary>
    Private Sub ConvertDib(ByVal converter As AngularConverter, ByVal conventionNotation As DBAdmin.Helper.AngularConvention.ConventionNotation)
        If converter Is Nothing Then
            Exit Sub
        End If

        Using newNotation As New DBAdmin.Helper.AngularConvention(_global, converter, conventionNotation)
            newNotation.StartPosition = FormStartPosition.CenterParent
            newNotation.IsUserEditable = False
            newNotation.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' When the window closes, the help topic for this window is opened.
    ''' </summary>
    Private Sub CreateRingSet5_Closing(ByVal sender As System.Object, ByVal e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_CREATE_NEW_RING_SET_WINDOW)
    End Sub

    ''' <summary>
    ''' Ctrl+Shift+R clears the explosive, primer and detonator: cloned parameter sets without them
    ''' replace the controls' sets, and the key is reported handled. Other keys go to the base
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim loadingParams As LoadingParameters
        Dim primingParams As PrimingParameters

        If keyData = (Keys.R Or Keys.Shift Or Keys.Control) Then
            loadingParams = ChargesParametersControl.LoadingParameters.Clone()
            loadingParams.Explosive = Nothing
            primingParams = PrimersAndDetonatorsControl.PrimingParameters.Clone()
            primingParams.Primer = Nothing
            primingParams.Detonator = Nothing
            ' Handlers come off the current parameter objects before they are replaced and go onto
            ' the new ones after, so Parameters_PropertyChanged follows the sets now in the
            ' controls, not the discarded ones.
            RemoveHandler PrimersAndDetonatorsControl.PrimingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
            RemoveHandler ChargesParametersControl.LoadingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged

            ChargesParametersControl.LoadingParameters = loadingParams
            ChargesParametersControl.Explosive = Nothing
            PrimersAndDetonatorsControl.PrimingParameters = primingParams
            PrimersAndDetonatorsControl.Primer = Nothing
            PrimersAndDetonatorsControl.Detonator = Nothing

            AddHandler PrimersAndDetonatorsControl.PrimingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
            AddHandler ChargesParametersControl.LoadingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
            wasRingOffsMoDe = True
            UpdateParameterControlsEnabled()

            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function


    ''' <summary>
    ''' After the modal line builder closes, lines may have been added or changed, so the active-set
    ''' handler runs again, OK is re-evaluated and the line lists are refilled.
    ''' </summary>
    Private Sub LaunchBuildLinesButton_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles LaunchBuildLinesButton.Click
        Dim bl As BuildLines

        bl = New BuildLines(_global)

        bl.ShowDialog(Me)

        frmCreateRingSet4_ActiveRingSetChanged(Me, EventArgs.Empty)
        _SetDrillPlaneButtonEnabled()
        RefreshPathSelection()
    End Sub

    ''' <summary>
    ''' The window's ring set takes a name that no other ring set of the scenario has; the name box
    ''' shows it, and renaming there renames the set (ringSetBuffer).
    ''' </summary>
    Private Sub BeforeRingSetAdded()
        ' Called by RingsUpdate under the _global lock just before the new set goes into the
        ' scenario.
        ringSetBuffer = Me._ringSet
        frmCreateRingSet4_ActiveRingSetChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>OK, which keeps the generated rings, is usable once a reference line and a rig are set and rings were generated.</summary>
    Private Sub _SetDrillPlaneButtonEnabled()
        ' During a run, ShowStatusStopCheck1 and ShowGenerationSummary set OK directly as well.
        okButton.Enabled = _isValidReferenceLine AndAlso _ringSet IsNot Nothing AndAlso _ringSet.RingEntities.Count > 0
    End Sub

    ''' <summary>The reference, target and offset line lists are filled again from the project's lines.</summary>
    Private Sub RefreshPathSelection()
        InitializeReferenceLineCombobox()
        InitializeTargetLineCombobox()
        InitializeOffsetLineCombobox()
    End Sub

    ''' <summary>
    ''' Only an accepted offset-mode dialog marks the mode and updates which parameter controls are
    ''' enabled.
    ''' </summary>
    Private Sub OffsetModeButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OffsetModeButton.Click
        Using dlg As New OffsetMode(_global)
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                wasRingOffsMoDe = True
                UpdateParameterControlsEnabled()
            End If
        End Using
    End Sub

#Region "Generation callbacks (posted by the workers to the window's thread)"

    ''' <summary>
    ''' The title from before the first progress update of a run; Nothing between runs.
    ''' </summary>
    Private _titleBeforeGeneration As String

    ''' <summary>The share of rings done, shown in the window's title while the rings are generated.</summary>
    Private Sub ShowGenerationProgress(ByVal percentage As Integer)
        ' The title is captured once per run, so each update changes only the percentage: at 40
        ' the title reads the saved title, a dash, the generating text and 40%.
        If _titleBeforeGeneration Is Nothing Then _titleBeforeGeneration = Text
        Text = String.Format("{0} - {1} {2}%", _titleBeforeGeneration, My.Resources.UI_Strings.str_Generating_Rings, percentage)
    End Sub

    Private Sub RestoreTitle()
        ' Cleared after restoring, so the next run captures the title afresh.
        If _titleBeforeGeneration IsNot Nothing Then Text = _titleBeforeGeneration
        _titleBeforeGeneration = Nothing
    End Sub

    ''' <summary>The generation was cancelled: said in the output, and the window can be used again.</summary>
    Private Sub ShowStatusStopCheck1(ByVal state As Object)
        ' The Object parameter matches SendOrPostCallback, so the worker posts this method
        ' directly.
        RestoreTitle()
        PostNotification(My.Resources.UI_Strings.str_Canceling_Operation, Color.Red)
        ' OK follows whatever set is left; after a cancel, RingsUpdate may already have taken the
        ' preview out.
        okButton.Enabled = _ringSet IsNot Nothing AndAlso _ringSet.RingEntities.Count > 0
    End Sub

    ''' <summary>
    ''' The generation finished: the generated set replaces the previewed one in the active scenario
    ''' and becomes its active ring set, with the ring chosen before (else the middle one) selected;
    ''' then the drill's limits and each ring's empty, unprimed or small holes are reported, with the
    ''' counts, lengths and masses.
    ''' </summary>
    Private Sub ShowGenerationSummary(ByVal ringSet As RingSet, ByVal generatedCount As Integer, ByVal errorCount As Integer)
        ' A summary posted just before the window closed must not put the set back into the scenario.
        If IsDisposed Then Return
        RestoreTitle()
        SyncLock _global
            ' The generated set takes the previewed set's place in the active scenario.
            Dim scenario As Scenario = _global.ActiveProject.ActiveScenario
            ' The preview from RingsUpdate is a different object from the generated set; it is
            ' removed so the scenario holds the generated one in its place.
            If _ringSet IsNot Nothing AndAlso _ringSet IsNot ringSet AndAlso scenario.RingSets.Contains(_ringSet) Then
                scenario.RingSets.Remove(_ringSet)
            End If
            _ringSet = ringSet
            ringSet.Visible = True
            ' Added only when absent, so a set already in the scenario is not listed twice.
            If Not scenario.RingSets.Contains(ringSet) Then scenario.RingSets.Add(ringSet)
            scenario.ActiveRingSet = ringSet
            ' Attaches again the handler the worker detached, only for a non-empty set.
            If ringSet.RingEntities.Count > 0 Then ringSet.AttachRingEntitiesCollectionChangedHandler()
        End SyncLock

        If ringSet.RingEntities.Count > 0 Then
            ' An unset or stale index falls back to the middle ring.
            If _currentRingIndex < 0 OrElse _currentRingIndex >= ringSet.RingEntities.Count Then
                ' Integer division picks the middle: 7 rings give index 3, 8 give 4.
                _currentRingIndex = ringSet.RingEntities.Count \ 2
            End If
            ringSet.SelectedRing = ringSet.RingEntities(_currentRingIndex)
            ' Removing first keeps a single subscription when summaries run again on the same set.
            RemoveHandler ringSet.PropertyChanged, AddressOf _ringSet_PropertyChanged
            AddHandler ringSet.PropertyChanged, AddressOf _ringSet_PropertyChanged
            okButton.Enabled = True
        End If

        SyncLock _global
            If ringSet.Drill IsNot Nothing Then
                If ringSet.Drill.AvailableHoleDiameters.Count = 0 Then
                    PostNotification(String.Format(My.Resources.UI_Strings.str_Error_The_selected_drill_doesn_have, ringSet.Drill.ID), Color.Red)
                    ' errorCount is this method's copy; the increase shows only in the messages
                    ' below.
                    errorCount += 1
                End If
                ' The length is taken in metres, the converter's base: under 10 a warning goes
                ' out, converted to feet when the project is not metric, so 8 m becomes about 26.2
                ' ft before rounding.
                If ringSet.Drill.MaximumHoleLength < 10.0R Then
                    Dim lengthConverter As New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
                    Dim metric As Boolean = _global.ActiveProject.Metric
                    Dim maxLength As Double = If(metric, ringSet.Drill.MaximumHoleLength, lengthConverter.ConvertFromBase(ringSet.Drill.MaximumHoleLength))
                    PostNotification(String.Format(My.Resources.UI_Strings.str_Warning_The_selected_drill_has, ringSet.Drill.ID, New UUBase.Common.Math.Rounding().Round(maxLength),
                                                   If(metric, lengthConverter.BaseUnit, lengthConverter.TargetUnit)), Color.Blue)
                End If
            End If

            If ringSet.RingEntities.Count = 0 Then
                ' With no rings, only the error count is reported.
                PostNotification(String.Format(My.Resources.UI_Strings.str_Error_No_rings_generated_Errors, errorCount.ToString()), Color.Red)
            Else
                PostNotification(My.Resources.UI_Strings.str_Ring_generation_complete & vbCrLf &
                                 String.Format(My.Resources.UI_Strings.str_Ring_generation_complete_amount_rings, generatedCount.ToString()), Color.Black)
                If errorCount > 0 Then PostNotification(String.Format(My.Resources.UI_Strings.str_Errors, errorCount.ToString()), Color.Red)

                Dim metric As Boolean = _global.ActiveProject.Metric
                Dim diameterConverter As New LengthConverter(Length.Unit.Millimeter, Length.Unit.Inch)
                For Each entity As RingEntity In ringSet.RingEntities
                    ' Rings left with no Ring, the failed ones, are skipped.
                    If entity.Ring Is Nothing Then Continue For
                    If entity.Ring.GetHolesWithNoCharge().Count > 0 Then
                        PostNotification(String.Format(My.Resources.UI_Strings.str_Warning_ring_contains_empty_holes, entity.Id), Color.Blue)
                    End If
                    If entity.Ring.GetHolesWithMissingPrimers().Count > 0 Then
                        PostNotification(String.Format(My.Resources.UI_Strings.str_Warning_ring_contains_charged_holes, entity.Id), Color.Blue)
                    End If
                    ' Holes under 25 mm across (radius in metres).
                    If entity.Ring.Holes.Any(Function(hole) hole.Radius * 2000.0R < 25.0R) Then
                        ' The limit is shown as 25 mm, or about 0.98 in when the project is not
                        ' metric.
                        PostNotification(String.Format(My.Resources.UI_Strings.str_Warning_ring_contains_holes_with, entity.Id,
                                                       If(metric, 25.0R, diameterConverter.ConvertFromBase(25.0R)),
                                                       If(metric, diameterConverter.BaseUnit, diameterConverter.TargetUnit)), Color.Blue)
                    End If
                Next
                ' The totals come last: holes and length drilled, then charges and explosive mass,
                ' in the units useImpUnits chooses.
                PostNotification(String.Format(My.Resources.UI_Strings.str_holes1, ringSet.HoleCount.ToString(), DistanceDisplayString(ringSet.LengthDrilled)), Color.Black)
                PostNotification(String.Format(My.Resources.UI_Strings.str_charges1, ringSet.ChargeCount.ToString(), _WeightDisplayString(ringSet.MassOfExplosives)), Color.Black)
            End If
        End SyncLock
    End Sub

    ''' <summary>The ring chosen in the generated set is remembered for the next generation.</summary>
    Private Sub _ringSet_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Only a selection change with a ring selected updates the index; a ring not in the list
        ' gives -1, which the next summary replaces by the middle ring.
        Dim generated As RingSet = TryCast(sender, RingSet)
        If generated IsNot Nothing AndAlso e.PropertyName = RingSet.SELECTED_RING_PROPERTY_IDENTIFIER AndAlso generated.SelectedRing IsNot Nothing Then
            _currentRingIndex = generated.RingEntities.IndexOf(generated.SelectedRing)
        End If
    End Sub

#End Region

#Region "SaveRestoreOptions"


    ''' <summary>The parameter sets of a saved template, its products and rig found in the active repository.</summary>
    Public Function LoadfromSaveObject(data As DataSaveClass) As StopeMetaLayoutParameter
        Return DataSaveClass.LoadToCreateRingSetFormSettings(data, _global.ActiveRepository)
    End Function

    ''' <summary>A template of the window's parameters, named after the ring set.</summary>
    Public Function GetDataSaveObject() As DataSaveClass
        ' The name box text is passed to the overload that takes a name.
        Return GetDataSaveObject(RingSetParametersControl.ringSetNameTextbox.Text)
    End Function


#End Region


End Class
