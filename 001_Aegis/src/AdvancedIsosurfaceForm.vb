' Collects one isodistance per explosive used by the blast's charges. On a background thread it
' builds a voxel distance field around the charges and meshes the field's zero level into a break
' mesh, which is shown on the blast while the form is open. LoadSettings runs first, then Inflate
' builds the grid rows, then ValidateForm starts generation; each later change of resolution or
' distance restarts it, cancelling and joining the running thread first. The worker reports
' progress and results through the UI SynchronizationContext, and the m_last fields hold the
' volumes until OK copies them to the blast.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports DevComponents.Editors.ComboItem
Imports DevComponents.DotNetBar.Layout
Imports calmeZo.Utilities.Helpers
Imports CalteNor
Imports UU_CAD
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Core.BuildBlast
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports System.Math
Imports UUBase.Common.Distributions
Imports DevComponents.DotNetBar.SuperGrid
Imports Aegis.Extensions

Public Class AdvancedIsosurfaceForm
    Public Const RESOLUTION_PROPERTY_IDENTIFIER As String = "Resolution"
    Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"

    Private ViewportControl As CADViewportControl
    Private m_blast As Blast
    Private BlastKey As String
    Private resolutionKey As String
    Private colorKeyR As String
    Private colorKeyG As String
    Private colorKeyB As String

    ''' <summary>
    ''' Source of the running generation; it is set to Nothing once a run ends, fails for memory or
    ''' is cancelled, so ValidateForm only cancels and joins while a run may still be in progress.
    ''' </summary>
    Private generateTokenSource As CancellationTokenSource
    Private generateThread As System.Threading.Thread
    ''' <summary>
    ''' Latest status and percentage, written by the worker and read on the UI thread by the posted
    ''' ReportProgress overload.
    ''' </summary>
    Private m_status As String
    Private m_progress As Integer

    ''' <summary>
    ''' Results of the last finished generation; they reach the blast only in okButton_Click.
    ''' </summary>
    Private m_lastOreVolumeBroken As Double
    Private m_lastHostRockVolumeBroken As Double
    Private m_lastPotentialVolumeErrors As Boolean

    ''' <summary>
    ''' Break mesh the blast had when the form opened; FormClosing puts it back unless OK was
    ''' clicked.
    ''' </summary>
    Private m_breakMesh As AegisMesh
    Private m_shouldClose As Boolean
    ''' <summary>
    ''' Stays False until Load has built the grid rows, so ValidateForm does nothing while
    ''' LoadSettings sets the resolution.
    ''' </summary>
    Private m_generationComplete As Boolean
    ''' <summary>
    ''' Keyed by Explosive and holding the same objects as m_gridSource, so an edit in the grid is
    ''' what GenerateIsoSurface reads for every charge with that explosive.
    ''' </summary>
    Private m_excludedIsodistances As Dictionary(Of Explosive, ExplosiveIsodistance)
    Private m_gridSource As BindingList(Of ExplosiveIsodistance)
    Private m_resolution As Double
    ''' <summary>
    ''' Error meshes of the last run, mapped back to blast coordinates; the invalid-meshes link
    ''' shows them.
    ''' </summary>
    Private m_meshList As List(Of AegisMesh)
    Private m_color As Color

    ''' <summary>
    ''' The isosurface of the blast's charges, per explosive distance, shown in the viewport; the
    ''' blast's break mesh as it is now comes back unless OK is clicked. The last resolution,
    ''' colour and distance are remembered in the settings' string map.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, blast As Blast, viewport As CADViewportControl)
        MyBase.New(globalSettings)
        InitializeComponent()
        m_blast = blast
        m_breakMesh = blast.BreakMesh
        ViewportControl = viewport
        BlastKey = "AdvancedIsosurfaceForm - Distance"
        resolutionKey = "AdvancedIsosurfaceForm - Resolution"
        colorKeyR = "AdvancedIsosurfaceForm - Color R"
        colorKeyG = "AdvancedIsosurfaceForm - Color G"
        colorKeyB = "AdvancedIsosurfaceForm - Color B"
    End Sub

    Private Sub LoadSettings()
        Me.resolutionUnitNumericDisplayTextbox.Units = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.FEET, UUBase.Common.Math.Units.Length.Unit.INCH)
        Me.resolutionUnitNumericDisplayTextbox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.ToNearestHundredth, 0.01)
        _globalBindings.BindingProperty("BINDING_KEY").add(Me.resolutionUnitNumericDisplayTextbox, "CONTROL_PROPERTY", "SOURCE_PROPERTY")

        ' A stored zero falls back to 1, since the resolution is the voxel edge length and the
        ' grid cannot be built with a zero step.
        Resolution = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, resolutionKey, 1.0)
        If Resolution = 0 Then
            Resolution = 1
        End If
        ' Each colour channel is read separately with its own default and combined into an opaque
        ' colour.
        Dim red As Integer = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, colorKeyR, 165)
        Dim green As Integer = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, colorKeyG, 42)
        Dim blue As Integer = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, colorKeyB, 42)
        m_color = Color.FromArgb(red, green, blue)
        Me.ColorCombobox1.SelectedColor = m_color
        ' OK stays disabled until a generation has posted its mesh.
        Me.okButton.Enabled = False
    End Sub

    Public Property Resolution As Double
        Get
            Return m_resolution
        End Get
        Set(value As Double)
            ' The equality check stops the Validated handler, which writes the same value back,
            ' from restarting generation again.
            If m_resolution = value Then Return
            m_resolution = value
            Me.resolutionUnitNumericDisplayTextbox.Value = m_resolution
            ValidateForm()
        End Set
    End Property

    Public Property Color As Color
        Get
            Return m_color
        End Get
        Set(value As Color)
            ' Setting the colour recolours the blast's current break mesh at once, so the viewport
            ' preview follows the combo box.
            If m_color = value Then Return
            m_color = value
            Me.ColorCombobox1.SelectedColor = m_color
            If m_blast IsNot Nothing AndAlso m_blast.BreakMesh IsNot Nothing Then
                m_blast.BreakMesh.Color = m_color
            End If
        End Set
    End Property

    Private Sub AdvancedIsosurfaceForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The stored resolution and colour, then one isodistance row per explosive of the blast.
        LoadSettings()
        Inflate()
        ' An empty blast leaves m_generationComplete False, so nothing is ever generated and OK
        ' stays disabled.
        If m_blast.IsEmpty() Then Return
        m_generationComplete = True
        ViewportControl.Enabled = True
        ValidateForm()
    End Sub

    Private Sub ColorCombobox1_SelectedColorChanged(sender As Object, e As EventArgs) Handles ColorCombobox1.SelectedColorChanged
        Color = ColorCombobox1.SelectedColor
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        ' The last run's volumes and error flag are copied from the m_last fields, not recomputed.
        m_blast.OreVolumeBroken = m_lastOreVolumeBroken
        m_blast.HostRockVolumeBroken = m_lastHostRockVolumeBroken
        m_blast.PotentialVolumeErrors = m_lastPotentialVolumeErrors

        Dim oreDistribution = TryCast(m_blast.OreDistribution, Weibull)
        Dim hostRockDistribution = TryCast(m_blast.HostRockDistribution, Weibull)
        ' A combined DoubleWeibull is built only when both distributions are Weibull; it is
        ' weighted by the ore and host-rock volumes just stored.
        If oreDistribution IsNot Nothing And hostRockDistribution IsNot Nothing Then
            m_blast.TotalDistribution = New DoubleWeibull(oreDistribution.xM, oreDistribution.N, m_blast.OreVolumeBroken, hostRockDistribution.xM, hostRockDistribution.N, m_blast.HostRockVolumeBroken)
        End If

        ' Only the first row's distance is saved, and Inflate later gives that one value to every
        ' explosive row.
        _global.StringMap(BlastKey) = m_gridSource.First().Distance.ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(resolutionKey) = Me.resolutionUnitNumericDisplayTextbox.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(colorKeyR) = ColorCombobox1.SelectedColor.R.ToString()
        _global.StringMap(colorKeyG) = ColorCombobox1.SelectedColor.G.ToString()
        _global.StringMap(colorKeyB) = ColorCombobox1.SelectedColor.B.ToString()
        ' Marks the close as accepted so FormClosing keeps the new break mesh.
        m_shouldClose = True
        Close()
    End Sub

    Private Sub abortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        Close()
    End Sub

    Private Sub resolutionUnitNumericDisplayTextbox_Validated(sender As Object, e As EventArgs) Handles resolutionUnitNumericDisplayTextbox.Validated
        Resolution = Me.resolutionUnitNumericDisplayTextbox.Value
    End Sub

    Private Sub AdvancedIsosurfaceForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stops any generation still running, whatever way the form is closing.
        If generateTokenSource IsNot Nothing Then
            generateTokenSource.Cancel()
        End If

        If Not m_shouldClose Then
            'Must revert back to pre-iso-surface for all user initiated cancel methods
            If m_breakMesh IsNot Nothing Then
                m_blast.BreakMesh = m_breakMesh
            Else
                m_blast.BreakMesh = Nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' Raised by an ExplosiveIsodistance row when its distance changes; Inflate subscribes it, so
    ''' each accepted edit regenerates the surface.
    ''' </summary>
    Private Sub AdvancedIsosurfaceForm_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ValidateForm()
    End Sub

    ''' <summary>
    ''' The href values come from the warning label's markup and pick either the help topic or a
    ''' window that lists the error meshes of the last run.
    ''' </summary>
    Private Sub WarningLabel_LinkClicked(sender As Object, e As MarkupLinkClickEventArgs) Handles WarningLabel.LinkClicked
        Dim href As String = e.HRef
        If href = "LINK_WIREFRAME_HELP" Then
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)
        ElseIf href = "LINK_INVALID_MESHES" Then
            Dim meshForm As New MeshPropertiesForm(_global, m_meshList, My.Resources.UI_Strings.str_Invalid_Meshes)
            meshForm.Show(Me)
        End If
    End Sub

    Private Sub ValidateForm()
        ' A fresh list for every run, so error meshes from a superseded run are never shown.
        m_meshList = New List(Of AegisMesh)
        WarningLabel.Visible = False

        If Not m_generationComplete Then Return
        If (m_blast.Charges Is Nothing OrElse m_blast.Charges.Count = 0) Then Return

        SetFormToDefaultSize(True)
        Me.okButton.Enabled = False
        ' The blast shows no break mesh while a new one is computed.
        m_blast.BreakMesh = Nothing
        ProgressBar1.Value = 0

        If generateTokenSource IsNot Nothing Then
            ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting
            ' DoEvents lets the restarting text paint before Join blocks the UI thread until the
            ' old worker has ended.
            Application.DoEvents()
            If generateTokenSource IsNot Nothing Then
                generateTokenSource.Cancel()
            End If
            generateThread.Join()
        End If

        ' Captured on the UI thread, because the worker posts every UI update through it and a
        ' plain thread has no context of its own.
        Dim syncContext = SynchronizationContext.Current

        generateTokenSource = New CancellationTokenSource()
        generateThread = New System.Threading.Thread(Sub()
                                                         GenerateIsoSurface(syncContext, generateTokenSource.Token, m_excludedIsodistances, Me.resolutionUnitNumericDisplayTextbox.Value)
                                                     End Sub)
        generateThread.Start()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It builds the voxel rock definition, fills a signed field where
    ''' positive means inside some charge's isodistance, meshes level 0 and posts the mesh and
    ''' volumes. Cancellation ends it via OperationCanceledException, and memory failure ends it
    ''' with a message.
    ''' </summary>
    Private Sub GenerateIsoSurface(syncContext As SynchronizationContext, ctoken As CancellationToken, excludedIsodistances As Dictionary(Of Explosive, ExplosiveIsodistance), gridResolution As Double)
        Try
            ' BUILD SDFS FROM CHARGE POLYLINES
            Dim boundingBox = m_blast.TransformedChargePolylines.GetBoundingBoxPoints
            Dim voids = New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void))

            Dim mexId As Integer = m_blast.Scenario.Blasts.IndexOf(m_blast)
            Dim maxDist As Double

            'Ensure threshold between +/- resolution is properly set to make prism assumption true
            maxDist = excludedIsodistances.Values.Max(Function(s) s.Distance)

            ' Only blasts earlier in the scenario's list that already have a break mesh are added
            ' as voids, copied as break-mesh meshes.
            For Each mex In m_blast.Scenario.Blasts
                If m_blast.Scenario.Blasts.IndexOf(mex) >= mexId Then Continue For
                If mex.BreakMesh Is Nothing Then Continue For
                voids.Add(New AegisMesh(mex.BreakMesh, String.Format(My.Resources.UI_Strings.str_Break_Mesh_from, mex.Id)) With {.Type = AegisMesh.MeshType.BreakMesh})
            Next

            Dim transformedVoids = AegisMesh.TransformMeshCollection(voids, m_blast.Transform)
            Dim contacts = AegisMesh.TransformMeshCollection(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact), m_blast.Transform)
            Dim vrd As UUBase.FragmentationCalculation.VoxelRockDefinition
            Dim voxels() As Single = Nothing

            Try
                vrd = New UUBase.FragmentationCalculation.VoxelRockDefinition(gridResolution, boundingBox, maxDist + gridResolution, transformedVoids, contacts)
                ReportProgress(syncContext, My.Resources.UI_Strings.str_Computing_voxel_rock_definition, 2)
                AddHandler vrd.SliceComputed, Sub(slice As Integer)
                                                  ' Maps slice progress into the 2 to 10 band: with
                                                  ' YRes 40, slice 19 gives 2 + 8 × 20 / 40 = 6.
                                                  ReportProgress(syncContext, My.Resources.UI_Strings.str_Computing_voxel_rock_definition, CInt(2 + 8 * (slice + 1) / vrd.YRes))
                                              End Sub
                vrd.compute(ctoken)
                ReportProgress(syncContext, My.Resources.UI_Strings.str_Allocating_Memory, 10)
                ' One float per voxel, indexed x fastest, then y, then z.
                ReDim voxels(vrd.XRes * vrd.YRes * vrd.ZRes - 1)
            Catch ex As OutOfMemoryException
                'Need to check that is metric or not
                Dim minResolution As Double = 1
                If Not _global.ActiveProject.Metric Then
                    Dim converter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.FEET, UUBase.Common.Math.Units.Length.Unit.INCH)
                    Dim roundingProvider = Rounding.GetRoundingToNearestOne
                    ' The minimum of 1 in base units is converted to the display unit and rounded
                    ' to a whole number for the message.
                    minResolution = roundingProvider.Round(converter.ConvertFromBase(minResolution))
                End If
                syncContext.Post(Sub()
                                     MessageBox.Show(String.Format(My.Resources.UI_Strings.str_The_mesh_resolution_is_too_small,
                                                                   resolutionUnitNumericDisplayTextbox.CurrentValue,
                                                                   resolutionUnitNumericDisplayTextbox.CurrentUnit,
                                                                   minResolution),
                                                     My.Resources.UI_Strings.str_Aegis_Isosurface,
                                                     MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                     resolutionUnitNumericDisplayTextbox.Focus()
                                     ProgressBar1.Visible = False
                                     ProgressBar1.Value = 0
                                 End Sub, Nothing)
                ' Clearing the source means the next ValidateForm does not try to cancel or join
                ' this ended run.
                generateTokenSource = Nothing
                Return
            End Try

            ' CLASSIFY BLOCK CENTERS
            Dim syncedAccumVolume As Integer = 0
            Dim syncedAccum As Integer = 0
            Dim lockObject As New Object
            Dim syncedNumberOfProgressUpdates As Integer = 0

            ' Parallelism is two thirds of the processors, rounded up: 8 processors give
            ' Ceiling(16 / 3) = 6.
            Dim sliceRows As Integer = Convert.ToInt32(Ceiling((Environment.ProcessorCount * 2) / 3))
            Dim options = New ParallelOptions() With {.MaxDegreeOfParallelism = sliceRows}
            Parallel.For(0, vrd.YRes, options, Sub(y As Integer)
                                                   Dim sliceAccumVolume = 0
                                                   Dim sliceaccum = 0
                                                   ' Slice values decide the class of each cell: 0 gets
                                                   ' no distance, 1 is counted as ore volume, and any
                                                   ' other value is counted as host-rock volume.
                                                   Dim caps = vrd.unpackSlice(y)
                                                   For x As Integer = 0 To vrd.XRes - 1
                                                       If ctoken.IsCancellationRequested Then Exit Sub
                                                       For z As Integer = 0 To vrd.ZRes - 1
                                                           If caps(x, z) = 0 Then
                                                               ' Cells with class 0 get a value of twice the
                                                               ' largest isodistance below zero, for example −4 for
                                                               ' 2, so they always lie outside the level-0 surface.
                                                               voxels(x + y * vrd.XRes + z * vrd.XRes * vrd.YRes) = -2 * maxDist
                                                           Else
                                                               Dim maxValue As Double = Double.NegativeInfinity
                                                               ' CHECK THE 1D DISTANCE BETWEEN THIS VOXEL AND EACH LINE SEGMENT
                                                               ' THEN FIND THE OVERALL MAXIMUM
                                                               Dim p0 As New Point3(vrd.X0 + x * vrd.Delta, vrd.Y0 + y * vrd.Delta, vrd.Z0 + z * vrd.Delta)
                                                               For Each charge In m_blast.Charges
                                                                   Dim chargeLine = New LineSegment(charge.collar, charge.toe).transform(m_blast.Transform)

                                                                   Dim isodistance = excludedIsodistances(charge.Explosive)
                                                                   Dim distance As Double = LineSegment.distance(chargeLine, p0)
                                                                   ' Positive when the cell is nearer than that
                                                                   ' charge's isodistance: with isodistance 2 and 0.5
                                                                   ' from the charge line the value is 1.5, and at 3
                                                                   ' away it is −1. The maximum keeps the charge with
                                                                   ' the most margin.
                                                                   maxValue = Max(maxValue, isodistance.Distance - distance)
                                                               Next

                                                               voxels(x + y * vrd.XRes + z * vrd.XRes * vrd.YRes) = maxValue

                                                               If maxValue > 0 Then
                                                                   If caps(x, z) = 1 Then
                                                                       sliceAccumVolume = sliceAccumVolume + 1
                                                                   Else
                                                                       sliceaccum = sliceaccum + 1
                                                                   End If
                                                               End If
                                                           End If
                                                       Next
                                                   Next

                                                   ' Slice counts are kept in locals and merged under
                                                   ' the lock once per slice, and the shared progress
                                                   ' counter is increased only there.
                                                   SyncLock lockObject
                                                       syncedAccumVolume = syncedAccumVolume + sliceAccumVolume
                                                       syncedAccum = syncedAccum + sliceaccum
                                                       syncedNumberOfProgressUpdates = syncedNumberOfProgressUpdates + 1

                                                       ' Completed slices fill the 10 to 80 band in
                                                       ' whatever order threads finish them.
                                                       ReportProgress(syncContext, My.Resources.UI_Strings.str_Computing_Distance_Field, CInt(10 + 70 * syncedNumberOfProgressUpdates / vrd.YRes))
                                                   End SyncLock
                                               End Sub)

            ctoken.ThrowIfCancellationRequested()

            ' GENERATE MESH
            Dim origin = New Point3(vrd.X0, vrd.Y0, vrd.Z0)
            ' The grid origin and axis steps of Delta along East, North and Up match the voxel
            ' centres used to fill the field.
            Dim m = New Mesher(origin, vrd.Delta * Vector3.East, vrd.Delta * Vector3.North, vrd.Delta * Vector3.Up, vrd.XRes, vrd.YRes, vrd.ZRes, voxels)
            AddHandler m.Progress, Sub(ratio As Double)
                                       ReportProgress(syncContext, My.Resources.UI_Strings.str_Computing_Break_Mesh, CInt(80 + 20 * ratio))
                                   End Sub
            ' Level 0.0 is where the best charge margin is zero, so the mesh is the outer boundary
            ' of the isodistances.
            Dim mesh = m.Mesh(0.0, ctoken)
            ' Orange is only a placeholder colour; the post below applies m_color.
            Dim cm = New CADMesh(mesh, Color.Orange).transform(m_blast.InverseTransform)
            Dim bm = New AegisMesh(cm, My.Resources.UI_Strings.str_Advanced_Iso_Surface)
            bm.Type = AegisMesh.MeshType.BreakMesh

            syncContext.Post(Sub()
                                 ' A run cancelled by a restart or by closing the form posts nothing.
                                 If ctoken.IsCancellationRequested Then Return
                                 generateTokenSource = Nothing
                                 m_blast.BreakMesh = bm
                                 m_blast.BreakMesh.Color = m_color
                                 ' Volume is count times resolution cubed: 800 ore cells at 0.5
                                 ' give 800 × 0.125 = 100.
                                 m_lastOreVolumeBroken = Math.Pow(gridResolution, 3) * syncedAccumVolume
                                 m_lastHostRockVolumeBroken = Math.Pow(gridResolution, 3) * syncedAccum
                                 Me.okButton.Enabled = True

                                 For Each mesh In vrd.ErrorMeshes
                                     Dim errMesh = TryCast(mesh, AegisMesh)
                                     If errMesh Is Nothing Then Continue For
                                     m_meshList.Add(errMesh.transform(m_blast.InverseTransform))
                                 Next
                                 ' This flag makes SetFormToDefaultSize show the warning label
                                 ' instead of shrinking the form.
                                 m_lastPotentialVolumeErrors = vrd.ErrorMeshes.Count > 0
                                 SetFormToDefaultSize(False)
                             End Sub, Nothing)
        Catch oce As OperationCanceledException

            generateTokenSource = Nothing
        End Try

    End Sub

    Private Sub SetFormToDefaultSize(showProgressBar As Boolean)
        ' Size limits are scaled by the DPI factor from getDPI, so at 144 DPI a maximum height of
        ' 300 becomes 450.
        Dim maxHeight As Integer = Convert.ToInt32(Me.MaximumSize.Height * getDPI())
        Dim minHeight As Integer = Convert.ToInt32(Me.MinimumSize.Height * getDPI())

        If showProgressBar Then
            ' progress bar visible and warning label hidden
            ProgressBar1.Visible = True
            WarningLabel.Visible = False
            Me.Height = maxHeight
            okButton.Select()
            Exit Sub
        End If

        ' When there are potential errors the height is left as it is and only the warning
        ' replaces the progress bar.
        If m_lastPotentialVolumeErrors Then
            ProgressBar1.Visible = False
            WarningLabel.Visible = True
        Else
            WarningLabel.Visible = False
            ProgressBar1.Visible = False
            Me.Height = minHeight
        End If
        okButton.Select()
    End Sub

    Private Sub ReportProgress(syncContext As SynchronizationContext, status As String, progress As Integer)
        ' Unchanged status and percentage post nothing, which keeps the many slice and mesher
        ' callbacks from flooding the UI queue.
        If status = m_status And progress = m_progress Then Exit Sub
        m_status = status
        m_progress = progress
        ' The posted overload reads the fields when it runs, so it shows the latest values, not
        ' those at the time of posting.
        syncContext.Post(AddressOf ReportProgress, Nothing)
    End Sub


    Private Sub ReportProgress(o As Object)
        Me.ProgressBar1.Text = m_status
        ' Clamped to 0–100 before it reaches the progress bar.
        Me.ProgressBar1.Value = Math.Min(100, Math.Max(0, m_progress))
    End Sub

    Private Function getDPI() As Single
        Using g As Graphics = Me.CreateGraphics
            ' The factor is relative to 96 DPI, so 96 DPI gives 1.
            Return g.DpiX / 96
        End Using
    End Function


    Private Sub FormHelpRequested(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_GENERATE_ISOSURFACE_WINDOW)
    End Sub

    ''' <summary>
    ''' One grid row per explosive; the form's handler on PropertyChanged turns an accepted distance
    ''' edit into a new generation.
    ''' </summary>
    Private Class ExplosiveIsodistance
        Implements INotifyPropertyChanged

        Public Sub New(newExplosiveId As String, newDistance As Double)
            m_explosiveID = newExplosiveId
            m_distance = newDistance
        End Sub

        Private m_explosiveID As String
        Private m_distance As Double
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Public Const DistancePropertyName As String = "Distance"

        Public ReadOnly Property ExplosiveID As String
            Get
                Return m_explosiveID
            End Get
        End Property


        Public Property Distance As Double
            Get
                Return m_distance
            End Get
            Set(value As Double)
                ' Values of 0.001 or less, and Double.MaxValue, are silently ignored and raise no
                ' event, so the grid keeps the old distance.
                If value > 0.001 And value < Double.MaxValue Then
                    m_distance = value
                    OnPropertyChanged("Distance")
                End If
            End Set
        End Property

        Private Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    Private Sub Inflate()
        ' Every explosive row starts with the one saved distance, or 2.0 when none is stored.
        Dim distance As Double = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, BlastKey, 2.0)
        ' Distinct relies on Explosive equality, so charges that share an explosive share one row
        ' and one isodistance.
        Dim groupingList = m_blast.Charges.Select(Function(charge) charge.Explosive).Distinct
        m_gridSource = New BindingList(Of ExplosiveIsodistance)
        m_excludedIsodistances = New Dictionary(Of Explosive, ExplosiveIsodistance)

        For Each key As Explosive In groupingList
            Dim distanceSource As ExplosiveIsodistance
            If m_excludedIsodistances.ContainsKey(key) = False Then
                distanceSource = New ExplosiveIsodistance(key.ID, distance)
                AddHandler distanceSource.PropertyChanged, AddressOf Me.AdvancedIsosurfaceForm_PropertyChanged
                m_gridSource.Add(distanceSource)
                m_excludedIsodistances.Add(key, distanceSource)
            End If
        Next

        IsoDistanceGridControl.PrimaryGrid.DataSource = m_gridSource

        'Setup Isodistance Units
        Dim unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.FEET, UUBase.Common.Math.Units.Length.Unit.INCH)
        Me.IsoDistanceGridControl.PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Explosive) With {
            .DataPropertyName = "ExplosiveID",
            .ReadOnly = True,
            .AutoSizeMode = ColumnAutoSizeMode.Fill,
            .MinimumWidth = 75})
        ' The distance column is editable and bound to Distance, so edits pass through the
        ' setter's range check.
        Me.IsoDistanceGridControl.PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Isodistance) With _
          {.DataPropertyName = "Distance",
          .ReadOnly = False,
          .AutoSizeMode = ColumnAutoSizeMode.Fill,
          .MinimumWidth = 75,
          .RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.ToNearestHundredth, 0.01),
          .UnitConverter = unitConverter,
          .DisplayUnitsInHeader = True,
          .DisplayBaseUnits = _global.ActiveProject.Metric})
    End Sub
End Class
