' Lets the user choose the surface that bounds a blast's broken rock by giving an isovalue, a
' target volume or a target tonnage for the blast's scalar field, then meshes that surface and
' reports its ore and host rock volumes. The IsoValue, Volume and Tonnage setters clear the other
' two to NaN and call CalculateIsoValue. CalculateIsoValue cancels and joins any running worker,
' then starts a thread for whichever of the three is still a number, isovalue first. The volume
' and tonnage workers bisect for an isovalue and post it back to IsoValue, so every solved request
' ends in GetFieldForIsovalue, which posts the new break mesh and volumes to the UI thread through
' the captured SynchronizationContext. The blast's mesh and volumes are saved at construction and
' put back on closing unless OK was clicked; OK also stores the isovalue for the next opening.
Imports DevComponents.DotNetBar
Imports Aegis.Common
Imports Aegis.Extensions
Imports UUBase.Common.Math.Geometry

Public Class MeshFieldForm2

#Region "Fields"

    ''' <summary>
    ''' Enabled once a non-empty blast has loaded, and handed on to BestFitForm2.
    ''' </summary>
    Private _mainView As UU_CAD.CADViewportControl

    ''' <summary>
    ''' The blast whose field is meshed; each finished mesh run overwrites its BreakMesh, broken
    ''' volumes and error flag, and closing without OK restores them.
    ''' </summary>
    Private _newMeshBreak As Blast

    ''' <summary>
    ''' Cancellation token source for the current calculation of the field.
    ''' </summary>
    Private _manualIsoCancellationToken As Threading.CancellationTokenSource

    ''' <summary>
    ''' The thread on which the current calculation of the field is performed.
    ''' </summary>
    Private _manualIsoThread As Threading.Thread

    ''' <summary>
    ''' The ID for the state to save in this form.
    ''' </summary>
    Private Const IsoValueStateId As String = "MESH_FIELD_ISOVALUE"

    ''' <summary>
    ''' True if 'Ok' button was clicked and the value was set.
    ''' </summary>
    Private _okButtonClicked As Boolean

    ''' <summary>
    ''' True once the form has been loaded with a blast that is not empty.
    ''' </summary>
    Private _formLoaded As Boolean

    ''' <summary>
    ''' A <see cref="StateManager"/> for this form.
    ''' </summary>
    Private _stateManager As StateManager

    ''' <summary>
    ''' The <see cref="Mesh"/> that resulted from the calculation of a field with a manually entered isovalue.
    ''' </summary>
    Private _resultingMeshFromManualIso As UUBase.Common.Math.Geometry.Mesh

    ''' <summary>
    ''' The <see cref="Threading.SynchronizationContext"/> for the UI thread.
    ''' </summary>
    Private _SyncContext As Threading.SynchronizationContext

    ''' <summary>
    ''' True if the tonnage is updated together with the volume once a mesh has been generated.
    ''' </summary>
    Private _generatingFieldForCost As Boolean

    ''' <summary>
    ''' The break mesh of the blast before this form changed it.
    ''' </summary>
    Private _originalBreakMesh As AegisMesh

    ''' <summary>
    ''' The broken ore volume of the blast before this form changed it.
    ''' </summary>
    Private _originalOreVolume As Double

    ''' <summary>
    ''' The broken host rock volume of the blast before this form changed it.
    ''' </summary>
    Private _originalHostRockVolume As Double

    ''' <summary>
    ''' The potential volume errors flag of the blast before this form changed it.
    ''' </summary>
    Private _originalPotentialVolumeErrors As Boolean

    ''' <summary>
    ''' A list of <see cref="AegisMesh">Meshes</see> excluded for computation due to missing boundaries.
    ''' </summary>
    Private _invalidMeshes As List(Of AegisMesh)

    ''' <summary>
    ''' The tolerance used when comparing values.
    ''' </summary>
    Private Const Epsilon As Double = 0.0001

#End Region

