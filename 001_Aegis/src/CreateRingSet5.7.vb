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

    Private drillingPlanes As List(Of RingEntity)
    Private selectedPath As AegisPath
    Private lastGenThread As Thread
    Private wasRingOffsMoDe As Boolean
    Private useImpUnits As Boolean
    Private notificationsCollection As List(Of Tuple(Of String, Color))
    Private syncThis As Object
    Private changePrimeerAndLoader As Boolean
    Private dicedBunchOfNewRings As List(Of RingEntity)

    Private Sub GenerateRingSet(ByVal syncContext As SynchronizationContext, ByVal ringSet As RingSet,
                                ByVal cancelToken As CancellationToken)
        Dim stopePar As StopeLayoutParameters = ringSet.StopeLayoutParameters
        Dim newUnaccesdGenerations As Integer = 0
        Dim endDump As Integer = 0

        Try
            Dim copyRings As New List(Of Ring)

            For Each baseringplane As RingEntity In drillingPlanes
                copyRings.Add(baseringplane.Ring.Clone())
            Next

            ' The handler is detached before the loop adds entities to ringSet.RingEntities, and
            ' this method does not reattach it.
            ringSet.RemoveRingEntitiesCollectionChangedHandler()

            Dim dice As Integer = If(stopePar.Dice, 1, -1)

            Dim originalRingCount As Integer = copyRings.Count
            ' With no rings the loop is skipped, but a summary is still posted with one error
            ' counted.
            If originalRingCount = 0 Then
                PostNotification(syncContext, String.Format(My.Resources.UI_Strings.str_No_ring_planes_chosen_to_copy_from),
                                 Color.Red)
                endDump += 1
            End If
            For originalringPlaneIndex As Integer = 0 To originalRingCount - 1
                ' Dividing with / gives a Double. For 3 rings this reports 33, 67 and 100.
                Dim percentage As Integer = CInt((originalringPlaneIndex + 1) / originalRingCount * 100)
                ' percentage is declared inside the loop, so each posted lambda keeps its own
                ' value.
                syncContext.Post(Sub(state) ShowGenerationProgress(percentage), Nothing)

                Dim newring As RingEntity = New RingEntity(copyRings(originalringPlaneIndex).Clone())

                'transfer the params into this new ring
                newring.Downholes = ringSet.Downholes
                If stopePar.FlipLookDirection Then
                    ' An azimuth in [0, 2π) stays in that range. For example, 3π/2 becomes π/2.
                    newring.Azimuth = (newring.Azimuth + Math.PI) Mod (Math.PI * 2)
                End If
                newring.DrillingParameters = ringSet.DrillingParameters.Clone()
                ' With Dice on, dice starts at 1 and flips before each use, so rings get dicing
                ' values 0, 1, 0, 1 and so on. With Dice off it stays at -1 for every ring.
                If stopePar.Dice Then
                    dice = (dice + 1) Mod 2
                End If
                newring.DrillingParameters.DicingParameter = dice
                newring.LoadingParameters = ringSet.LoadingParameters.Clone()
                newring.PrimingParameters = ringSet.PrimingParameters.Clone()
                newring.HoleNamingConvention = ringSet.HoleNamingConvention.Clone()

                ringSet.RingEntities.Add(newring)
                ringSet.SetupNewRing(newring)
                ringSet.ReDrill(newring, cancelToken, False, False)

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
                    ' The worker adds to this list while RingsUpdate on the UI thread empties it
                    ' under the same lock. Each entry is a clone, so later changes to newring do
                    ' not reach it.
                    SyncLock Me.dicedBunchOfNewRings
                        Me.dicedBunchOfNewRings.Add(New RingEntity(newring.Ring.Clone()))
                    End SyncLock
                    ' While RingsUpdate is draining the list this flag is True, so no further
                    ' callback is queued. Rings added meanwhile stay in the list until a later
                    ' callback picks them up.
                    If Not changePrimeerAndLoader Then
                        syncContext.Post(AddressOf RingsUpdateCallback, Nothing)
                    End If
                End If

                ' Cancellation is checked only after a ring is fully processed, and a cancelled
                ' run posts no summary.
                If cancelToken.IsCancellationRequested Then
                    syncContext.Post(AddressOf ShowStatusStopCheck1, Nothing)
                    Return
                End If

            Next

            syncContext.Post(Sub(state) ShowGenerationSummary(ringSet, newUnaccesdGenerations, endDump), Nothing)
        Catch ex As OperationCanceledException
        End Try
    End Sub

    Private Function CreatePrototypeRingEntity(Location As Double, Start As Double, [End] As Double, ls As Boolean,
                                               par As StopeLayoutParameters) As RingEntity
        ' This is the fraction of the way from Start to End. For example, Start 0.2, End 0.6 and
        ' Location 0.3 give 0.25, and StartDump 70 with EndDump 90 then gives a dump of 75. Ends
        ' closer than 0.0001 give 0, which avoids dividing by zero.
        Dim ParameterIncrement As Double = If((Math.Abs([End] - Start) < 0.0001), 0, ((Location - Start) / ([End] - Start)))
        Dim _dump As Double = par.StartDump * (1 - ParameterIncrement) +
                              par.EndDump * ParameterIncrement
        Dim az As Double = par.StartAzimuth * (1 - ParameterIncrement) + par.EndAzimuth * ParameterIncrement

        If par.PlaceRingsPerpendicular Then
            ' The azimuth is taken from the path segment and replaces the interpolated one. CType
            ' throws if the segment at Location is not a Line.
            az = CType(selectedPath.getSegmentAt(Location), Line).Direction.azimuth()
        End If

        ' The flip here applies only to the perpendicular azimuth. The interpolated azimuth is
        ' never flipped.
        If par.FlipLookDirection AndAlso par.PlaceRingsPerpendicular Then
            az = (az + Math.PI) Mod (Math.PI * 2)
        End If

        Return New RingEntity(Location, _dump, az, ls)
    End Function

    Private Function CreateRingEntities(ByVal syncContext As SynchronizationContext, start As Double, [end] As Double,
                                        ByVal path As AegisPath, ByVal spacings As List(Of Double), ByVal ls As Boolean,
                                        ByVal par As StopeLayoutParameters) As List(Of Double)
        ' An out-of-range start or end gives an empty list after the message is posted.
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

        Dim locations As New List(Of Double)({start})
        Dim ylim As Double = start * path.length

        Dim complete = False

        Dim index As Integer = 0
        Dim prototypeRingSet As New RingSet("Simple Ring Set",
                                            RingSet.SourceType.Generated, Nothing, path, Nothing)

        prototypeRingSet.RingEntities.Add(CreatePrototypeRingEntity(start, start, [end], ls, par))
        ' The loop ends only when a location passes end, so the spacings must give a positive
        ' step.
        Do
            Dim spacing = SpacingValueAtindex(index, spacings)
            ' start and end are fractions of the path length and ylim is a distance. With length
            ' 100, start 0.1 and spacings {3, 4}, the locations are 0.13, 0.17, 0.20, 0.24 and so
            ' on, up to end.
            Dim newLocation = (spacing + ylim) / (path.length)
            If newLocation <= [end] Then
                Dim ringEntity As RingEntity = CreatePrototypeRingEntity(newLocation, start, [end], ls,
                                                                         par)
                prototypeRingSet.RingEntities.Add(ringEntity)
                ringEntity.SetPreviousDistance(spacing,
                                               _global.Theme.UseTrueBurdens)
                locations.Add(ringEntity.ReferenceLineParameter)
            Else
                complete = True
            End If
            ylim += spacing
            index += 1
        Loop Until complete

        Return locations
    End Function

    Private Function SpacingValueAtindex(ByVal index As Integer, ByVal spacings As List(Of Double)) As Double
        If index < 0 Then Throw New ArgumentOutOfRangeException("Negative index is not allowed")
        If spacings Is Nothing OrElse spacings.Count = 0 Then Throw New ArgumentNullException("At least one spacing")
        ' Spacings repeat in a cycle. Index 5 with two spacings uses spacings(1).
        Dim effectivedIndex = index Mod spacings.Count

        Dim x = spacings(effectivedIndex)
        Return x
    End Function

    Private Function DistanceDisplayString(ByVal distance As Double) As String
        Dim Str As String

        If Not useImpUnits Then

            ' distance is in feet. Metric output converts it, so 10 ft shows as "3.05 m".
            Str = String.Format("{0} {1}", Length.Convert(distance, Length.Unit.Foot, Length.Unit.Metre).ToString("F"), "m")
            Return Str
        End If
        Str = String.Format("{0} {1}", distance.ToString(""), "ft")
        Return Str
    End Function

    Private Function _WeightDisplayString(ByVal Weight As Double) As String
        Dim Str As String
        If Not useImpUnits Then
            Str = String.Format("{0} {1}", UUBase.Common.Math.Units.Weight.Convert(Weight, UUBase.Common.Math.Units.Weight.unit.KiloGram, UUBase.Common.Math.Units.Weight.unit.pound).ToString("F"), "lbs")
            Return Str
        End If
        Str = String.Format("{0} {1}", Weight.ToString("F"), "kg/m")
        Return Str
    End Function

    Private Sub ClearOutputText()
        If Me.notificationsCollection IsNot Nothing Then
            Me.notificationsCollection.Clear()
        End If
        outputGrid.PrimaryGrid.Rows.Clear()
    End Sub

    Private Sub PostNotification(str As String, color As Color)
        ' Callbacks posted by the worker can run after the form has closed.
        If outputGrid.IsDisposed Then Return

        ' The oldest row goes once the count exceeds 100, so the grid holds at most 101 rows.
        If outputGrid.PrimaryGrid.Rows.Count > 100 Then
            outputGrid.PrimaryGrid.Rows.RemoveAt(0)
        End If

        Dim c = New GridRow(Now.ToLongTimeString(), str)
        outputGrid.PrimaryGrid.Rows.Add(c)
    End Sub

    Private Function GetGridColumn() As GridCell
        Dim t3 = TryCast(outputGrid.PrimaryGrid.Rows.First, GridRow)
        Return t3.Cells.Last

    End Function

    Private Sub PostNotification(ByVal syncContext As SynchronizationContext, ByVal msg As String,
                                 ByVal color As Color)
        ' Post queues the call on the UI thread and does not wait, so the worker keeps running.
        syncContext.Post(Sub(state) PostNotification(msg, color), Nothing)

    End Sub

    Private Function AddLogo(ByVal img As Image, ByVal color As Color) As Image
        Dim r As Image
        Dim colorBrush As SolidBrush
        Dim r2 As Graphics

        ' The drawing goes on a clone, so the caller's image is left unchanged.
        r = CType(img.Clone, Image)
        r2 = Graphics.FromImage(r)

        Dim p = Pens.DarkGray

        r2.DrawSafeLine(p, 1, r.Height - 2, 4, r.Height - 2)
        r2.DrawSafeLine(p, 0, r.Height - 2 - 1, 0, r.Height - 2 - 4)
        r2.DrawSafeLine(p, 5, r.Height - 2 - 1, 5, r.Height - 2 - 4)
        r2.DrawSafeLine(p, 1, r.Height - 2 - 4 - 1, 4, r.Height - 2 - 4 - 1)

        colorBrush = New SolidBrush(color)
        Using colorBrush
            ' The colour fills a 4x4 square inside the outline drawn above, 2 pixels up from the
            ' bottom edge.
            r2.FillRectangle(colorBrush, 1, r.Height - 4 - 2, 4, 4)
        End Using

        Return r
    End Function

    Private Sub RingsUpdate()
        SyncLock syncThis
            ' Nothing is attached once the worker has ended or when no rings are queued.
            ' lastGenThread must already be set.
            If Not Me.lastGenThread.IsAlive OrElse Me.dicedBunchOfNewRings.Count = 0 Then
                Return
            End If

            Me.changePrimeerAndLoader = True

            ' The ring set is created and added to the scenario on the first batch only.
            If Me._ringset Is Nothing Then
                'create a new ring set
                Me._ringset = AddRingSet(Me.RingSetParametersControl.ringSetNameTextbox.Text,
                                         CType(Me.RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue, Views.Controls.RingSetParametersControl.DrillDirection))
                Me._ringset.Visible = True
                SyncLock _global
                    BeforeRingSetAdded()
                    _global.ActiveProject.ActiveScenario.RingSets.Add(Me._ringset)
                End SyncLock
            End If

            'populate the new ring set with the unaccessed stope of rings

            Dim newRings As RingEntity()
            newRings = Nothing

            ' Copy and clear are done in one lock so the worker can keep adding while the batch is
            ' attached.
            SyncLock dicedBunchOfNewRings
                newRings = dicedBunchOfNewRings.ToArray
                dicedBunchOfNewRings.Clear()
            End SyncLock

            For Each ringEntity As RingEntity In newRings
                Me._ringset.RingEntities.Add(ringEntity)
                Application.DoEvents()
                ' DoEvents lets other UI messages run mid-loop. If the worker is no longer alive,
                ' or _ringset was cleared, the whole set is taken back out of the scenario and the
                ' flag reset.
                If Not Me.lastGenThread.IsAlive OrElse Me._ringset Is Nothing Then
                    'generation cancelled
                    SyncLock _global
                        If Me._ringset IsNot Nothing AndAlso
                            _global.ActiveProject.ActiveScenario.RingSets.Contains(Me._ringset) Then
                            _global.ActiveProject.ActiveScenario.RingSets.Remove(Me._ringset)
                        End If
                        Me._ringset = Nothing
                        Me.changePrimeerAndLoader = False
                        Return
                    End SyncLock
                End If
                Me._ringset.RingEntities.Add(ringEntity)
                Me._ringset.SelectedRing = Me._ringset.RingEntities.Last
            Next

            ' Setting Nothing first makes the next assignment a change even when _ringset was
            ' already the active set.
            _global.ActiveProject.ActiveScenario.ActiveRingSet = Nothing
            _global.ActiveProject.ActiveScenario.ActiveRingSet = Me._ringset

            Me.changePrimeerAndLoader = False
        End SyncLock
    End Sub

    Private Sub ConvertDib(ByVal converter As AngularConverter, ByVal conventionNotation As DBAdmin.Helper.AngularConvention.ConventionNotation)
        ' With no converter no dialog is shown.
        If converter Is Nothing Then
            Exit Sub
        End If

        Using newNotation As New DBAdmin.Helper.AngularConvention(_global, converter, conventionNotation)
            newNotation.StartPosition = FormStartPosition.CenterParent
            newNotation.IsUserEditable = False
            newNotation.ShowDialog(Me)
        End Using
    End Sub

    Private Sub CreateRingSet5_Closing(ByVal sender As System.Object, ByVal e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_CREATE_NEW_RING_SET_WINDOW)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim loadingParams As LoadingParameters
        Dim primingParams As PrimingParameters

        If keyData = (Keys.R Or Keys.Shift Or Keys.Control) Then
            ' Clones are edited so the cleared explosive, primer and detonator do not touch the
            ' objects the controls were holding.
            loadingParams = ChargesParametersControl.LoadingParameters.Clone()
            loadingParams.Explosive = Nothing
            primingParams = PrimersAndDetonatorsControl.PrimingParameters.Clone()
            primingParams.Primer = Nothing
            primingParams.Detonator = Nothing
            ' The handlers come off the old objects before the swap and go onto the new ones. This
            ' way the replacement does not raise Parameters_PropertyChanged, and the old objects
            ' stay unsubscribed.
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
            UpdateControlStates()

            ' True marks Ctrl+Shift+R as handled, so the base class never sees it.
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function


    Private Sub LaunchBuildLinesButton_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles LaunchBuildLinesButton.Click
        Dim bl As BuildLines

        bl = New BuildLines(_global)

        bl.ShowDialog(Me)

        ' The dialog may have built new lines, so the name, button state and path selection are
        ' refreshed.
        RefreshRingSetName()
        _SetDrillPlaneButtonEnabled()
        RefreshPathSelection()
    End Sub

    Private Sub OffsetModeButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OffsetModeButton.Click
        Using dlg As New OffsetMode(_global)
            ' Offset mode is turned on only when the dialog returns OK.
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                wasRingOffsMoDe = True
                UpdateControlStates()
            End If
        End Using
    End Sub

#Region "SaveRestoreOptions"

    Public Shared Function LoadfromSaveObject(data As DataSaveClass) As StopeMetaLayoutParameter
        Return DataSaveClass.LoadToCreateRingSetFormSettings(data)
    End Function

    Public Function GetDataSaveObject() As DataSaveClass
        Return New DataSaveClass(ChargesParametersControl.LoadingParameters, HolesParametersControl.DrillingParameters,
                                 AddRingParametersControl.StopeLayoutParameters, PrimersAndDetonatorsControl.PrimingParameters,
                                 GetOutputSettings(), HighlightAppearanceMode())
    End Function


#End Region


End Class
