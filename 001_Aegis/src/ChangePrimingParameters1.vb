' Dialog that re-primes the checked rings of the active ring set with one set of priming
' parameters, then on close either commits the result or rolls everything back. On opening it
' snapshots each ring's geometry, priming parameters and edit state, plus the scenario's blasts
' and the project's comparisons; RestoreRings and RevertToInitialValues write those snapshots
' back. Apply re-primes the checked rings one by one on the UI thread. OK with pending changes
' re-primes them in parallel from the FormClosing handler. Both paths first run CheckForBlastRings
' and then CheckForManualEdits, and either check can stop the operation. The forceClose flag
' chooses what FormClosing does: set by OK it commits, while Cancel or the title bar restores
' every ring, undoing earlier Apply runs too.
Option Explicit On
Imports Aegis.Controls
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Ribbon
Imports calmeZo.Toolkit
Imports Serilog
Imports System.Text
Imports System.Threading
Imports UU.Aegis.UI.Serialization
Imports UU.CentralServices.TopicIds
Imports UU.Toolkit
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.DataStructures.Views
Imports UUBase.RingGeneration

Public Class ChangePrimingParameters1

    Private ReadOnly logger As ILogger = calmeZo.Utilities.Logging.LogManager.GetLogger(Of ChangePrimingParameters1)()

    ''' <summary>
    ''' Ring that was selected when the form opened. After a commit, FormClosing makes it the
    ''' selected ring again, because Apply moves the selection from ring to ring.
    ''' </summary>
    Private editingRing1 As RingEntity
    ''' <summary>
    ''' List copies taken at construction. RevertToInitialValues refills the live blast and
    ''' comparison collections from them after CheckForBlastRings has deleted blasts.
    ''' </summary>
    Private blastsReloadList As List(Of Blast)
    Private comparisonsReloadList As List(Of Comparison)

    ''' <summary>
    ''' Per-ring snapshot of a cloned Ring, cloned PrimingParameters and the edit state. It holds
    ''' only rings that had both a Ring and PrimingParameters when the form opened, so RestoreRings
    ''' leaves any other ring as it is.
    ''' </summary>
    Private m_geometry As Dictionary(Of RingEntity, Tuple(Of Ring, PrimingParameters, RingEntity.EditStates))

    ''' <summary>
    ''' True when closing should commit. OK sets it, and so does a successful RePrimeRings. Cancel
    ''' resets it, and so does every refused commit. It starts false, so closing from the title bar
    ''' takes the rollback path.
    ''' </summary>
    Private forceClose As Boolean
    ''' <summary>
    ''' True while the parameter control holds unapplied edits or a checked ring carries manual
    ''' primer edits. It decides whether closing with OK re-primes at all.
    ''' </summary>
    Private applyEnabled As Boolean
    Private cancelRequested As Boolean

    ''' <summary>
    ''' Exists only while RePrimeRings runs. The parallel ApplyChanges cancels it to stop the loop
    ''' when a ring can't be primed.
    ''' </summary>
    Private cancelTokenSource As CancellationTokenSource
    ''' <summary>
    ''' Set once CheckForBlastRings has deleted blasts. It tells a rollback close to put back the
    ''' saved blasts, the comparisons and activeBlast.
    ''' </summary>
    Private blastInvalidationCancelled As Boolean = False

    ''' <summary>
    ''' Active blast before the first blast deletion. It is recorded only once, so later deletions
    ''' can't overwrite it.
    ''' </summary>
    Private activeBlast As Blast

    ''' <summary>
    ''' Re-primes the checked rings of the active ring set with the priming parameters set in the form. The rings,
    ''' their priming parameters and edit states, the scenario's blasts and the project's comparisons come back if
    ''' the form is cancelled. All rings are checked at first when selectAll, else the active ring.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, selectAll As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()

        Dim ringSet As RingSet = ActiveProject.ActiveScenario.ActiveRingSet
        editingRing1 = ringSet.SelectedRing
        blastsReloadList = New List(Of Blast)(ActiveProject.ActiveScenario.Blasts)
        comparisonsReloadList = New List(Of Comparison)(ActiveProject.Comparisons)
        ' Clones are stored so that later edits to the live rings don't reach the snapshot.
        m_geometry = New Dictionary(Of RingEntity, Tuple(Of Ring, PrimingParameters, RingEntity.EditStates))
        For Each r As RingEntity In ringSet.RingEntities
            If r.Ring IsNot Nothing AndAlso r.PrimingParameters IsNot Nothing Then
                m_geometry.Add(r, Tuple.Create(r.Ring.Clone(), r.PrimingParameters.Clone(), r.EditState))
            End If
        Next

        IndeterminatePrimingParametersControl1.DisplayBaseUnits = ActiveProject.Metric
        IndeterminatePrimingParametersControl1.PrimerProvider = _global.PrimerProvider
        IndeterminatePrimingParametersControl1.DetonatorProvider = _global.DetonatorProvider
        ringSelectionControl.RingSet = ringSet
        ringSelectionControl.SelectedRing = editingRing1
        ' Highlights rings whose primers were edited by hand. CheckForManualEdits warns about
        ' these same rings.
        ringSelectionControl.MarkRingsAsEdited(Function(r) r.EditState = RingEntity.EditStates.Primers)
        ringSelectionControl.MarkRingsAsSurveyed()
        ringSelectionControl.MarkBlastRings()
        ' Handlers are attached before the initial selection below, so any collection change
        ' caused by that selection already reaches them.
        AddHandler ringSelectionControl.Rings.CollectionChanged, AddressOf ringSelectionControl_Rings_CollectionChanged
        AddHandler IndeterminatePrimingParametersControl1.ParametersChanged, AddressOf IndeterminatePrimingParametersControl_PrimingParameterChanged
        AddHandler Me.FormClosing, AddressOf ChangePrimingParameters_FormClosing
        AddHandler Me.HelpButtonClicked, AddressOf ChangePrimingParameters_HelpButtonClicked
        If selectAll Then
            ringSelectionControl.SelectAll()
        Else
            ringSelectionControl.SelectActiveRing()
        End If
        ' applyEnabled is still false here unless a handler set it during the initial selection.
        ApplyButton.Enabled = applyEnabled
    End Sub