#Region "Properties"

    Public Const TONNAGE_PROPERTY_IDENTIFIER As String = "Tonnage"

    ''' <summary>
    ''' Gets or sets the tonnage for the top <see cref="ScalarFieldEntity">field</see>.
    ''' </summary>
    Public Property Tonnage As Double
        Get
            Return _tonnage
        End Get
        Set(value As Double)
            ' NaN never equals NaN, so clearing an already cleared tonnage still enters here and
            ' rewrites the box, but starts nothing.
            If _tonnage <> value Then
                _tonnage = value
                tonnageUnitNumericDisplayTextbox.Value = _tonnage
                ' A number makes tonnage the target: isovalue and volume are cleared so that
                ' CalculateIsoValue picks the tonnage solver.
                If Not Double.IsNaN(_tonnage) Then
                    IsoValue = Double.NaN
                    Volume = Double.NaN
                    CalculateIsoValue()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' NaN marks tonnage as not the current target; the other two setters clear it whenever an
    ''' isovalue or volume is set.
    ''' </summary>
    Private _tonnage As Double

    Public Const SCALAR_WHITE_PROPERTY_IDENTIFIER As String = "ScalarWhite"

    ''' <summary>
    ''' Gets or sets the scalar white value for viewing the field.
    ''' </summary>
    Public Property ScalarWhite As Single
        Get
            Return _scalarWhite
        End Get
        Set(value As Single)
            If _scalarWhite <> value Then
                _scalarWhite = value
                ' The slider is logarithmic: position = 100·ln(white)/ln(max), clamped to 0..100,
                ' so max 1000 and white 100 give 100·2/3, shown as 67. Fields whose maximum is 0.1
                ' or less leave the slider where it is.
                If _newMeshBreak.Field.MaxValue > 0.1 Then
                    whiteSlider.Value =
                            Math.Max(0, Math.Min(100, CInt(100 * Math.Log(_scalarWhite) / Math.Log(_newMeshBreak.Field.MaxValue))))
                End If
                ' The field's white value and the top of the scale are set even when the slider is
                ' not moved.
                _newMeshBreak.Field.WhiteValue = _scalarWhite
                HeatMapScale1.MaxValue = _scalarWhite
            End If
        End Set
    End Property

    Private _scalarWhite As Single

    Public Const ISO_VALUE_PROPERTY_IDENTIFIER As String = "IsoValue"

    ''' <summary>
    ''' Gets or sets the <see cref="ScalarFieldEntity.IsoValue">isovalue</see> for the top <see cref="ScalarFieldEntity">field</see>.
    ''' </summary>
    Public Property IsoValue As Double
        Get
            Return _isoValue
        End Get
        Set(value As Double)
            If (Double.IsNaN(value) Xor Double.IsNaN(_isoValue)) OrElse Math.Abs(_isoValue - value) > Epsilon Then
                ' Numbers at or below the field's boundary maximum are dropped without notice, and
                ' NaN passes because any comparison with NaN is False. With a boundary maximum of
                ' 2.0, a value of 1.5 is ignored and 2.5 is taken.
                If Not (value <= _newMeshBreak.Field.MaxBoundaryValue) Then
                    _isoValue = value
                    isoValueUnitNumericDisplayTextbox.Value = _isoValue
                    HeatMapScale1.Value = _isoValue
                    ' Volume and Tonnage set to NaN start nothing, since their setters only
                    ' calculate for numbers, so the one CalculateIsoValue below runs with this
                    ' isovalue.
                    If Not Double.IsNaN(_isoValue) Then
                        Volume = Double.NaN
                        Tonnage = Double.NaN
                        CalculateIsoValue()
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' NaN while a volume or tonnage is the target; CalculateIsoValue checks this field before the
    ''' other two.
    ''' </summary>
    Private _isoValue As Double

    Public Const VOLUME_PROPERTY_IDENTIFIER As String = "Volume"

    ''' <summary>
    ''' Gets or sets the volume for the top <see cref="ScalarFieldEntity">field</see>.
    ''' </summary>
    Public Property Volume As Double
        Get
            Return _volume
        End Get
        Set(value As Double)
            ' The first clause lets NaN clear a held number and a number replace NaN. Otherwise
            ' the change must exceed Epsilon.
            If (Double.IsNaN(value) Xor Double.IsNaN(_volume)) OrElse Math.Abs(_volume - value) > Epsilon Then
                _volume = value
                volumeUnitNumericDisplayTextbox.Value = _volume
                ' Clearing IsoValue matters: CalculateIsoValue prefers a numeric isovalue, so
                ' without this it would mesh the old isovalue instead of solving for this volume.
                If Not Double.IsNaN(_volume) Then
                    IsoValue = Double.NaN
                    Tonnage = Double.NaN
                    CalculateIsoValue()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds either the target volume or, after a mesh run, the volume that mesh encloses.
    ''' </summary>
    Private _volume As Double

    ''' <summary>
    ''' The module that calculates the ore and host rock volumes of the field.
    ''' </summary>
    Private _constraintCalculationModule As VolumeCalculationModule

    ''' <summary>
    ''' The text last shown on the progress bar.
    ''' </summary>
    Private _progressText As String

    ''' <summary>
    ''' The percentage last shown on the progress bar.
    ''' </summary>
    Private _progressPercentage As Integer

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The break mesh of the blast from its field, shown in the viewport; the blast's mesh and
    ''' volumes as they are now come back unless OK is clicked.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, blast As Blast, viewport As UU_CAD.CADViewportControl, stateManager As StateManager)
        MyBase.New(globalSettings)
        InitializeComponent()
        _newMeshBreak = blast
        _mainView = viewport
        _stateManager = stateManager
        ' Captured on the thread that builds the form, so the workers can post results and
        ' progress back to it.
        _SyncContext = Threading.SynchronizationContext.Current
        ' Saved before any run sets BreakMesh to Nothing; MeshFieldWindowFormClosing and
        ' BestFitButtonClick write these back.
        _originalBreakMesh = blast.BreakMesh
        _originalOreVolume = blast.OreVolumeBroken
        _originalHostRockVolume = blast.HostRockVolumeBroken
        _originalPotentialVolumeErrors = blast.PotentialVolumeErrors
        AddHandler Load, AddressOf MeshFieldWindow_Load
        AddHandler FormClosing, AddressOf MeshFieldWindowFormClosing
    End Sub

    ''' <summary>
    ''' Ties the form to the blast's field before the first solve: the colour scale and white slider
    ''' from the field's white value (its maximum when none is set), volume and tonnage cleared, and
    ''' the isovalue to start from: the one last accepted with OK (kept in the global string map),
    ''' else the field's white value, else the middle of the field's range above its boundary
    ''' maximum; a start value is always above that maximum (the IsoValue setter refuses others).
    ''' </summary>
    Private Shared Sub AttachBlast(form As MeshFieldForm2, blast As Blast)
        If form._invalidMeshes Is Nothing Then form._invalidMeshes = New List(Of AegisMesh)
        ' The designer leaves the boxes without the rounding their Validated handlers compare with.
        form.isoValueUnitNumericDisplayTextbox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01)
        form.volumeUnitNumericDisplayTextbox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.1)
        form.tonnageUnitNumericDisplayTextbox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.1)
        ' The backing fields are cleared directly rather than through the setters, so this reset
        ' starts no calculation.
        form._volume = Double.NaN
        form._tonnage = Double.NaN
        form._isoValue = Double.NaN
        form.volumeUnitNumericDisplayTextbox.Value = Double.NaN
        form.tonnageUnitNumericDisplayTextbox.Value = Double.NaN
        ' Without a blast or field, all three values stay NaN and no start isovalue is chosen.
        If blast Is Nothing OrElse blast.Field Is Nothing Then Return
        Dim field = blast.Field

        form.HeatMapScale1.MinValue = 0
        form.ScalarWhite = If(field.WhiteValue > 0, field.WhiteValue, field.MaxValue)

        Dim lowest As Double = field.MaxBoundaryValue
        Dim highest As Double = field.MaxValue
        Dim start As Double = Double.NaN
        Dim saved As String = Nothing
        Dim parsed As Double
        ' A saved value must parse in the invariant culture, the one OkButtonClick writes it in,
        ' and must lie in (lowest, highest]. For lowest 2 and highest 10, a saved 12 is refused,
        ' then a white value of 5 is taken, or failing that the midpoint 6.
        If form._global IsNot Nothing AndAlso form._global.StringMap.TryGetValue(IsoValueStateId, saved) AndAlso
           Double.TryParse(saved, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, parsed) AndAlso
           parsed > lowest AndAlso parsed <= highest Then
            start = parsed
        ElseIf field.WhiteValue > lowest AndAlso field.WhiteValue <= highest Then
            start = field.WhiteValue
        ElseIf highest > lowest Then
            start = (lowest + highest) / 2
        End If
        ' _formLoaded is still False here, so the setter's CalculateIsoValue returns at once;
        ' MeshFieldWindow_Load starts the first run after this returns.
        form.IsoValue = start
    End Sub

    Private Sub MeshFieldWindow_Load(sender As Object, e As EventArgs)
        AttachBlast(Me, _newMeshBreak)

        ' An empty blast leaves _formLoaded False, so no later change on this form ever starts a
        ' calculation.
        If UUBase.Common.Core.BlastExtensions.IsEmpty(_newMeshBreak) Then Return

        _formLoaded = True
        _mainView.Enabled = True
        CalculateIsoValue()
    End Sub

    Private Sub OkButtonClick(sender As Object, e As EventArgs) Handles okButton.Click
        ' Stored in the invariant culture so AttachBlast can parse it back in any locale.
        ' CalculateIsoValue disables OK, and only a finished mesh run enables it again.
        _global.StringMap(IsoValueStateId) = isoValueUnitNumericDisplayTextbox.Value.ToString(Globalization.CultureInfo.InvariantCulture)
        _okButtonClicked = True
        Close()
    End Sub

    ''' <summary>
    ''' Leaves _okButtonClicked False, so closing puts back the blast's original mesh and volumes.
    ''' </summary>
    Private Sub AbortButtonClick(sender As Object, e As EventArgs) Handles abortButton.Click
        _okButtonClicked = False
        Close()
    End Sub

    Private Sub MeshFieldWindowFormClosing(sender As Object, e As FormClosingEventArgs)
        ' Cancelling first makes every pending result post see a cancelled token and skip, so no
        ' late mesh can overwrite what is restored below.
        If _manualIsoCancellationToken IsNot Nothing Then
            _manualIsoCancellationToken.Cancel()
        End If

        ' Any close other than through OK, including the window's close box or Cancel on a
        ' solver's dialog, reaches the restore below.
        If _okButtonClicked Then Return

        ' Restore the break mesh and volumes the blast had before.
        _newMeshBreak.BreakMesh = _originalBreakMesh
        _newMeshBreak.OreVolumeBroken = _originalOreVolume
        _newMeshBreak.HostRockVolumeBroken = _originalHostRockVolume
        _newMeshBreak.PotentialVolumeErrors = _originalPotentialVolumeErrors
    End Sub

    Private Sub CalculateIsoValueForManualVs(sender As Object, e As EventArgs) Handles isoValueUnitNumericDisplayTextbox.Validated
        ' Entries at or below the boundary maximum would be dropped by the IsoValue setter, so the
        ' box is moved one rounding step above it. A boundary maximum of 3.456 with steps of 0.01
        ' gives 3.466, shown as 3.47.
        If isoValueUnitNumericDisplayTextbox.Value <= _newMeshBreak.Field.MaxBoundaryValue Then
            MessageBox.Show(Me,
                            String.Format(My.Resources.UI_Strings.str_The_value_would_result_in_mesh_that,
                                          isoValueUnitNumericDisplayTextbox.Value.ToString("0.0")),
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            isoValueUnitNumericDisplayTextbox.Value = isoValueUnitNumericDisplayTextbox.RoundingProvider.Round(
                _newMeshBreak.Field.MaxBoundaryValue + isoValueUnitNumericDisplayTextbox.RoundingProvider.RoundTo)
        End If

        ' Both sides are rounded the way the box shows them, so leaving the box unchanged does not
        ' restart a calculation over a difference the user cannot see.
        If Math.Abs(isoValueUnitNumericDisplayTextbox.RoundingProvider.Round(isoValueUnitNumericDisplayTextbox.Value) -
                    isoValueUnitNumericDisplayTextbox.RoundingProvider.Round(_isoValue)) > Epsilon Then
            IsoValue = isoValueUnitNumericDisplayTextbox.Value
        End If
    End Sub

    Private Sub HeatMapScaleValueSelected(sender As Object, e As CalteNor.HeatMapScale.ValueSelectedEventArgs) Handles HeatMapScale1.ValueSelected
        ' Picks on the scale go through the same setter, so a pick at or below the boundary
        ' maximum is dropped.
        IsoValue = e.Value
    End Sub

    Private Sub BestFitButtonClick(sender As Object, e As EventArgs) Handles bestFitButton.Click
        ' Restore the original break mesh before fitting.
        _newMeshBreak.BreakMesh = _originalBreakMesh

        ' The best-fit form gets the same blast, viewport and state manager, with the original
        ' break mesh already back in place.
        CloseAndShowNewChild(New BestFitForm2(_global, _newMeshBreak, _mainView, _stateManager))
    End Sub

    Private Sub WhiteSlider_ValueChanged(sender As Object, e As EventArgs) Handles whiteSlider.ValueChanged
        ' Inverse of the ScalarWhite mapping: white = max^(position/100), so max 1000 at position
        ' 67 gives about 102.
        Dim y As Double = whiteSlider.Value / 100
        ScalarWhite = CSng(_newMeshBreak.Field.MaxValue ^ y)
    End Sub

    ''' <summary>
    ''' Sets the volume when the user has entered a different volume.
    ''' </summary>
    Private Sub VolumeUnitNumbericDisplayTextboxValidated(sender As Object, e As EventArgs) Handles volumeUnitNumericDisplayTextbox.Validated
        ' Same rounded comparison as the isovalue box, at this box's 0.1 step; a changed volume
        ' starts a volume solve.
        If Math.Abs(volumeUnitNumericDisplayTextbox.RoundingProvider.Round(volumeUnitNumericDisplayTextbox.Value) -
                    volumeUnitNumericDisplayTextbox.RoundingProvider.Round(_volume)) > Epsilon Then
            Volume = volumeUnitNumericDisplayTextbox.Value
        End If
    End Sub

    Private Sub TonnageUnitNumericDisplayTextboxValidated(sender As Object, e As EventArgs) Handles tonnageUnitNumericDisplayTextbox.Validated
        ' A tonnage that differs after rounding to 0.1 starts a tonnage solve through the Tonnage
        ' setter.
        If Math.Abs(tonnageUnitNumericDisplayTextbox.RoundingProvider.Round(tonnageUnitNumericDisplayTextbox.Value) -
                    tonnageUnitNumericDisplayTextbox.RoundingProvider.Round(_tonnage)) > Epsilon Then
            Tonnage = tonnageUnitNumericDisplayTextbox.Value
        End If
    End Sub


