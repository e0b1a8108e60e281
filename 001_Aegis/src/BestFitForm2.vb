' Runs a dialog that fits a break mesh to a blast's scalar field. The user picks a source mesh
' from the drawing, from another blast, or by picking in the CAD view, and each choice restarts a
' background run. That run, in Update_BF_Graph on its own thread, has BestFitModule search for the
' best iso value. It then meshes the field at that value, replaces the blast's break mesh and
' computes ore and host-rock volumes. Control updates from that thread go through the captured
' SynchronizationContext, and the CancellationTokenSource field is the shared signal that a run is
' pending. Closing the form cancels any run and, unless OK was pressed, puts back the blast's
' saved break mesh, volumes and error flag.
Option Explicit On
Imports Aegis.Extensions
Imports calmeZo.Utilities.Extensions.SystemGraphics

Public Class BestFitForm2
    Private _bestFitModule As BestFitModule
    Private cadControl As UU_CAD.CADViewportControl
    Private theBlast As Blast
    ''' <summary>
    ''' Nothing when no run is pending; UpdateStartButtonStates uses it to choose between a plain
    ''' start and a restart that first cancels the running thread, and the success, error and
    ''' cancellation paths set it back to Nothing.
    ''' </summary>
    Private _cancellationTokenSource As System.Threading.CancellationTokenSource
    ''' <summary>
    ''' Worker thread running Update_BF_Graph; a restart waits for it to end before starting
    ''' another.
    ''' </summary>
    Private incrementThread As System.Threading.Thread
    ''' <summary>
    ''' The blast's break mesh as it was when the form opened, restored on cancel and used as the
    ''' fit source when the blast being fitted is chosen in the blast tree.
    ''' </summary>
    Private disposeBreakMesh As AegisMesh
    ''' <summary>
    ''' These three hold the blast's volumes and error flag from opening, written back in
    ''' FormClosing unless OK ended the form.
    ''' </summary>
    Private preBreakOreVolume As Double
    Private preBreakHostRockVolume As Double
    Private preVolumeErrors As Boolean
    ''' <summary>
    ''' True only when OK closed the form; any other close restores the saved blast state.
    ''' </summary>
    Private _endTask As Boolean
    ''' <summary>
    ''' Set by Shown; until then UpdateStartButtonStates returns at once, so selections made while
    ''' the form is being built start no run.
    ''' </summary>
    Private _isShown As Boolean
    Private _stateManager As StateManager
    ''' <summary>
    ''' Mesh the next run fits; Nothing means no source is chosen and no run starts.
    ''' </summary>
    Private _bestFitMesh As UUBase.Common.Math.Geometry.Mesh
    ''' <summary>
    ''' UI context the worker thread posts or sends control updates through.
    ''' </summary>
    Private _synchronizationContext As System.Threading.SynchronizationContext
    Private _volumeCalculationModule As VolumeCalculationModule
    ''' <summary>
    ''' Error meshes from the last volume calculation, opened through the warning label's hyperlink.
    ''' </summary>
    Private issueMeshes As List(Of AegisMesh)

    ''' <summary>Best fit of a break mesh for the blast; the blast's break and volumes as they were are kept for a cancel.</summary>
    Public Sub New(globalSettings As GlobalSettings, blast As Blast, viewport As UU_CAD.CADViewportControl, stateManager As StateManager)
        MyBase.New(globalSettings)
        InitializeComponent()
        theBlast = blast
        cadControl = viewport
        _stateManager = stateManager
        ' Captured on the constructing thread so background work can reach the form's controls
        ' through it.
        _synchronizationContext = System.Threading.SynchronizationContext.Current
        ' Kept before any run replaces blast.BreakMesh, so a cancel can restore it and choosing
        ' the current blast fits this original mesh.
        disposeBreakMesh = blast.BreakMesh
        preBreakOreVolume = blast.OreVolumeBroken
        preBreakHostRockVolume = blast.HostRockVolumeBroken
        preVolumeErrors = blast.PotentialVolumeErrors
        PopulateDrawingMeshesControl()
        PopulateBreakMeshControl()
        AddHandler Shown, AddressOf BestFitForm2_Shown
        AddHandler FormClosing, AddressOf BestFitForm2_FormClosing
        AddHandler HelpButtonClicked, AddressOf BestFitForm2_HelpButtonClicked
    End Sub
    Private Const SECONDS_TO_TIMEOUT As Integer = 4

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        ' Marks the result as accepted so FormClosing keeps the new break mesh and volumes.
        Me._endTask = True
        Me.Close()
    End Sub

    Private Sub abortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        ' Leaves the flag False so FormClosing restores the blast.
        Me._endTask = False
        Me.Close()
    End Sub

    Private Sub BestFitForm2_Shown(sender As Object, e As EventArgs)
        Me._isShown = True
        ' First call that passes the _isShown gate; with no mesh chosen it only shows the
        ' select-a-mesh prompt.
        Call Me.UpdateStartButtonStates()
    End Sub

    Private Sub PickButton_Click(sender As Object, e As EventArgs) Handles pickButton.Click
        ' Configures the shared SelectMeshState for one mesh, hands input to the CAD view and
        ' hides the form; SelectMeshState_StateEnded shows the form again when the state ends.
        SelectMeshState.GetInstance().SelectionSet.Clear()
        SelectMeshState.GetInstance().Message = My.Resources.UI_Strings.str_Select_Mesh_for_Best_Fit
        SelectMeshState.GetInstance().DesiredNumberOfMeshes = 1
        Me._stateManager.SetState(SelectMeshState.GetInstance())
        ' Added per pick and removed in SelectMeshState_StateEnded, so repeated picks don't stack
        ' handlers.
        AddHandler Me._stateManager.StateEnded, AddressOf Me.SelectMeshState_StateEnded
        Me.cadControl.Enabled = True
        Me.Visible = False
    End Sub

    Private Sub BestFitForm2_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' Stops a live run; its pending UI callbacks check the token and exit.
        If Me._cancellationTokenSource IsNot Nothing Then
            Me._cancellationTokenSource.Cancel()
        End If
        ' Restoring here covers the abort button, the window's close box and the Cancel choices in
        ' Update_BF_Graph's dialogs, all of which leave _endTask False.
        If Not Me._endTask Then
            ' The user (or the program) aborted the task
            Me.theBlast.BreakMesh = Me.disposeBreakMesh
            Me.theBlast.OreVolumeBroken = Me.preBreakOreVolume
            Me.theBlast.HostRockVolumeBroken = Me.preBreakHostRockVolume
            Me.theBlast.PotentialVolumeErrors = Me.preVolumeErrors
        End If
    End Sub

    Private Sub FromDrawingRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles fromDrawingRadioButton.CheckedChanged
        ' Switching source clears the mesh, then takes the selected drawing mesh if there is one;
        ' with none it clears the blast tree and restarts, which cancels any run and shows the
        ' select prompt.
        If Me.fromDrawingRadioButton.Checked Then
            Me._bestFitMesh = Nothing
            If Me.drawingMeshComboTree.SelectedNode IsNot Nothing AndAlso Me.drawingMeshComboTree.SelectedNode.Tag IsNot Nothing Then
                Me._bestFitMesh = TryCast(Me.drawingMeshComboTree.SelectedNode.Tag, UUBase.Common.Math.Geometry.Mesh)
            Else
                Me.blastComboTree.SelectedNode = Nothing
                Me.UpdateStartButtonStates()
            End If
        End If
    End Sub

    Private Sub FromBlastRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles fromBlastRadioButton.CheckedChanged
        If Me.fromBlastRadioButton.Checked Then
            Me._bestFitMesh = Nothing
            ' Takes the selected blast's current BreakMesh; only ColorTreeNode substitutes the
            ' saved mesh for the blast being fitted.
            If (Me.blastComboTree.SelectedNode IsNot Nothing) AndAlso TypeOf Me.blastComboTree.SelectedNode.Tag Is Blast Then
                Me._bestFitMesh = (DirectCast(Me.blastComboTree.SelectedNode.Tag, Blast)).BreakMesh
            Else
                Me.drawingMeshComboTree.SelectedNode = Nothing
                Me.UpdateStartButtonStates()
            End If
        End If
    End Sub

    Private Sub DrawingMeshComboTree_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drawingMeshComboTree.SelectedIndexChanged
        ' A node without a mesh Tag yields Nothing, which ColorTreeNode ignores, so setting
        ' SelectedNode to Nothing from the other handlers does nothing here.
        If (Me.drawingMeshComboTree.SelectedNode IsNot Nothing) Then
            Dim newMesh As AegisMesh = TryCast(Me.drawingMeshComboTree.SelectedNode.Tag, AegisMesh)
            ColorTreeNode(newMesh)
        End If
    End Sub

    Private Sub blastComboTree_SelectedIndexChanged(sender As Object, e As EventArgs) Handles blastComboTree.SelectedIndexChanged
        If (Me.blastComboTree.SelectedNode IsNot Nothing) Then
            Dim newBlast As Blast = TryCast(Me.blastComboTree.SelectedNode.Tag, Blast)
            Me.ColorTreeNode(newBlast)
        End If
    End Sub

    Private Sub BestFitModule_Progress(sender As Object, args As BestFitModule.ProgressEventArgs)
        ' Samples are copied on the raising thread before posting, so the UI callback works on a
        ' fixed array rather than reading the live collection later.
        Dim samples As Tuple(Of Double, Double)() = Me._bestFitModule.Samples.ToArray()

        Me._synchronizationContext.Post(New System.Threading.SendOrPostCallback(Sub()
                If Me.theBlast IsNot Nothing Then
                    Me.ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                    Me.ProgressBar1.Text = args.Message
                    ' For example a ratio of 0.37 shows as 37.
                    Me.ProgressBar1.Value = CInt(100 * args.Ratio)

                    Dim best_iso_value As Double = Me._bestFitModule.BestIsoValue
                    Me.dui_best_fit.BaseValue = best_iso_value
                    Dim bestFit_Samples As New List(Of UUBase.Common.Math.Geometry.Point2)
                    If samples IsNot Nothing AndAlso samples.Count() > 0 Then
                        For Each sample As Tuple(Of Double, Double) In samples
                            bestFit_Samples.Add(New UUBase.Common.Math.Geometry.Point2(sample.Item1, sample.Item2))
                        Next
                    End If

                    ' Both series use the same points: a translucent red spline for the curve and
                    ' black markers for the samples.
                    Me.NewUnitGraphingControl1.UpdateSeries(My.Resources.UI_Strings.str_Best_Fit_Line, Color.FromArgb(90, Color.Red), NewUnitGraphingControl.SeriesType.Spline, bestFit_Samples, False, 5)
                    Me.NewUnitGraphingControl1.UpdateSeries(My.Resources.UI_Strings.str_Best_Fit_Points, Color.Black, NewUnitGraphingControl.SeriesType.Point, bestFit_Samples, False, 3)

                    ' The axis pads the field's range: with MaxBoundaryValue 2 and MaxValue 10 it
                    ' runs from 1.8 to 11.
                    Me.NewUnitGraphingControl1.XMin = 0.9 * Me.theBlast.Field.MaxBoundaryValue
                    Me.NewUnitGraphingControl1.XMax = 1.1 * Me.theBlast.Field.MaxValue
                End If
            End Sub), Nothing)
    End Sub

    Private Sub MissingWireframeHyperlinkClicked(sender As Object, e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles WarningLabel1.LinkClicked
        Dim href As String = e.HRef
        ' The cases match the two link strings that UpdateMissingWarningLabel formats into the
        ' warning message, so each link in that message opens its target here.
        Select Case href
            Case My.Resources.UI_Strings.str_MissingWireframeHyperlink
                Dim propertiesForm As New MeshPropertiesForm(Me._global, Me.issueMeshes, My.Resources.UI_Strings.str_Invalid_Meshes)
                propertiesForm.Show(Me)
            Case My.Resources.UI_Strings.str_WireframeHelpHyperlink
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)
        End Select
    End Sub

    ''' <summary>
    ''' Builds two non-selectable group nodes, Voids and Others, holding one node per Void or
    ''' Unspecified mesh with the mesh as Tag; ColorTreeNode relies on this two-level layout to find
    ''' a mesh's node.
    ''' </summary>
    Private Sub PopulateDrawingMeshesControl()
        Me.drawingMeshComboTree.WatermarkText = My.Resources.UI_Strings.str_Please_Select_Mesh
        Me.drawingMeshComboTree.Nodes.Clear()
        Dim VoidsNode As New DevComponents.AdvTree.Node(My.Resources.UI_Strings.str_Voids)
        VoidsNode.Selectable = False
        VoidsNode.Text = My.Resources.UI_Strings.str_Voids
        VoidsNode.FullRowBackground = True
        VoidsNode.Expanded = True
        For Each voidMesh As AegisMesh In Me._global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)
            Dim newNode As New DevComponents.AdvTree.Node(voidMesh.Id) With {
                .Tag = voidMesh,
                .Image = Me.RenderTargetImageWithColor_WithBackgroundColor(My.Resources.Resources.mesh_16x16, voidMesh.Color)}
            VoidsNode.Nodes.Add(newNode)
        Next

        Dim OthersNode As New DevComponents.AdvTree.Node(My.Resources.UI_Strings.str_Others)
        OthersNode.Selectable = False
        OthersNode.Text = My.Resources.UI_Strings.str_Others
        OthersNode.FullRowBackground = True
        OthersNode.Expanded = True
        For Each contactMesh As AegisMesh In Me._global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Unspecified)
            Dim newNode As New DevComponents.AdvTree.Node(contactMesh.Id) With {
                .Tag = contactMesh,
                .Image = Me.RenderTargetImageWithColor_WithBackgroundColor(My.Resources.Resources.mesh_16x16, contactMesh.Color)}
            OthersNode.Nodes.Add(newNode)
        Next

        Me.drawingMeshComboTree.Nodes.Add(VoidsNode)
        Me.drawingMeshComboTree.Nodes.Add(OthersNode)
        Me.drawingMeshComboTree.UpdateTreeSize()
    End Sub


    Private Sub PopulateBreakMeshControl()
        Me.blastComboTree.WatermarkText = My.Resources.UI_Strings.str_Please_Select_Break_Mesh1
        Me.blastComboTree.Nodes.Clear()

        ' With no break mesh anywhere in the project the tree is disabled and shows one
        ' placeholder node without a Tag, so selecting it passes Nothing to ColorTreeNode and
        ' chooses no source.
        If Me._global.ActiveProject.Scenarios.Where(Function(s) s.Blasts.Where(Function(b) b.BreakMesh IsNot Nothing).Count <> 0).Count = 0 Then
            Me.blastComboTree.Enabled = False
            Dim empty = New DevComponents.AdvTree.Node(My.Resources.UI_Strings.str_Voids)
            Me.blastComboTree.Nodes.Add(empty)
            Me.blastComboTree.SelectedNode = empty
            Exit Sub
        End If
        For Each scenarioObject As Scenario In Me._global.ActiveProject.Scenarios
            If scenarioObject.Blasts.Where(Function(b) b.BreakMesh IsNot Nothing).Count <> 0 Then
                ' Only scenarios with at least one break mesh get a group node, and only blasts
                ' with a break mesh get a child, matching the two-level search in
                ' ColorTreeNode(Blast).
                Dim scenarioNode As New DevComponents.AdvTree.Node(scenarioObject.ID) With {
                    .Selectable = False,
                    .FullRowBackground = True,
                    .Expanded = True}
                For Each blastObject As Blast In scenarioObject.Blasts
                    If blastObject.BreakMesh IsNot Nothing Then
                        ' The blast being fitted is labelled through the current-blast format
                        ' string so it stands apart from the others.
                        Dim newNode As New DevComponents.AdvTree.Node(If(blastObject Is Me.theBlast, String.Format(My.Resources.UI_Strings.str_current, blastObject.Id), blastObject.Id)) With {
                            .Tag = blastObject,
                            .Image = Me.RenderTargetImageWithColor_WithBackgroundColor(My.Resources.Resources.blast_16x16, blastObject.Color)}
                        scenarioNode.Nodes.Add(newNode)
                    End If
                Next
                Me.blastComboTree.Nodes.Add(scenarioNode)
            End If
        Next

    End Sub

    'Adds the color of the blast/mesh to the icon rather than the text.
    Private Function RenderTargetImageWithColor_WithBackgroundColor(sourceImage As Image, fillColor As Color) As Image
        ' Works on a clone so the shared resource image stays unchanged and each node gets its own
        ' tinted copy.
        Dim bit As Image = CType(sourceImage.Clone(), Image)
        Dim g As Graphics = Graphics.FromImage(bit)

        'black (shadow) outline, actually darkgray
        Dim outlinePen As Pen = Pens.DarkGray
        ' The four lines outline a 6-by-6 square with open corners in the bottom-left: on a
        ' 16-pixel-high icon the bottom edge is row 14, the top edge row 9, the sides columns 0
        ' and 5.
        g.DrawSafeLine(outlinePen, 1, CInt(bit.Height - 2), 4, CInt(bit.Height - 2)) '--Bottom Left to Bottom Right
        g.DrawSafeLine(outlinePen, 0, CInt(bit.Height - 3), 0, CInt(bit.Height - 2 - 4)) '--Bottom Left to Top Left
        g.DrawSafeLine(outlinePen, 5, CInt(bit.Height - 3), 5, CInt(bit.Height - 2 - 4))
        g.DrawSafeLine(outlinePen, 1, CInt(bit.Height - 3 - 4), 4, CInt(bit.Height - 3 - 4))

        Using fillBrush As New SolidBrush(fillColor) '--Fill the color icon here
            ' Fills the 4-by-4 interior, columns 1 to 4 and, at height 16, rows 10 to 13.
            g.FillRectangle(fillBrush, 1, CInt(bit.Height - 4 - 2), 4, 4)
        End Using
        g.Dispose()
        Return bit
    End Function

    ''' <summary>
    ''' Selects the node whose Tag is this exact mesh instance, makes the drawing the source, clears
    ''' the blast tree and restarts the run with this mesh; Nothing changes nothing.
    ''' </summary>
    Private Sub ColorTreeNode(selectedMesh As AegisMesh)
        If selectedMesh IsNot Nothing Then
            For Each groupNode As DevComponents.AdvTree.Node In Me.drawingMeshComboTree.Nodes
                For Each meshNode As DevComponents.AdvTree.Node In groupNode.Nodes
                    Dim current_mesh As AegisMesh = TryCast(meshNode.Tag, AegisMesh)
                    If selectedMesh Is current_mesh Then
                        Me.drawingMeshComboTree.SelectedNode = meshNode
                        Exit For
                    End If
                Next
            Next
            ' Checking the radio button can run its CheckedChanged handler, which resets
            ' _bestFitMesh, so the mesh is assigned afterwards.
            Me.fromDrawingRadioButton.Checked = True
            Me.blastComboTree.SelectedNode = Nothing
            Me._bestFitMesh = selectedMesh
            Me.UpdateStartButtonStates()
        End If
    End Sub

    ''' <summary>
    ''' Shows the form and unsubscribes first, so this runs once per pick; only a selection of
    ''' exactly one AegisMesh becomes the new source, anything else keeps the current choice.
    ''' </summary>
    Private Sub SelectMeshState_StateEnded(state As UIState)
        Me.Visible = True
        RemoveHandler Me._stateManager.StateEnded, AddressOf Me.SelectMeshState_StateEnded
        Dim selection As List(Of AegisMesh) = SelectMeshState.GetInstance().SelectionSet
        If selection.Count = 1 AndAlso TypeOf selection(0) Is AegisMesh Then
            Me.ColorTreeNode(selection(0))
        End If
    End Sub

    ''' <summary>
    ''' Same search for blasts; the blast being fitted maps to disposeBreakMesh because its own
    ''' BreakMesh may already be the mesh made by an earlier run in this form.
    ''' </summary>
    Private Sub ColorTreeNode(selectedBlast As Blast)
        If selectedBlast IsNot Nothing Then
            For Each scenarioNode As DevComponents.AdvTree.Node In Me.blastComboTree.Nodes
                For Each child As DevComponents.AdvTree.Node In scenarioNode.Nodes
                    Dim current_b As Blast = TryCast(child.Tag, Blast)
                    If selectedBlast Is current_b Then
                        Me.blastComboTree.SelectedNode = child
                        Exit For
                    End If
                Next
            Next

            If selectedBlast Is Me.theBlast Then
                Me.fromBlastRadioButton.Checked = True
                Me._bestFitMesh = Me.disposeBreakMesh
            Else
                Me.fromBlastRadioButton.Checked = True
                Me._bestFitMesh = selectedBlast.BreakMesh
            End If
            Me.drawingMeshComboTree.SelectedNode = Nothing
            Me.UpdateStartButtonStates()
        End If
    End Sub

    ''' <summary>
    ''' The single path that cancels any running fit and starts a new one for _bestFitMesh; every
    ''' source change ends here.
    ''' </summary>
    Private Sub UpdateStartButtonStates()
        If Not Me._isShown Then
            Exit Sub
        End If

        ' Created once and reused across runs, with the project's void and contact meshes.
        If Me._volumeCalculationModule Is Nothing Then
            Me._volumeCalculationModule = New VolumeCalculationModule(Me._global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void), Me._global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact))
        End If
        Me.NewUnitGraphingControl1.ClearChartSeries()
        Me.okButton.Enabled = False
        Me.ProgressBar1.Value = 0
        ' Nothing here means no run is pending, so this is a plain start.
        If Me._cancellationTokenSource Is Nothing Then
            Me.SetWarningLabelMessage(My.Resources.UI_Strings.str_Starting)
            Me.ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
        Else
            Me.SetWarningLabelMessage(My.Resources.UI_Strings.str_Restarting)
            Me.ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
            ' A restart cancels the old run and pumps messages until its thread exits, so a worker
            ' waiting in SynchronizationContext.Send gets its UI callback run and can reach its
            ' cancellation check.
            Me._cancellationTokenSource.Cancel()
            While Me.incrementThread.IsAlive
                System.Windows.Forms.Application.DoEvents()
            End While
        End If

        'Check for no meshes selected
        If Me._bestFitMesh Is Nothing Then
            Me.SetWarningLabelMessage(My.Resources.UI_Strings.str_Please_Select_Break_Mesh)
            Me.ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
            Me.ProgressBar1.Value = 0
        Else
            Me.ProgressBar1.Visible = True
            ' Recaptured on the UI thread so the new run's callbacks reach this form.
            Me._synchronizationContext = System.Threading.SynchronizationContext.Current
            Me._cancellationTokenSource = New System.Threading.CancellationTokenSource()

            ' A fresh module per run, built from the chosen mesh, the blast's field and the void
            ' meshes; its Progress event feeds the chart.
            Me._bestFitModule = New BestFitModule(Me._bestFitMesh, Me.theBlast.Field, Me._global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void))
            AddHandler Me._bestFitModule.Progress, AddressOf Me.BestFitModule_Progress

            Me.UpdateMissingWarningLabel(True, False)
            Me.incrementThread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Me.Update_BF_Graph))
            Me.incrementThread.Start()
        End If

    End Sub

    ''' <summary>
    ''' Writes the progress bar's text, not the warning label; posting lets the worker thread call
    ''' it, and without a context it also resets the bar directly.
    ''' </summary>
    Private Sub SetWarningLabelMessage(message As String)
        If Me._synchronizationContext IsNot Nothing Then
            Me._synchronizationContext.Post(New System.Threading.SendOrPostCallback(Sub()
                    Me.ProgressBar1.Text = message
                End Sub), Nothing)
        Else
            Me.ProgressBar1.Text = message
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
        End If

    End Sub

    ''' <summary>
    ''' Picks what fills the status area: the progress bar when asked, the warning label when asked
    ''' (its message set by the caller), else the missing-wireframe warning when issue meshes exist,
    ''' else the progress bar.
    ''' </summary>
    Private Sub UpdateMissingWarningLabel(showProgressBar As Boolean, Optional showWarning As Boolean = False)
        If showProgressBar Then
            Me.ProgressBar1.Visible = True
            Me.WarningLabel1.Visible = False
        ElseIf showWarning Then
            Me.ProgressBar1.Visible = False
            Me.WarningLabel1.Visible = True
        ElseIf Me.issueMeshes IsNot Nothing AndAlso Me.issueMeshes.Count > 0 Then
            Me.ProgressBar1.Visible = False
            Me.WarningLabel1.Visible = True
            Me.WarningLabel1.Image = NotificationLabel.ImageType.Warning
            Me.WarningLabel1.Message = String.Format(My.Resources.UI_Strings.str_Volumes_may_be_inaccurate_due_to_an, My.Resources.UI_Strings.str_MissingWireframeHyperlink, My.Resources.UI_Strings.str_WireframeHelpHyperlink)
        Else
            Me.WarningLabel1.Visible = False
            Me.ProgressBar1.Visible = True
        End If
    End Sub

    Private Sub BestFitForm2_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_ISOVALUE_OF_BEST_FIT_WINDOW)
    End Sub

    ''' <summary>
    ''' Runs on incrementThread and reaches controls only through _synchronizationContext: it
    ''' computes the best iso value, lets the user confirm it on the UI thread, meshes the field at
    ''' that value, then on the UI thread replaces the blast's break mesh and computes volumes.
    ''' </summary>
    Private Sub Update_BF_Graph()
        Try
            ' Token and module are copied to locals so a restart that replaces the fields doesn't
            ' change what this run cancels on or unsubscribes from.
            Dim token As System.Threading.CancellationToken = Me._cancellationTokenSource.Token
            Dim runModule As BestFitModule = Me._bestFitModule
            token.ThrowIfCancellationRequested()

            Me.SetWarningLabelMessage(My.Resources.UI_Strings.str_Computing_Best_Fit)
            Me._bestFitModule.Compute(token)
            Dim proceed As Boolean = False

            token.ThrowIfCancellationRequested()
            ' Send, not Post: the dialogs must finish and set proceed before the next statement
            ' reads it.
            Me._synchronizationContext.Send(New System.Threading.SendOrPostCallback(Sub()
                    Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Best_Fit_Computed
                    ' NaN means no usable iso value; proceed stays False and the run ends without
                    ' a mesh.
                    If Double.IsNaN(Me._bestFitModule.BestIsoValue) Then
                        MessageBox.Show(Me, My.Resources.UI_Strings.str_The_Isovalue_corresponding_to_the, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Error_Please_choose_another_mesh
                    ElseIf Math.Abs(Me._bestFitModule.BestIsoValue - Me.theBlast.Field.MaxValue) < 0.0001 Then
                        If MessageBox.Show(Me, My.Resources.UI_Strings.str_The_Isovalue_of_best_fit_is_the_largest, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Cancel Then
                            Me.Close()
                        End If
                        proceed = True
                    ElseIf Math.Abs(Me._bestFitModule.BestIsoValue - Me.theBlast.Field.MaxBoundaryValue) < 0.0001 Then
                        Dim result As System.Windows.Forms.DialogResult = MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_The_Isovalue_of_best_fit_is_the_largest1, Environment.NewLine, Environment.NewLine), My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                        If result = System.Windows.Forms.DialogResult.Yes Then
                            proceed = True
                        End If
                        If result = System.Windows.Forms.DialogResult.Cancel Then
                            Me.Close()
                        End If
                    Else
                        proceed = True
                    End If
                End Sub), Nothing)

            If proceed Then
                Dim field As ScalarFieldEntity = Me.theBlast.Field
                ' Copies the field into a flat array of URes*VRes*WRes cells, e.g. 10*20*30 =
                ' 6000; NaN cells get half the best iso value so the mesher sees a number, e.g. 2
                ' for an iso value of 4.
                Dim count As Integer = field.URes * field.VRes * field.WRes
                Dim voxelData(count - 1) As Single
                For i As Integer = 0 To count - 1
                    If Not Single.IsNaN(field.Data(i)) Then
                        voxelData(i) = field.Data(i)
                    Else
                        voxelData(i) = CSng(0.5 * Me._bestFitModule.BestIsoValue)
                    End If
                Next

                Dim mesher As New UUBase.Common.Math.Geometry.Mesher(field.Origin, field.U, field.V, field.W, field.URes, field.VRes, field.WRes, voxelData)
                ' Mesher progress both updates the bar and checks the token, throwing
                ' OperationCanceledException from inside meshing once the run is cancelled.
                AddHandler mesher.Progress, Sub(ratio As Double)
                                                token.ThrowIfCancellationRequested()
                                                Me._synchronizationContext.Post(New System.Threading.SendOrPostCallback(Sub()
                                                        Me.ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard
                                                        Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing
                                                        Me.ProgressBar1.Value = CInt(100 * ratio)
                                                    End Sub), Nothing)
                                            End Sub
                Dim isoMesh As UUBase.Common.Math.Geometry.Mesh = mesher.Mesh(CSng(Me._bestFitModule.BestIsoValue), token)

                ' Last check on this thread before the work moves to the UI thread.
                token.ThrowIfCancellationRequested()
                ' The rest runs on the UI thread because it changes the blast and the drawing; the
                ' token is checked again because a restart may cancel after this is posted.
                Me._synchronizationContext.Post(New System.Threading.SendOrPostCallback(Sub()
                        Try
                            ' Unsubscribes from this run's module so late progress doesn't redraw
                            ' the chart.
                            RemoveHandler runModule.Progress, AddressOf Me.BestFitModule_Progress
                            Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Adding_Mesh_to_Drawing
                            Application.DoEvents()

                            If token.IsCancellationRequested Then Exit Sub
                            ' Uses the blast's color, or orange when it has none.
                            Dim breakCadMesh As UU_CAD.CADMesh = New UU_CAD.CADMesh(isoMesh, If(Me.theBlast.Color.IsEmpty, Color.Orange, Me.theBlast.Color))
                            Me.theBlast.BreakMesh = New AegisMesh(breakCadMesh, My.Resources.UI_Strings.str_field_fit, AegisMesh.MeshType.Unspecified)
                            ' Created as Unspecified, then retyped as a break mesh.
                            Me.theBlast.BreakMesh.Type = AegisMesh.MeshType.BreakMesh

                            ' Volumes come from a fresh AegisMesh wrapper around the new break
                            ' mesh, measured against the same field with the run's token.
                            Dim results As VolumeCalculationModule.VolumeCalculationResults = Me._volumeCalculationModule.GetOreVsHostRockVolumes(New AegisMesh(CType(Me.theBlast.BreakMesh, UU_CAD.CADMesh), My.Resources.UI_Strings.str_Break_Mesh, AegisMesh.MeshType.Unspecified), field, token)

                            ' A cancellation raised here is an OperationCanceledException and
                            ' lands in the general Catch below, which ends the callback quietly.
                            token.ThrowIfCancellationRequested()
                            ' Results are applied in a further post and only if not cancelled by
                            ' then; OK is enabled only here.
                            Me._synchronizationContext.Post(New System.Threading.SendOrPostCallback(Sub()
                                    If token.IsCancellationRequested Then Exit Sub
                                    Application.DoEvents()
                                    Me.okButton.Enabled = True
                                    Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Complete
                                    Me.theBlast.OreVolumeBroken = results.OreVolume
                                    Me.theBlast.HostRockVolumeBroken = results.HostRockVolume
                                    Me.theBlast.PotentialVolumeErrors = results.ErrorMeshes.Count > 0
                                    Me.issueMeshes = results.ErrorMeshes
                                    ' Clearing the source marks the run finished, so the next
                                    ' change starts without waiting on a thread.
                                    Me._cancellationTokenSource = Nothing

                                    ' Volume warnings take the label; otherwise
                                    ' UpdateMissingWarningLabel shows the wireframe warning when
                                    ' error meshes exist, or the progress bar.
                                    If String.IsNullOrEmpty(Me._volumeCalculationModule.Warnings) Then
                                        Me.UpdateMissingWarningLabel(False, False)
                                    Else
                                        Me.WarningLabel1.Message = Me._volumeCalculationModule.Warnings
                                        Me.WarningLabel1.Image = NotificationLabel.ImageType.Warning
                                        Me.UpdateMissingWarningLabel(False, True)
                                    End If
                                End Sub), Nothing)
                        Catch EX_wireframe As MissingWireframeException
                            ' When the run was cancelled this returns before the error is shown.
                            If token.IsCancellationRequested Then Exit Sub
                            ' Posted again and skipped if a cancel arrives before it runs.
                            Me._synchronizationContext.Post(New System.Threading.SendOrPostCallback(Sub()
                                    If token.IsCancellationRequested Then Exit Sub
                                    Me.WarningLabel1.Message = EX_wireframe.Message
                                    Me.WarningLabel1.Image = NotificationLabel.ImageType.Errors
                                    Me.UpdateMissingWarningLabel(False, True)
                                    Me._cancellationTokenSource = Nothing
                                End Sub), Nothing)
                        Catch EX As Exception
                            ' A cancelled run ends quietly; any other failure is shown with OK
                            ' still disabled.
                            If token.IsCancellationRequested Then Exit Sub
                            Me.WarningLabel1.Message = EX.Message
                            Me.WarningLabel1.Image = NotificationLabel.ImageType.Errors
                            Me.UpdateMissingWarningLabel(False, True)
                            Me._cancellationTokenSource = Nothing
                        End Try
                    End Sub), Nothing)
            End If
        Catch EX As OperationCanceledException
            ' Clearing the field on cancellation lets a later start take the plain-start branch.
            Me._cancellationTokenSource = Nothing
        End Try
    End Sub


End Class