#Region "Change prime point"

    ''' <summary>
    ''' Any edit in the parameter control counts as a pending change. It enables Apply and makes OK
    ''' re-prime on close.
    ''' </summary>
    Private Sub IndeterminatePrimingParametersControl_PrimingParameterChanged(ByVal sender As Object, ByVal e As EventArgs)
        ApplyButton.Enabled = True
        applyEnabled = True
    End Sub

    ''' <summary>
    ''' Runs whenever the checked rings change. It loads the parameter control with their priming
    ''' parameters. It then recomputes applyEnabled only from manual primer edits, so unapplied
    ''' edits to the parameters stop counting.
    ''' </summary>
    Private Sub ringSelectionControl_Rings_CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        IndeterminatePrimingParametersControl1.SelectedPrimingParameters = ringSelectionControl.Rings.Select(Function(r) r.PrimingParameters)
        applyEnabled = False
        If ringSelectionControl.Rings.Where(Function(r) r.EditState = RingEntity.EditStates.Primers).Count > 0 Then
            applyEnabled = True
        End If
        ApplyButton.Enabled = applyEnabled
    End Sub

#End Region

    ''' <summary>
    ''' With forceClose false, FormClosing rolls the rings back to the snapshot, and also the blasts
    ''' and comparisons if any blasts were deleted.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        forceClose = False
        Close()
    End Sub

    Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        ApplyChanges()
    End Sub

    ''' <summary>
    ''' Commit step used by FormClosing when OK is pressed with pending changes. The worker thread
    ''' is joined at once, so the UI thread waits until every ring is done; the parallel loop only
    ''' spreads the rings over cores. Priming point events stay suppressed for the whole run and are
    ''' released before any restore or notification.
    ''' </summary>
    Private Function RePrimeRings() As Boolean
        OkButton.Enabled = False
        Dim syncContext As SynchronizationContext = SynchronizationContext.Current
        cancelTokenSource = New CancellationTokenSource()
        Dim success As Boolean = False

        _global.InteractionObject.EventSuppressionBegin(ProjectInteractionObject.SupppresionEventType.PrimingPointPropertyChanged Or ProjectInteractionObject.SupppresionEventType.PrimingPointCollectionChanged)

        ' success is written by the worker and read only after Join, which orders the write before
        ' the read.
        Dim worker As New Thread(Sub() success = ApplyChanges(syncContext, cancelTokenSource, ringSelectionControl.Rings))
        worker.Start()
        worker.Join()

        cancelTokenSource.Dispose()
        cancelTokenSource = Nothing

        _global.InteractionObject.EventSupprssionEndAll()

        ' On failure every checked ring returns to its opening state, including rings that were
        ' re-primed before the failure.
        If Not success Then
            RestoreRings(ringSelectionControl.Rings)

            ApplyButton.Enabled = applyEnabled
            OkButton.Enabled = True

            Return False
        End If

        For Each ring As RingEntity In ringSelectionControl.Rings
            ' Re-priming replaces manual primer edits, so such rings drop to the Charges state.
            ' notifyGeometryChange runs for every ring now that events are no longer suppressed.
            If ring.EditState = RingEntity.EditStates.Primers Then
                ring.EditState = RingEntity.EditStates.Charges
            End If
            ring.notifyGeometryChange()
        Next

        ringSelectionControl.ClearMarkings()
        ringSelectionControl.MarkRingsAsEdited(Function(r) r.EditState = RingEntity.EditStates.Primers)
        ringSelectionControl.MarkRingsAsSurveyed()
        ringSelectionControl.MarkBlastRings()

        ' Nothing is left pending. forceClose stays true, so the close in progress completes.
        applyEnabled = False
        ApplyButton.Enabled = applyEnabled
        forceClose = True

        Return True

    End Function

    ''' <summary>
    ''' Re-primes the rings in parallel, first applying the control's parameters to each ring's own
    ''' PrimingParameters. A ViolatePrimingException cancels the token, so no new iterations start
    ''' and Parallel.For throws OperationCanceledException. Any other exception surfaces as an
    ''' AggregateException and is logged. Both cases return False.
    ''' </summary>
    Private Function ApplyChanges(ByVal syncContext As SynchronizationContext, ByVal ct As CancellationTokenSource, ByVal rings As ObservableCollectionWithElementPropertyChanged(Of RingEntity)) As Boolean

        Try
            Dim threadRingCount As Integer = rings.Count

            ' Uses about two thirds of the logical processors, rounded up. For example, 8
            ' processors give Ceiling(16 / 3) = Ceiling(5.33) = 6, and 1 processor gives
            ' Ceiling(0.67) = 1.
            Dim threadCount As Integer = Convert.ToInt32(System.Math.Ceiling((Environment.ProcessorCount * 2) / 3))

            Dim po As New System.Threading.Tasks.ParallelOptions() With {.MaxDegreeOfParallelism = threadCount, .CancellationToken = ct.Token}

            logger.Debug("entering RePrime Rings")

            System.Threading.Tasks.Parallel.For(0, threadRingCount, po, Sub(y)
                                                                            Dim ring As RingEntity = rings(y)
                                                                            Dim tid As Integer = System.Threading.Thread.CurrentThread.ManagedThreadId

                                                                            logger.Debug("thread: {tid} ring: {ring}", tid, y)
                                                                            logger.Debug("thread: {tid} ring.id: {id}", tid, ring.Id)

                                                                            Try
                                                                                logger.Debug("thread: {tid} ring: {ring} - entered try catch", tid, y)

                                                                                IndeterminatePrimingParametersControl1.ApplyChanges(ring.PrimingParameters)

                                                                                logger.Debug("thread: {tid} ring: {ring} - Not IsCancellationRequested", tid, y)

                                                                                ' Passes False here, where the sequential Apply path
                                                                                ' passes True.
                                                                                ring.RingSet.RePrime(ring, False)
                                                                            Catch violateEx As ViolatePrimingException
                                                                                logger.Debug("thread: {tid} ring: {ring} - catch violate prime point", tid, y, violateEx.Message)
                                                                                ' Cancelling lets iterations already running finish.
                                                                                ' RePrimeRings later restores the rings they changed
                                                                                ' through RestoreRings.
                                                                                ct.Cancel()
                                                                            End Try
                                                                        End Sub)
            logger.Debug("exiting RePrime rings")
        Catch opCancelEx As OperationCanceledException
            Return False
        Catch aggEx As AggregateException
            logger.Error(aggEx, "RePrime rings failed")
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' forceClose True makes FormClosing commit any pending changes before the form goes away.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        forceClose = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' When changes are pending, the blast check, the manual-edit check and the re-prime can each
    ''' veto the close. A veto resets forceClose, so a later close from the title bar rolls back
    ''' instead. After a commit, the opening selection is restored and the first checked ring's
    ''' parameters become the project's priming parameters.
    ''' </summary>
    Private Sub ChangePrimingParameters_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If forceClose Then
            If applyEnabled Then
                If CheckForBlastRings() Then
                    forceClose = False
                    e.Cancel = True
                    Return
                End If

                If CheckForManualEdits() Then
                    forceClose = False
                    e.Cancel = True
                    Return
                End If

                If Not RePrimeRings() Then
                    forceClose = False
                    e.Cancel = True
                    MessageBox.Show(Me, My.Resources.UI_Strings.str_Invalidation_No_Priming_InBlast, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            End If

            ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing = editingRing1

            ' Guarded because no ring may be checked.
            If IndeterminatePrimingParametersControl1.SelectedPrimingParameters.Count > 0 Then
                ActiveProject.PrimingParameters = IndeterminatePrimingParametersControl1.SelectedPrimingParameters(0)
            End If
        Else
            ' Rollback path. Blasts are restored first. Then every ring of the active ring set
            ' returns to its snapshot, not just the checked ones, which also undoes earlier Apply
            ' runs.
            If blastInvalidationCancelled Then
                RevertToInitialValues()

                'Reverting doesnt reset the blast list change costed by blast invalidation.
                ActiveProject.ActiveScenario.UpdateBlastsChargeList()
                ActiveProject.ActiveScenario.ActiveBlast = activeBlast
            End If

            RestoreRings(ActiveProject.ActiveScenario.ActiveRingSet.RingEntities)
        End If

    End Sub

    ''' <summary>
    ''' Clears the checks and re-checks only the active ring.
    ''' </summary>
    Private Sub ClearSelectionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cancelRequested Then
            Exit Sub
        End If

        ringSelectionControl.ClearSelection()
        ringSelectionControl.SelectActiveRing()
    End Sub

    ''' <summary>
    ''' Runs the same checks as the OK path, then re-primes the checked rings one at a time on the
    ''' UI thread. Each ring becomes the selected ring, and DoEvents lets queued window messages run
    ''' between rings. Unlike RePrimeRings, no events are suppressed. The form stays open, and
    ''' Cancel can still undo the result. Returns False whenever nothing was applied.
    ''' </summary>
    Private Function ApplyChanges() As Boolean

        If CheckForBlastRings() Then
            Return False
        End If

        If CheckForManualEdits() Then
            Return False
        End If

        Try
            For Each ring As RingEntity In ringSelectionControl.Rings

                IndeterminatePrimingParametersControl1.ApplyChanges(ring.PrimingParameters)

                ring.RingSet.RePrime(ring, True)
                ring.RingSet.SelectedRing = ring

                If ring.EditState = RingEntity.EditStates.Primers Then ring.EditState = RingEntity.EditStates.Charges

                Application.DoEvents()
            Next
        Catch ppex As ViolatePrimingException
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Invalidation_No_Priming_InBlast, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Restores all checked rings, including those re-primed before the exception.
            RestoreRings(ringSelectionControl.Rings)
            Return False
        End Try

        applyEnabled = False
        ApplyButton.Enabled = applyEnabled

        ringSelectionControl.ClearMarkings()

        ringSelectionControl.MarkRingsAsEdited(Function(r) r.EditState = RingEntity.EditStates.Primers)

        ringSelectionControl.MarkRingsAsSurveyed()
        ringSelectionControl.MarkBlastRings()
        Return True

    End Function

    ''' <summary>
    ''' Returns True when the user refuses to go on. It finds every blast of the active scenario
    ''' that contains a checked ring; with none, nothing is asked. Blasts locked for priming add or
    ''' remove are listed by ID in the warning, otherwise a generic warning is shown.
    ''' </summary>
    Private Function CheckForBlastRings() As Boolean
        Dim RingIDsWithNoPriming As String

        Dim ringsLockedAndWithNoPriming = From b As Blast In ActiveProject.ActiveScenario.Blasts Where b.RingEntities.Intersect(ringSelectionControl.Rings).Count > 0

        If ringsLockedAndWithNoPriming.Count <= 0 Then
            Return False
        End If

        Dim ringsLocked As New List(Of Blast)
        For Each candidate In ringsLockedAndWithNoPriming
            If candidate.IsSafeLocked(Blast.LockedBit.PrimingAdd Or Blast.LockedBit.PrimingRemove) Then
                ringsLocked.Add(candidate)
            End If
        Next

        RingIDsWithNoPriming = String.Empty

        If ringsLocked.Count = 0 Then
            RingIDsWithNoPriming = My.Resources.UI_Strings.str_RePrime_Warning_Without_locked
        Else
            Dim accumulator As StringBuilder = New StringBuilder()
            For Each rang In ringsLocked
                ' Joins the IDs with commas, so blasts with IDs 4 and 7 give "4, 7".
                accumulator.Append(If(ringsLocked(0) Is rang, "", ", ") & rang.Id)
            Next
            RingIDsWithNoPriming = String.Format(My.Resources.UI_Strings.str_RePrime_Warning_With_Locked, accumulator.ToString())
        End If

        Dim res As DialogResult = System.Windows.Forms.MessageBox.Show(Me, RingIDsWithNoPriming, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)

        ' No and Cancel both stop the operation.
        If res <> DialogResult.Yes Then
            Return True
        End If

        ' Yes with no locked blast goes on without deleting anything.
        If ringsLocked.Count = 0 Then
            Return False
        End If

        ' Only the first deletion records the active blast, so a second Apply can't replace the
        ' original with a later one.
        If blastInvalidationCancelled = False Then
            activeBlast = ActiveProject?.ActiveScenario?.ActiveBlast
        End If
        blastInvalidationCancelled = True

        ' Deletes every blast found, locked or not. ToArray fixes the query result first, because
        ' the query reads the Blasts collection that DeleteBlast changes.
        For Each blastToDelete As Blast In ringsLockedAndWithNoPriming.ToArray()
            ActiveProject.ActiveScenario.DeleteBlast(blastToDelete)
        Next

        Return False

    End Function

    ''' <summary>
    ''' Empties the live blast and comparison collections and refills them from the lists copied at
    ''' construction. Deleted blasts come back, and any added since are dropped.
    ''' </summary>
    Private Sub RevertToInitialValues()
        ActiveProject.ActiveScenario.Blasts.Clear()
        ActiveProject.Comparisons.Clear()

        For Each reloadBlast As Blast In blastsReloadList
            ActiveProject.ActiveScenario.Blasts.Add(reloadBlast)
        Next

        For Each reloadComparison As Comparison In comparisonsReloadList
            ActiveProject.Comparisons.Add(reloadComparison)
        Next
    End Sub

    ''' <summary>
    ''' Returns True when checked rings carry manual primer edits and the user answers No. The
    ''' message lists those rings' IDs separated by commas. With no such rings it returns False
    ''' without asking.
    ''' </summary>
    Private Function CheckForManualEdits() As Boolean
        Dim editedRings = ringSelectionControl.Rings.Where(Function(r) r.EditState = RingEntity.EditStates.Primers)

        If editedRings.Count > 0 Then
            Dim message As StringBuilder = New StringBuilder()
            message.AppendLine(My.Resources.UI_Strings.str_The_following_rings_have_manual_edits1)
            For Each ring As RingEntity In editedRings
                message.Append(If(editedRings(0) Is ring, "", ", ") & ring.Id)
            Next
            message.AppendLine()

            message.AppendLine(My.Resources.UI_Strings.str_All_changes_will_be_lost).AppendLine(My.Resources.UI_Strings.str_Proceed)
            If MessageBox.Show(Me, message.ToString(), My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Writes the snapshot back to each given ring that has one and calls notifyGeometryChange for
    ''' it. Values are cloned again, so the snapshot stays intact for later restores. Rings missing
    ''' from m_geometry keep their current state.
    ''' </summary>
    Private Sub RestoreRings(ByRef rings As IEnumerable(Of RingEntity))
        _global.InteractionObject.EventSuppressionBegin(ProjectInteractionObject.SupppresionEventType.PrimingPointPropertyChanged Or ProjectInteractionObject.SupppresionEventType.PrimingPointCollectionChanged)

        For Each ring As RingEntity In rings
            If m_geometry.ContainsKey(ring) Then
                ring.Ring = m_geometry(ring).Item1.Clone()
                ring.PrimingParameters = m_geometry(ring).Item2.Clone()
                ring.EditState = m_geometry(ring).Item3
                ring.notifyGeometryChange()
            End If
        Next

        _global.InteractionObject.EventSupprssionEndAll()
    End Sub

    Private Sub selectNoneButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectNoneButton.Click
        ringSelectionControl.ClearSelection()
    End Sub

    Private Sub selectAfterButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectAfterButton.Click
        ringSelectionControl.SelectAllAfterSelected()
    End Sub

    Private Sub selectBeforeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectBeforeButton.Click
        ringSelectionControl.SelectAllBeforeSelected()
    End Sub

    Private Sub selectAllButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectAllButton.Click
        ringSelectionControl.SelectAll()
    End Sub

    Private Sub selectEvenButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectEvenButton.Click
        ringSelectionControl.SelectEven()
    End Sub

    Private Sub invertSelectionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles invertSelectionButton.Click
        ringSelectionControl.InvertSelection()
    End Sub

    Private Sub PrintButton_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        PrintForm()
    End Sub

    Private Sub CopyToClipboard(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyForm2Clipboard()
    End Sub

    Private Sub PrintSetupMenuItem_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles PrintMenuItem.Click
        PrintForm()
    End Sub

    ''' <summary>
    ''' Builds a printable document of the form, passing the project's creator, and shows it in
    ''' print preview.
    ''' </summary>
    Private Sub PrintForm()
        Global.Aegis.Common.PrintHelper.DisplayPrintPreview(Global.Aegis.Common.PrintHelper.CreatePrintableFormDocument(Me, ActiveProject.Header.CreatedBy))
    End Sub

    ''' <summary>
    ''' Captures the form as an image and puts it on the clipboard. Passing True keeps the data
    ''' there after the application exits.
    ''' </summary>
    Private Sub CopyForm2Clipboard()
        Using bmp = Global.Aegis.Common.ScreenCapture.Capture(Me)
            Clipboard.SetDataObject(bmp, True)
        End Using
    End Sub

    ''' <summary>
    ''' Opens the help topic for the re-prime rings window.
    ''' </summary>
    Private Sub ChangePrimingParameters_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RE_PRIME_RINGS_WINDOW)
    End Sub

End Class