#Region "Common Methods"

#Region "Utilities"

    Private Sub ShowHelpLink(sender As Object, e As MarkupLinkClickEventArgs) Handles WarningLabel1.LinkClicked

        ' The href names are the link targets that ShowWireframeWarning puts into its message.
        Select Case e.HRef
            Case "wireframes"
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)
            Case "excluded_meshes"
                ' Shows the meshes the last isovalue run reported as error meshes.
                Dim meshFieldSummaryForm = _
                    New MeshPropertiesForm(_global, _invalidMeshes, My.Resources.UI_Strings.str_Invalid_Meshes)

                meshFieldSummaryForm.Show(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the warning that links to the excluded meshes and the wireframe help.
    ''' </summary>
    Private Sub ShowWireframeWarning()
        WarningLabel1.Image = NotificationLabel.ImageType.Warning
        ' The two arguments are the link targets ShowHelpLink switches on.
        WarningLabel1.Message = String.Format(My.Resources.UI_Strings.str_The_field_was_generated_using_an_href1, "excluded_meshes", "wireframes")
    End Sub

#End Region

#End Region

#Region "Manual Isovalue"

    Private Sub CalculateIsoValue()
        ' Setter calls made before loading, or for an empty blast, stop here.
        If Not _formLoaded Then Return

        ' Built from the project's void and contact meshes on the first run and reused for every
        ' later one.
        If _constraintCalculationModule Is Nothing Then
            _constraintCalculationModule =
                New VolumeCalculationModule(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void),
                                    _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact))
        End If

        ' Only the isovalue run adds to this list, so after each request it holds the error meshes
        ' of the last mesh built.
        _invalidMeshes.Clear()
        SetProgress(True)
        ' OK stays disabled until a mesh for the new request is posted.
        okButton.Enabled = False
        ProgressBar1.Value = 0

        _newMeshBreak.BreakMesh = Nothing

        ' A token that is not Nothing means a worker may still be running; finished or failed runs
        ' set it to Nothing.
        If _manualIsoCancellationToken IsNot Nothing Then
            ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting
            ' DoEvents repaints the label but can also run queued posts, one of which may clear
            ' the token; that is why the token is checked again below.
            Application.DoEvents()

            'We cancel if we aren't calculating with the most recent value
            If _manualIsoCancellationToken IsNot Nothing Then _manualIsoCancellationToken.Cancel()
            ' Blocks the UI thread until the cancelled worker has exited, before a new one is
            ' started.
            _manualIsoThread.Join()
        End If

        ' CalculateIsoValue is reached only from setters, UI handlers and posted lambdas, so this
        ' is again the UI context.
        _SyncContext = Threading.SynchronizationContext.Current

        ' Start the additional work on a new thread.
        _manualIsoCancellationToken = New Threading.CancellationTokenSource()

        ' The order sets precedence: a number in _isoValue wins even when _volume also holds one,
        ' which is the state after GetFieldForIsovalue posts its volume.
        If Not Double.IsNaN(_isoValue) Then
            _manualIsoThread = New Threading.Thread(AddressOf GetFieldForIsovalue)
        ElseIf Not Double.IsNaN(_volume) Then
            _manualIsoThread = New Threading.Thread(AddressOf GetFieldForVolumeGivenConstraintModule)
        ElseIf Not Double.IsNaN(_tonnage) Then
            _manualIsoThread = New Threading.Thread(AddressOf GetFieldForTonnageGivenConstraintModule)
        End If

        _manualIsoThread.Start()

    End Sub

    ''' <summary>
    ''' Creates a field for manual isovalue.
    ''' </summary>
    Private Sub GetFieldForIsovalue()
        Try
            ' Read once, so this run keeps its own token after the field is cleared or replaced by
            ' a newer request.
            Dim currentToken = _manualIsoCancellationToken.Token

            'Extract boolean grid from ScalarFieldEntity
            Dim newBooleanGrid As BooleanGrid = _
                _newMeshBreak.Field.ExtractBooleanGridBelowThreshold(CSng(_isoValue), currentToken)

            ' Generate mesh
            Dim volumes As VolumeCalculationModule.VolumeCalculationResults =
                _constraintCalculationModule.GetOreVsHostRockVolumes(newBooleanGrid, currentToken)


            _invalidMeshes.AddRange(volumes.ErrorMeshes)

            Dim selectedField As ScalarFieldEntity = _newMeshBreak.Field
            ' One value per grid node, URes × VRes × WRes; a 10×20×5 field gives 1000.
            Dim nElements As Integer = selectedField.URes * selectedField.VRes * selectedField.WRes

            'Ensure that any no-data values may be meshed, i.e. that isoheight is in the range of the field.
            'We are interested in values NaN for which the heightMap will be NaN, instead we will set them to (_isoValue/2)
            Dim heightMap(nElements - 1) As Single

            For i As Integer = 0 To nElements - 1
                If Not Single.IsNaN(selectedField.Data(i)) Then
                    heightMap(i) = selectedField.Data(i)
                Else
                    ' No-data cells take half the isovalue, so for an isovalue of 4 they become 2.
                    heightMap(i) = CSng(0.5 * _isoValue)
                End If
            Next

            'Establish new Mesher for the ScalarField,
            'and create a Mesh with the isovalue
            Dim newMesher As Mesher = _
                New Mesher(selectedField.Origin, selectedField.U, selectedField.V, selectedField.W,
                           selectedField.URes, selectedField.VRes, selectedField.WRes, heightMap)

            ' Mesher progress reaches the UI only through ReportProgress, which skips repeated
            ' values and posts the rest.
            AddHandler newMesher.Progress, Sub(ratio As Double) ReportProgress(_SyncContext, My.Resources.UI_Strings.str_Meshing_Isosurface, CInt(100 * ratio))
            Dim resultingMesh As UUBase.Common.Math.Geometry.Mesh = newMesher.Mesh(CSng(_isoValue), currentToken)

            'Show the results on the UI thread
            _SyncContext.Post(Sub()
                                  ' A cancelled run shows nothing, so a closed form or a newer
                                  ' request keeps its own state.
                                  If currentToken.IsCancellationRequested Then Return
                                  ProgressBar1.Text = My.Resources.UI_Strings.str_Complete
                                  ProgressBar1.Value = 100
                                  Dim cadMesh As New UU_CAD.CADMesh(resultingMesh,
                                                                    If(_newMeshBreak.Color.IsEmpty,
                                                                       Color.Orange, _newMeshBreak.Color))
                                  _newMeshBreak.BreakMesh = New AegisMesh(cadMesh, My.Resources.UI_Strings.str_field_fit, AegisMesh.MeshType.Unspecified)
                                  _newMeshBreak.BreakMesh.Type = AegisMesh.MeshType.BreakMesh
                                  okButton.Enabled = True
                                  ' Setting the token to Nothing tells the next CalculateIsoValue
                                  ' there is no run to cancel or join.
                                  _manualIsoCancellationToken = Nothing

                                  ' The backing field is set directly, because the Volume setter
                                  ' would clear the isovalue and start a volume solve for the same
                                  ' surface.
                                  _volume = volumes.TotalVolume

                                  volumeUnitNumericDisplayTextbox.Value = _volume
                                  If _generatingFieldForCost Then
                                      ' Tonnage is ore volume × ore density, plus host rock volume
                                      ' × host rock density when the project has host rock. For
                                      ' example, 100 of ore at 2.7 and 50 of host rock at 2.5 give
                                      ' 270 + 125 = 395.
                                      Dim finalTonnage As Double = volumes.OreVolume * _global.ActiveProject.Ore.Density
                                      If _global.ActiveProject.HostRock IsNot Nothing Then
                                          finalTonnage +=
                                              volumes.HostRockVolume * _global.ActiveProject.HostRock.Density
                                      End If
                                      _tonnage = finalTonnage
                                      tonnageUnitNumericDisplayTextbox.Value = _tonnage
                                  End If
                                  ' Set field break mesh properties
                                  _newMeshBreak.OreVolumeBroken = volumes.OreVolume
                                  _newMeshBreak.HostRockVolumeBroken = volumes.HostRockVolume
                                  ' The blast is flagged when any mesh was excluded from the
                                  ' volume calculation.
                                  _newMeshBreak.PotentialVolumeErrors = volumes.ErrorMeshes.Count > 0

                                  ' Module warnings replace the label's text; otherwise the label
                                  ' is shown with its current text only when error meshes were
                                  ' found.
                                  If String.IsNullOrEmpty(_constraintCalculationModule.Warnings) Then
                                      SetProgress(False, volumes.ErrorMeshes.Count > 0)
                                  Else
                                      WarningLabel1.Message = _constraintCalculationModule.Warnings
                                      WarningLabel1.Image = NotificationLabel.ImageType.Warning
                                      SetProgress(False, True)
                                  End If
                              End Sub, Nothing)
        Catch ex As MissingWireframeException
            ' A failure after cancellation is treated as a cancel and shown nowhere.
            If _manualIsoCancellationToken.Token.IsCancellationRequested Then
                _manualIsoCancellationToken = Nothing
                Return
            End If
            _SyncContext.Post(Sub()
                                  WarningLabel1.Message = ex.Message
                                  WarningLabel1.Image = NotificationLabel.ImageType.Errors
                                  SetProgress(False, True)
                                  _manualIsoCancellationToken = Nothing
                              End Sub, Nothing)
        Catch ex As OperationCanceledException
            ' if cancelled - do nothing.
            _manualIsoCancellationToken = Nothing
        End Try
    End Sub

    Private Sub GetFieldForTonnageGivenConstraintModule()
        Try
            Dim currentToken As Threading.CancellationToken =
                _manualIsoCancellationToken.Token

            Dim selectedField As ScalarFieldEntity = _newMeshBreak.Field
            ' The boundary maximum is the lowest isovalue the setter accepts, and the code treats
            ' the volumes there as the largest tonnage the field can give.
            Dim isoValueSliderEndpoint As Double = selectedField.MaxBoundaryValue

            selectedField.ExtractBooleanGridBelowThreshold(CSng(isoValueSliderEndpoint), currentToken)

            ' A cancel requested during the extraction ends the run here with
            ' OperationCanceledException.
            currentToken.ThrowIfCancellationRequested()

            ' Extract boolean grid from ScalarFieldEntity
            Dim newBooleanGrid As BooleanGrid =
                _newMeshBreak.Field.ExtractBooleanGridBelowThreshold(CSng(isoValueSliderEndpoint), currentToken)

            Dim endpointVolumes As VolumeCalculationModule.VolumeCalculationResults =
                _constraintCalculationModule.GetOreVsHostRockVolumes(newBooleanGrid, currentToken)

            ' A NaN total at the endpoint is reported like a missing wireframe, with the module's
            ' warnings as the message.
            If Double.IsNaN(endpointVolumes.TotalVolume) Then _
                Throw New MissingWireframeException(_constraintCalculationModule.Warnings)

            ' This is the tonnage for the endpoint when considering everything.
            Dim currentTonnage As Double = endpointVolumes.OreVolume * _global.ActiveProject.Ore.Density
            If _global.ActiveProject.HostRock IsNot Nothing Then
                currentTonnage += endpointVolumes.HostRockVolume * _global.ActiveProject.HostRock.Density
            End If

            'First, check to see if the requested tonnage can be reached at all.
            If currentTonnage < _tonnage Then
                ' The target exceeds the endpoint tonnage, so no isovalue in range reaches it, and
                ' the user is offered the endpoint instead.
                _SyncContext.Post(Sub()
                                      If currentToken.IsCancellationRequested Then Return
                                      ' The largest possible tonnage is offered, with the max value as the isovalue.
                                      Dim isoSolveResults As DialogResult =
                                          (MessageBox.Show(Me,
                                                          String.Format(My.Resources.
                                                                              UI_Strings.
                                                                              str_The_largest_possible_tonnage_for_this,
                                                                          TonnageString(currentTonnage),
                                                                          Environment.NewLine),
                                                           My.Resources.UI_Strings.str_Ageis_Error,
                                                           MessageBoxButtons.OKCancel,
                                                           MessageBoxIcon.Error))
                                      ' Cancel closes the form, which restores the blast's
                                      ' original mesh and volumes.
                                      If isoSolveResults = DialogResult.Cancel Then
                                          Close()
                                          Return
                                      End If
                                      ' The token is cleared before IsoValue starts a new run, so
                                      ' CalculateIsoValue skips its cancel-and-join path.
                                      _manualIsoCancellationToken = Nothing
                                      ' Epsilon lifts the value just past the boundary maximum,
                                      ' which the IsoValue setter would otherwise drop.
                                      IsoValue = isoValueSliderEndpoint + Epsilon
                                  End Sub, Nothing)
            Else
                ' The search bracket runs from the boundary maximum, the tonnage-rich end, to the
                ' field maximum.
                Dim isoValueLowerBoundForProgressBar As Double = selectedField.MaxValue

                Dim numberOfEstimatedIterations As Integer = 40
                ' Forty halvings shrink the bracket by 2^40, so a range of 2 to 10 ends about
                ' 7e-12 wide, finer than the Single the result is stored in.
                For iterationCount As Integer = 0 To numberOfEstimatedIterations - 1
                    Dim sliderMid As Double = 0.5 * (isoValueSliderEndpoint + isoValueLowerBoundForProgressBar)
                    ' Progress rises in steps of 2.5 percent, one per halving.
                    ReportProgress(_SyncContext,
                                   My.Resources.UI_Strings.str_Solving_for_Isovalue,
                                   CInt((100 * iterationCount) / numberOfEstimatedIterations))

                    ' Each halving checks for cancellation before its two costly calls.
                    currentToken.ThrowIfCancellationRequested()

                    ' Generate tonnage for midpoint.
                    newBooleanGrid =
                       _newMeshBreak.Field.ExtractBooleanGridBelowThreshold(CSng(sliderMid), currentToken)

                    Dim midTonnageVolumes As VolumeCalculationModule.VolumeCalculationResults =
                        _constraintCalculationModule.GetOreVsHostRockVolumes(newBooleanGrid, currentToken)

                    ' A NaN in any of the three volumes ends the search as a missing wireframe.
                    If Double.IsNaN(midTonnageVolumes.TotalVolume) OrElse Double.IsNaN(midTonnageVolumes.OreVolume) OrElse
                        Double.IsNaN(midTonnageVolumes.HostRockVolume) Then _
                        Throw New MissingWireframeException(_constraintCalculationModule.Warnings)

                    Dim makingTonnageTooLarge As Boolean = False

                    Dim temporaryVolume As Double = midTonnageVolumes.TotalVolume

                    currentTonnage = midTonnageVolumes.OreVolume * _global.ActiveProject.Ore.Density
                    If _global.ActiveProject.HostRock IsNot Nothing Then
                        currentTonnage += midTonnageVolumes.HostRockVolume * _global.ActiveProject.HostRock.Density
                    End If

                    'Second, check to see if the current tonnage is too large.
                    If _tonnage < currentTonnage Then makingTonnageTooLarge = True

                    ' Too much tonnage at the midpoint moves the boundary-side bound up to it,
                    ' since the search takes higher isovalues to enclose less; otherwise the other
                    ' bound comes down. With bounds 2 and 10 and 600 at midpoint 6 against a
                    ' target of 500, the next bracket is 6 to 10.
                    If makingTonnageTooLarge Then
                        isoValueSliderEndpoint = sliderMid
                    Else
                        isoValueLowerBoundForProgressBar = sliderMid
                    End If

                Next

                ' The answer is the middle of the last bracket.
                Dim resultingIsoValue As Single = CSng(0.5 * (isoValueSliderEndpoint + isoValueLowerBoundForProgressBar))

                _SyncContext.Post(Sub()
                                      If currentToken.IsCancellationRequested Then Return
                                      _manualIsoCancellationToken = Nothing
                                      ' IsoValue clears the target tonnage to NaN and starts the
                                      ' mesh run for the isovalue found.
                                      IsoValue = resultingIsoValue
                                  End Sub, Nothing)
            End If

        Catch ex As MissingWireframeException
            If _manualIsoCancellationToken.Token.IsCancellationRequested Then
                _manualIsoCancellationToken = Nothing
                Return
            End If
            _SyncContext.Post(Sub()
                                  WarningLabel1.Message = ex.Message
                                  WarningLabel1.Image = NotificationLabel.ImageType.Errors
                                  SetProgress(False, True)
                                  _manualIsoCancellationToken = Nothing
                              End Sub, Nothing)
        Catch ex As OperationCanceledException
            ' if cancelled - do nothing.
            _manualIsoCancellationToken = Nothing
        End Try
    End Sub

    Private Sub GetFieldForVolumeGivenConstraintModule()
        Try
            Dim currentToken As Threading.CancellationToken =
                _manualIsoCancellationToken.Token

            Dim selectedField As ScalarFieldEntity = _newMeshBreak.Field
            ' Same bracket as the tonnage solver, on total volume: the boundary maximum gives the
            ' largest volume the search can reach.
            Dim isoValueSliderEndpoint As Double = selectedField.MaxBoundaryValue

            selectedField.ExtractBooleanGridBelowThreshold(CSng(isoValueSliderEndpoint), currentToken)

            currentToken.ThrowIfCancellationRequested()

            ' Extract boolean grid from ScalarFieldEntity
            Dim newBooleanGrid As BooleanGrid =
                _newMeshBreak.Field.ExtractBooleanGridBelowThreshold(CSng(isoValueSliderEndpoint), currentToken)

            Dim boolVolumes As VolumeCalculationModule.VolumeCalculationResults =
                _constraintCalculationModule.GetOreVsHostRockVolumes(newBooleanGrid, currentToken)

            ' At the endpoint a NaN total or host rock volume counts as a missing wireframe;
            ' inside the loop only the total is checked.
            If Double.IsNaN(boolVolumes.TotalVolume) OrElse Double.IsNaN(boolVolumes.HostRockVolume) Then _
                Throw New MissingWireframeException(_constraintCalculationModule.Warnings)

            ' A target above the endpoint volume cannot be reached, so the user is offered the
            ' endpoint volume, or Cancel closes the form.
            If _volume > boolVolumes.TotalVolume Then
                _SyncContext.Post(Sub()
                                      If currentToken.IsCancellationRequested Then Return
                                      ' The largest possible volume is offered, with the max value as the isovalue.
                                      Dim isoSolveResults As DialogResult =
                                          (MessageBox.Show(Me,
                                                          String.Format(My.Resources.UI_Strings.str_The_largest_possible_volume_for_this, VolumeString(boolVolumes.TotalVolume), Environment.NewLine),
                                                           My.Resources.UI_Strings.str_Ageis_Error,
                                                           MessageBoxButtons.OKCancel,
                                                           MessageBoxIcon.Error))
                                      If isoSolveResults = DialogResult.Cancel Then
                                          Close()
                                          Return
                                      End If
                                      _manualIsoCancellationToken = Nothing
                                      ' Same Epsilon lift past the boundary maximum as in the
                                      ' tonnage solver.
                                      IsoValue = isoValueSliderEndpoint + Epsilon
                                  End Sub, Nothing)
            Else
                Dim isoValueLowerBoundForProgressBar As Double = selectedField.MaxValue

                Dim numberOfEstimatedIterations As Integer = 40
                For iterationCount As Integer = 0 To numberOfEstimatedIterations - 1
                    Dim sliderMid As Double = 0.5 * (isoValueSliderEndpoint + isoValueLowerBoundForProgressBar)

                    ReportProgress(_SyncContext, My.Resources.UI_Strings.str_Solving_for_Isovalue, CInt((100 * iterationCount) / numberOfEstimatedIterations))

                    currentToken.ThrowIfCancellationRequested()

                    ' Generate volume for midpoint.
                    newBooleanGrid =
                        _newMeshBreak.Field.ExtractBooleanGridBelowThreshold(CSng(sliderMid), currentToken)

                    Dim midTonnageVolumes As VolumeCalculationModule.VolumeCalculationResults =
                        _constraintCalculationModule.GetOreVsHostRockVolumes(newBooleanGrid, currentToken)

                    Dim makingGreaterValue As Boolean = False

                    If Double.IsNaN(midTonnageVolumes.TotalVolume) Then _
                        Throw New MissingWireframeException(_constraintCalculationModule.Warnings)

                    Dim temporaryVolume As Double = midTonnageVolumes.TotalVolume

                    ' A midpoint volume above the target moves the boundary-side bound up to the
                    ' midpoint, so 80 against a target of 60 sends the next midpoint higher.
                    If _volume < temporaryVolume Then makingGreaterValue = True

                    If makingGreaterValue Then
                        isoValueSliderEndpoint = sliderMid
                    Else
                        isoValueLowerBoundForProgressBar = sliderMid
                    End If

                Next

                Dim resultingIsoValue As Single = CSng(0.5 * (isoValueSliderEndpoint + isoValueLowerBoundForProgressBar))

                _SyncContext.Post(Sub()
                                      If currentToken.IsCancellationRequested Then Return
                                      _manualIsoCancellationToken = Nothing
                                      ' Setting IsoValue clears the target volume and meshes the
                                      ' isovalue found; that run's own post then shows the volume
                                      ' the mesh actually encloses.
                                      IsoValue = resultingIsoValue
                                  End Sub, Nothing)
            End If

        Catch ex As MissingWireframeException
            If _manualIsoCancellationToken.Token.IsCancellationRequested Then
                _manualIsoCancellationToken = Nothing
                Return
            End If
            _SyncContext.Post(Sub()
                                  WarningLabel1.Message = ex.Message
                                  WarningLabel1.Image = NotificationLabel.ImageType.Errors
                                  SetProgress(False, True)
                                  _manualIsoCancellationToken = Nothing
                              End Sub, Nothing)
        Catch ex As OperationCanceledException
            ' if cancelled - do nothing.
            _manualIsoCancellationToken = Nothing
        End Try
    End Sub

    Private Sub ReportProgress(context As Threading.SynchronizationContext, currentInstruction As String, nPercentage As Integer)
        ' Calls that repeat the last text and percentage are skipped, so the UI thread is not
        ' posted to once per mesher callback.
        If Not (currentInstruction = _progressText And nPercentage = _progressPercentage) Then
            _progressText = currentInstruction
            _progressPercentage = nPercentage

            ' The lambda reads the fields when it runs, not the arguments, so a post shows the
            ' latest progress at that moment.
            context.Post(Sub()
                             ProgressBar1.Text = _progressText
                             ProgressBar1.Value = Math.Min(100, Math.Max(0, _progressPercentage))
                         End Sub, Nothing)
        End If
    End Sub

    Private Sub ReportProgress(sender As Object, e As BestFitModule.ProgressEventArgs)
        ' Turns a best-fit ratio into a percentage; nothing is reported until a sync context has
        ' been captured.
        If _SyncContext IsNot Nothing Then
            ReportProgress(_SyncContext, My.Resources.UI_Strings.str_Computing_Best_Fit, CInt(100 * e.Ratio))
        End If
    End Sub

    Private Function TonnageString(tons As Double) As String
        ' Metric tonnage is printed as it is with the toe unit name; otherwise it is first
        ' converted from toe to ton_us. Both use one decimal and no space before the unit.
        If _global.ActiveProject.Metric Then
            Return tons.ToString("0.0") & UUBase.Common.Math.Units.Weight.getName(UUBase.Common.Math.Units.Weight.unit.toe)
        End If
        Return String.Format("{0}{1}", UUBase.Common.Math.Units.Weight.Convert(tons, UUBase.Common.Math.Units.Weight.unit.toe, UUBase.Common.Math.Units.Weight.unit.ton_us).ToString("0.0"),
                             UUBase.Common.Math.Units.Weight.getName(UUBase.Common.Math.Units.Weight.unit.ton_us))
    End Function

    Private Function VolumeString(volume As Double) As String
        ' Metric volumes use m3; other volumes are converted from m3 to ya3 first.
        If _global.ActiveProject.Metric Then
            Return volume.ToString("0.0") & UUBase.Common.Math.Units.Volume.getName(UUBase.Common.Math.Units.Volume.Unit.m3)
        End If
        Return String.Format("{0}{1}",
                             UUBase.Common.Math.Units.Volume.Convert(volume, UUBase.Common.Math.Units.Volume.Unit.m3, UUBase.Common.Math.Units.Volume.Unit.ya3).ToString("0.0"),
                             UUBase.Common.Math.Units.Volume.getName(UUBase.Common.Math.Units.Volume.Unit.ya3))
    End Function

#End Region

#Region "Progress Bar"

    ''' <summary>
    ''' Shows the progress bar, or when calculation has finished, the progress bar or the warning.
    ''' </summary>
    Private Sub SetProgress(enabled As Boolean, Optional showWarning As Boolean = False)
        ' While a run is in progress only the progress bar shows; once it ends, exactly one of the
        ' bar and the warning label is visible.
        If enabled Then
            ProgressBar1.Visible = True
            WarningLabel1.Visible = False
            Return
        End If

        If showWarning Then
            ProgressBar1.Visible = False
            WarningLabel1.Visible = True
        Else
            WarningLabel1.Visible = False
            ProgressBar1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Both print commands open the same preview.
    ''' </summary>
    Private Sub PrintButtonClick(sender As Object, e As EventArgs) Handles PrintButton.Click
        PrintMeshField()
    End Sub

    Private Sub PrintPreviewMenuItemClick(sender As Object, e As EventArgs) Handles PrintPreviewMenuItem.Click
        PrintMeshField()
    End Sub

    Private Sub CopyToClipboardMenuItemClick(sender As Object, e As EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyToClipboard()
    End Sub

    Private Sub PrintMeshField()
        ' The document is built from this form, with the project header's CreatedBy passed along.
        PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyToClipboard()
        ' The True argument keeps the capture on the clipboard after the application exits.
        Clipboard.SetDataObject(ScreenCapture.Capture(Me), True)
    End Sub

#End Region

#Region "Help Form"

    Private Sub MeshFieldWindowHelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_FIELD_WINDOW)
    End Sub

#End Region
#End Region

End Class
