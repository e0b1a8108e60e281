' Computes how much ore and host rock a blast's break mesh removes by voxelising the scene twice
' on a worker thread, comparing the two grids slice by slice, and then showing the dilution
' percentage. The Resolution property, the resolution input and Load all lead to
' RestartComputation. It cancels any running thread and waits for it, then starts ComputeVolumes
' with a fresh cancellation token and the UI thread's SynchronizationContext. The worker reaches
' the form only through that context, via UpdateProgress and posted lambdas that call
' UpdateLayout. OK copies the volumes onto the blast and stores the resolution; closing without OK
' puts back the blast values read in the constructor.
Imports System.Threading
Imports Aegis.Extensions
Imports UUBase.Common.Core

#Const ASYNC = False

Partial Public Class AssignMeshToBlastForm2
    Inherits ChildFormSuperClass

    Public Const RESOLUTION_PROPERTY_IDENTIFIER As String = "Resolution"

    Private _mesh As AegisMesh
    Private _resolutionSettingKey As String
    ''' <summary>
    ''' Set only by OK, just before Close; FormClosing reads it to decide whether the blast's
    ''' original values go back.
    ''' </summary>
    Private _accepted As Boolean
    Private _blast As Blast
    Private _oreVolume As Double
    Private _hostRockVolume As Double
    Private _originalBreakMesh As AegisMesh
    ''' <summary>
    ''' Captured before anything can change the blast and restored by FormClosing when OK was not
    ''' clicked, since ComputeVolumes writes PotentialVolumeErrors onto the blast from the worker
    ''' thread.
    ''' </summary>
    Private _originalOreVolume As Double, _originalHostRockVolume As Double, _originalPotentialVolumeErrors As Boolean

    ' async computation
    Private _cancellation As CancellationTokenSource
    ''' <summary>
    ''' Thread running ComputeVolumes; RestartComputation joins it when a cancellation source is
    ''' still set.
    ''' </summary>
    Private _computeThread As System.Threading.Thread
    ''' <summary>
    ''' Stays False until Load finds a non-empty blast; while it is False, RestartComputation
    ''' returns at once.
    ''' </summary>
    Private _loaded As Boolean
    ''' <summary>
    ''' Filled by the worker with error meshes in project coordinates and opened by the SHOW_ME
    ''' link; each restart starts a new list.
    ''' </summary>
    Private _errorMeshes As List(Of AegisMesh)
    Private _resolution As Double
    ''' <summary>
    ''' Latest progress written by the worker; the lambda posted by UpdateProgress reads these
    ''' fields when it runs, so it shows the newest values rather than those at posting time.
    ''' </summary>
    Private _progressText As String
    Private _progressPercent As Integer

    ''' <summary>
    ''' The volumes the blast breaks of the mesh given (ore and host rock), computed on a voxel grid
    ''' and shown in the viewport; the blast's break mesh and volumes as they are now come back
    ''' unless OK is clicked.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, blast As Blast, mesh As AegisMesh)
        MyBase.New(globalSettings)
        InitializeComponent()
        _blast = blast
        _mesh = mesh
        _originalBreakMesh = blast.BreakMesh
        _originalOreVolume = blast.OreVolumeBroken
        _originalHostRockVolume = blast.HostRockVolumeBroken
        _originalPotentialVolumeErrors = blast.PotentialVolumeErrors
        _resolutionSettingKey = "AssignMeshToBlastForm2 - Resolution"
        AddHandler Load, AddressOf AssignMeshToBlastForm2_Load
        AddHandler FormClosing, AddressOf AssignMeshToBlastForm2_FormClosing
        AddHandler HelpButtonClicked, AddressOf AssignMeshToBlastForm2_HelpButtonClicked
    End Sub

#Region "Properties"
    Public Property Resolution As Double
        Get
            Return Me._resolution
        End Get
        Set(value As Double)
            ' The equality check ends the round trip with the input: the Validated handler sets
            ' this property, and writing the same value back into the input starts no second
            ' restart.
            If Me._resolution = value Then Return
            Me._resolution = value
            Me.RestartComputation()
            Me.resolutionUnitNumericDisplayTextbox.Value = Me._resolution
        End Set
    End Property

    Private Sub RestartComputation()
        If Not Me._loaded Then Return
        Me._errorMeshes = New List(Of AegisMesh)
        Me.LabelDilutionByVolume.Text = String.Empty
        ' OK stays disabled until a finished run posts its result.
        Me.okButton.Enabled = False
        Me.UpdateLayout(True)

        Me.ProgressBar1.Value = 0
        If (Me._cancellation IsNot Nothing) Then
            Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting
            ' Cancelled first, so a finished run's callback that DoEvents runs posts nothing.
            Me._cancellation.Cancel()
            Application.DoEvents()

#If Not ASYNC Then
            ' With ASYNC False this wait is compiled in; the old thread leaves at its next token
            ' check.
            Me._computeThread.Join()
#End If
        End If

        ' Captured here on the UI thread, because the worker thread's own
        ' SynchronizationContext.Current would not post to the form.
        Dim context As System.Threading.SynchronizationContext = System.Threading.SynchronizationContext.Current
        Me._cancellation = New CancellationTokenSource
        Me._computeThread = New System.Threading.Thread(Sub() Me.ComputeVolumes(context, Me._cancellation.Token, Me.Resolution))
        Me._computeThread.Start()
    End Sub


    Private Sub ComputeVolumes(context As SynchronizationContext, ByVal token As CancellationToken, ByVal voxelSize As Double)
        Try
            ' Computed first because Transform and InverseTransform are used below to move meshes
            ' into the blast's frame and error meshes back out.
            Me._blast.computeTransform()


            '''''''
            '' Vad som ligger tilldelat till bladningen
            '''''''
            Dim voidMeshes As New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void))
            ' Break meshes of blasts earlier in the scenario's list are added as voids, so rock
            ' those blasts already removed is not counted again; later blasts and blasts without a
            ' break mesh are skipped.
            Dim index As Integer = Me._blast.Scenario.Blasts.IndexOf(Me._blast)
            For Each otherBlast As Blast In Me._blast.Scenario.Blasts
                If Me._blast.Scenario.Blasts.IndexOf(otherBlast) < index AndAlso otherBlast.BreakMesh IsNot Nothing Then
                    voidMeshes.Add(New AegisMesh(DirectCast(otherBlast.BreakMesh, UU_CAD.CADMesh), String.Format(My.Resources.UI_Strings.str_Break_Mesh_from, otherBlast.Id), Global.Aegis.AegisMesh.MeshType.Unspecified))
                End If
            Next
            '' Vad som ligger tilldelat till previous blast som innehåller previous break

            Dim voidMeshListTransformed As List(Of AegisMesh) = AegisMesh.TransformMeshCollection(voidMeshes, Me._blast.Transform)
            Dim contactMeshListTransformed As List(Of AegisMesh) = AegisMesh.TransformMeshCollection(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact), Me._blast.Transform)

            ' The break mesh comes from the blast, not from the mesh given to the form, and goes
            ' into the same frame as the voids and contacts.
            Dim breakMesh As New AegisMesh(Me._blast.BreakMesh.transform(Me._blast.Transform), My.Resources.UI_Strings.str_Break_Mesh, Global.Aegis.AegisMesh.MeshType.Unspecified)

            Dim rockDefinitionPreBlast As UUBase.FragmentationCalculation.VoxelRockDefinition
            Dim rockDefinitionBlast As UUBase.FragmentationCalculation.VoxelRockDefinition
            Try
                rockDefinitionPreBlast = New UUBase.FragmentationCalculation.VoxelRockDefinition(voxelSize, voidMeshListTransformed, contactMeshListTransformed, breakMesh, voxelSize)
                ' Pre-blast slices fill 5 to 50 percent of the bar: with YRes 90, slice 44 gives 5
                ' + 45 * 45 / 90 = 27.5, which CInt rounds to 28.
                AddHandler rockDefinitionPreBlast.SliceComputed, Sub(slice) Me.UpdateProgress(context, My.Resources.UI_Strings.str_Computing_pre_blast_volumes, CInt(5 + 45 * (slice + 1) / rockDefinitionPreBlast.YRes))

                rockDefinitionPreBlast.compute(token)
                token.ThrowIfCancellationRequested()

                ' The post-blast grid reuses the pre-blast origin and X, Y and Z resolutions, so
                ' index (i, k) of slice j names the same voxel in both grids; it holds only the
                ' break mesh.
                rockDefinitionBlast = New UUBase.FragmentationCalculation.VoxelRockDefinition(voxelSize, New UUBase.Common.Math.Geometry.Point3(rockDefinitionPreBlast.X0, rockDefinitionPreBlast.Y0, rockDefinitionPreBlast.Z0), rockDefinitionPreBlast.XRes, rockDefinitionPreBlast.YRes, rockDefinitionPreBlast.ZRes, {breakMesh}, {})
                Me.UpdateProgress(context, My.Resources.UI_Strings.str_Computing_post_blast_volumes, 50)
                ' Post-blast slices fill 50 to 80 percent, and the comparison loop below fills the
                ' rest.
                AddHandler rockDefinitionBlast.SliceComputed, Sub(slice) Me.UpdateProgress(context, My.Resources.UI_Strings.str_Computing_post_blast_volumes1, CInt(50 + 30 * (slice + 1) / rockDefinitionBlast.YRes))

                rockDefinitionBlast.compute(token)
                token.ThrowIfCancellationRequested()
            Catch e As OutOfMemoryException
                Dim approxResolution As Double = 1.0
                If Not _global.ActiveProject.Metric Then
                    Dim converter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Feet)
                    approxResolution = UUBase.Common.Math.Rounding.GetRoundingToNearestOne().Round(converter.ConvertFromBase(approxResolution))
                End If

                context.Post(Sub()
                                                                          Dim toolTip As String
                                                                          toolTip = String.Format(My.Resources.UI_Strings.str_The_mesh_resolution_is_too_small_to)

                                                                          Me.resolutionUnitNumericDisplayTextbox.Focus()

                                                                          Me.ProgressBar1.Value = 0
                                                                          Me.UpdateLayout(False, False, toolTip)
                                                                      End Sub, Nothing)
                ' Cleared so the next restart neither cancels nor joins this thread.
                Me._cancellation = Nothing
                Return
            End Try


            '''''''
            '' Ore vs Rock Volume
            '''''''
            Dim oreResolved As Integer = 0
            Dim rockResolved As Integer = 0
            For slice As Integer = 0 To rockDefinitionPreBlast.YRes - 1
                Me.UpdateProgress(context, My.Resources.UI_Strings.str_Comparing_volumes, CInt(80 + 20 * slice / rockDefinitionBlast.YRes))

                Dim unpackSliceReference As Short(,) = rockDefinitionPreBlast.unpackSlice(slice)
                Dim unpackSliceTarget As Short(,) = rockDefinitionBlast.unpackSlice(slice)
                For k As Integer = 0 To rockDefinitionPreBlast.ZRes - 1
                    For i As Integer = 0 To rockDefinitionPreBlast.XRes - 1
                        token.ThrowIfCancellationRequested()
                        ' Only voxels the post-blast grid marks 0 are counted, sorted by their
                        ' pre-blast code: 0 adds nothing, 1 counts as ore and any other code as
                        ' host rock.
                        If unpackSliceTarget(i, k) = 0 Then
                            Select Case unpackSliceReference(i, k)
                                Case 0                 ' void
                                Case 1                 ' ore
                                    oreResolved = oreResolved + 1
                                Case Else                 ' error, rock etc
                                    rockResolved = rockResolved + 1
                            End Select
                        End If
                    Next
                Next
            Next
            token.ThrowIfCancellationRequested()

            ' Each voxel is a cube of side voxelSize: 1000 ore voxels at 0.5 give 1000 * 0.125 =
            ' 125 cubic units.
            Me._oreVolume = oreResolved * Math.Pow(voxelSize, 3)
            Me._hostRockVolume = rockResolved * Math.Pow(voxelSize, 3)


            '''''''
            '' Error meshrs
            '''''''
            For Each voxelrockdef As List(Of UUBase.Common.Math.Geometry.Mesh) In {rockDefinitionPreBlast.ErrorMeshes, rockDefinitionBlast.ErrorMeshes}
                For Each mesh As UUBase.Common.Math.Geometry.Mesh In voxelrockdef
                    Dim errmesh As AegisMesh = TryCast(mesh, AegisMesh)
                    If errmesh IsNot Nothing Then
                        errmesh = errmesh.transform(Me._blast.InverseTransform)
                        If Not Me._errorMeshes.Contains(errmesh) Then
                            Me._errorMeshes.Add(errmesh)
                        End If
                    End If
                Next
            Next
            Dim potentialErrors As Boolean = rockDefinitionPreBlast.ErrorMeshes.Count > 0 Or rockDefinitionBlast.ErrorMeshes.Count > 0
            ' Written straight onto the blast from the worker thread; FormClosing puts the
            ' original flag back unless OK was clicked.
            Me._blast.PotentialVolumeErrors = potentialErrors

            context.Post(Sub()
                             ' A run cancelled by a restart or by closing the form posts nothing.
                             If token.IsCancellationRequested Then Return
                             Me._cancellation = Nothing
                             Dim warningText As String = Nothing
                             If potentialErrors Then
                                 ' SHOW_ME and FIX_ME are the link targets handled by
                                 ' WarningLabel1_LinkClicked.
                                 warningText = String.Format(My.Resources.UI_Strings.str_Dilution_percent_and_volumes_may_be, "SHOW_ME", "FIX_ME")
                             End If
                             Dim percentRounding As New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.1)
                             ' Host rock as a share of all broken volume: ore 300 and host rock
                             ' 100 give 100 / 400 * 100 = 25.0 percent. When both are zero the
                             ' result is NaN, and the resource string is shown instead.
                             Dim dilution As Double = Me._hostRockVolume / (Me._oreVolume + Me._hostRockVolume) * 100
                             Me.LabelDilutionByVolume.Text = If(Double.IsNaN(dilution), My.Resources.UI_Strings.String1147, String.Format("{0}", percentRounding.RoundToString(dilution)))
                             Me.okButton.Enabled = True
                             Me.UpdateLayout(False, True, warningText)
                         End Sub, Nothing)

        Catch e As OperationCanceledException
            ' A cancelled run posts nothing and leaves OK disabled; the restart or closing that
            ' cancelled it handles what follows.
            Me._cancellation = Nothing
        End Try
    End Sub

#End Region

#Region "Events"

    Private Sub AssignMeshToBlastForm2_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The resolution last accepted with OK (1 at first; a stored zero would fall below the input's minimum).
        Dim storedResolution = calmeZo.Utilities.Helpers.DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, Me._resolutionSettingKey, 1.0)
        ' Setting Resolution here fills the input but starts nothing, because _loaded is still
        ' False; the RestartComputation call below starts the first run.
        Me.Resolution = If(storedResolution = 0, 1.0, storedResolution)

        ' An empty blast returns before _loaded is set, so neither this load nor later resolution
        ' changes compute anything.
        If Me._blast.IsEmpty() Then Return
        Me._loaded = True

        Me._blast.BreakMesh.brightness = UU_CAD.Intensity.Normal
        ' The mesh given is hidden while the form is open; FormClosing shows it again and makes it
        ' bright.
        Me._mesh.Visible = False
        Me.RestartComputation()
    End Sub

    Private Sub AssignMeshToBlastForm2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Me._mesh.Visible = True

        Me._mesh.brightness = UU_CAD.Intensity.bright
        ' Cancelling makes a run that is still going post no result onto the closing form.
        If (Me._cancellation IsNot Nothing) Then
            Me._cancellation.Cancel()
        End If
        If (Not Me._accepted) Then
            Me._blast.BreakMesh = Me._originalBreakMesh

            Me._blast.OreVolumeBroken = Me._originalOreVolume
            Me._blast.HostRockVolumeBroken = Me._originalHostRockVolume
            Me._blast.PotentialVolumeErrors = _originalPotentialVolumeErrors
        End If
    End Sub

#End Region

#Region "Control Events"

    Private Sub resolutionUnitNumericDisplayTextbox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles resolutionUnitNumericDisplayTextbox.Validated
        Me.Resolution = Me.resolutionUnitNumericDisplayTextbox.Value
    End Sub

    Private Sub WarningLabel1_LinkClicked(sender As Object, e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles WarningLabel1.LinkClicked
        Select Case e.HRef
            Case "FIX_ME"
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)
            Case "SHOW_ME"
                ' Lists the error meshes collected by the last run, in a window owned by this
                ' form.
                Dim meshForm = New MeshPropertiesForm(_global, Me._errorMeshes, My.Resources.UI_Strings.str_Invalid_Meshes())
                meshForm.Show(Me)
        End Select
    End Sub


    Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click
        Dim oldOreDistribution As UUBase.Common.Distributions.Weibull
        Dim oldHostRockDistribution As UUBase.Common.Distributions.Weibull

        Me._blast.OreVolumeBroken = Me._oreVolume
        Me._blast.HostRockVolumeBroken = Me._hostRockVolume

        oldOreDistribution = TryCast(Me._blast.OreDistribution, UUBase.Common.Distributions.Weibull)
        oldHostRockDistribution = TryCast(Me._blast.HostRockDistribution, UUBase.Common.Distributions.Weibull)

        ' The total distribution is rebuilt only when both old distributions are Weibull; it keeps
        ' their xM and N and takes the new volumes.
        If oldOreDistribution IsNot Nothing And oldHostRockDistribution IsNot Nothing Then
            Me._blast.TotalDistribution = New UUBase.Common.Distributions.DoubleWeibull(oldOreDistribution.xM, oldOreDistribution.N, Me._blast.OreVolumeBroken, oldHostRockDistribution.xM, oldHostRockDistribution.N, Me._blast.HostRockVolumeBroken)
        End If

        ' Stored with the invariant culture so the saved text does not depend on the user's
        ' decimal separator.
        _global.StringMap(Me._resolutionSettingKey) = Me.resolutionUnitNumericDisplayTextbox.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)

        ' Set before Close because FormClosing, raised by Close, reads it.
        Me._accepted = True
        Me.Close()
    End Sub

    Private Sub abortButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    Private Sub AssignMeshToBlastForm2_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_ASSIGN_MESH_TO_BLAST_WINDOW)
    End Sub

#End Region


#Region "Async Updates"
    Private Sub UpdateProgress(ByVal context As SynchronizationContext, ByVal message As String, ByVal percent As Integer)
        ' Repeated calls with the same text and percent post nothing, which keeps the per-slice
        ' calls from flooding the UI queue.
        If Me._progressText = message And Me._progressPercent = percent Then Return
        Me._progressText = message
        Me._progressPercent = percent

        context.Post(Sub()
                         Me.ProgressBar1.Text = Me._progressText
                         ' Clamped to the bar's 0 to 100 range.
                         Me.ProgressBar1.Value = Math.Min(100, Math.Max(0, Me._progressPercent))
                     End Sub, Nothing)
    End Sub


    Private Sub UpdateLayout(ByVal showProgressBar As Boolean, Optional errors As Boolean = False, Optional texts As String = Nothing)

        Dim maxHeight As Integer
        Dim minHeight As Integer
        Dim progressHeight As Integer

        ' Heights are scaled by the screen DPI: at 144 DPI the factor is 1.5, and the progress
        ' layout is 198 * 1.5 = 297 pixels tall.
        maxHeight = Convert.ToInt32(Me.MaximumSize.Height * Me.getFormScale())
        minHeight = Convert.ToInt32(Me.MinimumSize.Height * Me.getFormScale())
        progressHeight = Convert.ToInt32(198.0F * Me.getFormScale())

        ' Three layouts: the progress bar while computing, the warning label at maximum height
        ' when there is text, and otherwise the minimum height with neither shown.
        If showProgressBar Then
            Me.ProgressBar1.Visible = True
            Me.WarningLabel1.Visible = False

            Me.Height = progressHeight

        ElseIf texts IsNot Nothing Then
            Me.ProgressBar1.Visible = False
            Me.WarningLabel1.Visible = True

            Me.WarningLabel1.Message = texts
            Me.WarningLabel1.Image = If(errors, NotificationLabel.ImageType.Warning, NotificationLabel.ImageType.Information)
            Me.WarningLabel1.ImageTextSpacing = 5
            Me.WarningLabel1.ImageSizing = NotificationLabel.ImageSize.Medium

            Me.Height = maxHeight

        Else
            Me.WarningLabel1.Visible = False
            Me.ProgressBar1.Visible = False
            Me.Height = minHeight

        End If

        Me.okButton.Select()

    End Sub


    Private Function getFormScale() As Single
        Using g = Me.CreateGraphics()
            ' 96 DPI is the unscaled baseline and gives a factor of 1.
            Return g.DpiX / 96.0F
        End Using
    End Function

#End Region

End Class
