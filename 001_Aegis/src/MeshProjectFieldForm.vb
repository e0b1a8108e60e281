' Lets the user pick an iso value for the active project's scalar field and previews the resulting
' iso-surface mesh among the project's CAD meshes while the dialog is open. Each accepted iso
' value, whether from the text box or the heat-map scale, goes through the IsoValue setter, which
' restarts a worker thread. The worker meshes the field grid and posts the finished mesh back to
' the UI thread through the captured SynchronizationContext. Only one run exists at a time,
' because a restart cancels and joins the previous thread and removes its mesh first. Closing
' cancels any run and removes the preview unless OK was accepted with an unused name.
Imports DevComponents.DotNetBar
Imports System.Threading
Imports Aegis.Common
Imports UUBase.Common.Math.Geometry
Imports UU_CAD

Public Class MeshProjectFieldForm

    Private CADViewportControl As UU_CAD.CADViewportControl

    Private cancellationTokenSource As CancellationTokenSource
    Private backgroundThread As Thread
    ''' <summary>
    ''' Key under which OK stores the chosen iso value, as an invariant-culture string, in the
    ''' global string map.
    ''' </summary>
    Private Const MESH_PROJECT_FIELD_ISOVALUE As String = "MESH_PROJECT_FIELD_ISOVALUE"
    ''' <summary>
    ''' Set only by OK when no other mesh has the chosen name; it tells the closing handler to leave
    ''' the preview mesh in the project.
    ''' </summary>
    Private exitFromclosing As Boolean
    ''' <summary>
    ''' Gates RestartBackgroundProcess and becomes True only in Load, so iso values set before the
    ''' form loads start no meshing run.
    ''' </summary>
    Private keepCadmeshOnClose As Boolean
    Private synchronizationContext As SynchronizationContext
    ''' <summary>
    ''' The preview mesh currently added to the project; each restart and each unaccepted close
    ''' removes it.
    ''' </summary>
    Private isoSurface As AegisMesh
    ''' <summary>
    ''' Last progress message and percent sent; they let repeated identical updates be skipped, and
    ''' the posted UI callback reads these fields rather than its own arguments.
    ''' </summary>
    Private currentMessage As String
    Private currentPercent As Integer

    ''' <summary>
    ''' Tolerance below which two iso values count as equal, so tiny edits do not restart the
    ''' meshing.
    ''' </summary>
    Const MINIMUM_REASONABLE_FIELDVALUE As Double = 0.0001

#Region "Constructor"

    ''' <summary>The iso-surface of the project's field, previewed in the viewport.</summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal viewport As UU_CAD.CADViewportControl)
        MyBase.New(globalSettings)
        InitializeComponent()
        CADViewportControl = viewport
        ' Captures the UI thread's context so the worker thread can post progress and results back
        ' to it.
        synchronizationContext = SynchronizationContext.Current
    End Sub
#End Region

#Region "Control and Constants"

    Public Const ISO_VALUE_PROPERTY_IDENTIFIER As String = "IsoValue"
    Dim _isoValue As Double

    Private Sub isoValueNumericTextBox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles isoValueNumericTextBox.Validated

        ' Iso values at or below the field's maximum boundary value are rejected. The box is reset
        ' one rounding step above it, so a boundary maximum of 2.3 with steps of 0.01 becomes
        ' 2.31.
        If isoValueNumericTextBox.Value <= _global.ActiveProject.Field.MaxBoundaryValue Then
            MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_The_value_would_result_in_mesh_that1, isoValueNumericTextBox.Value.ToString(Global.CalteNor.Common.NumericFormats.STANDARD_DECIMAL)), My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            isoValueNumericTextBox.Value = isoValueNumericTextBox.RoundingProvider.Round(_global.ActiveProject.Field.MaxBoundaryValue + (isoValueNumericTextBox.RoundingProvider.RoundTo))
        End If

        ' Compares against the rounded stored value, so a box showing the same rounded number does
        ' not trigger a new meshing run.
        If Not (Math.Abs(isoValueNumericTextBox.Value - isoValueNumericTextBox.RoundingProvider.Round(_isoValue)) > MINIMUM_REASONABLE_FIELDVALUE) Then
            Exit Sub
        End If
        IsoValue = isoValueNumericTextBox.Value
    End Sub

    Public Property IsoValue() As Double
        Get
            Return _isoValue
        End Get
        Set(ByVal value As Double)
            ' Exactly one NaN counts as a change, because NaN fails the Abs comparison. Values not
            ' above the boundary maximum are silently ignored here.
            If (Double.IsNaN(value) Xor Double.IsNaN(_isoValue)) OrElse Math.Abs(_isoValue - value) > MINIMUM_REASONABLE_FIELDVALUE Then
                If value > _global.ActiveProject.Field.MaxBoundaryValue Then
                    _isoValue = value
                    Me.isoValueNumericTextBox.Value = _isoValue
                    ' Updating the box and the heat map keeps both controls in step, whichever one
                    ' supplied the value.
                    HeatMapScale1.Value = _isoValue
                    RestartBackgroundProcess()
                End If
            End If
        End Set
    End Property

    Private Sub isoValue_ValueSelected(sender As Object, e As CalteNor.HeatMapScale.ValueSelectedEventArgs) Handles HeatMapScale1.ValueSelected
        IsoValue = e.Value
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        DoPrint()
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyToClipboard()
    End Sub

    Private Sub btnPrintPreview_Click(sender As Object, e As EventArgs) Handles PrintPreviewMenuItem.Click
        DoPrint()
    End Sub

    Private Sub DoPrint()
        PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyToClipboard()
        Clipboard.SetDataObject(ScreenCapture.Capture(Me), True)
    End Sub

    ''' <summary>
    ''' Implementation requires_displaying_fields_logarithmically
    ''' </summary>
    Private Sub whiteSlider_ValueChanged(sender As Object, e As EventArgs) Handles whiteSlider.ValueChanged

        Dim lggrWhiteSingel As Double = whiteSlider.Value / 100.00
        ' The slider sets an exponent from 0 to 1, so white scales logarithmically: with a field
        ' maximum of 1000, slider 50 gives 1000^0.5 ≈ 31.6.
        ScalarWhite = CSng((_global.ActiveProject.Field.MaxValue ^ lggrWhiteSingel))

    End Sub

    Public Property ScalarWhite As Single
        Get
            Return _scalarWhite
        End Get
        Set(value As Single)
            ' The equality check stops the slider-to-property feedback loop once writing the
            ' slider maps back to the same value.
            If _scalarWhite = value Then Exit Property
            _scalarWhite = value

            If _global.ActiveProject.Field.MaxValue > 0.1 Then ' Be careful in the case of zero max value, as we can't take log of zero
                ' This inverts the slider mapping (100·log 31.6 / log 1000 ≈ 50), rounded and
                ' clamped to the slider's 0 to 100 range.
                whiteSlider.Value = Math.Max(0, Math.Min(100, CInt(100 * Math.Log(_scalarWhite) / Math.Log(_global.ActiveProject.Field.MaxValue))))
            End If

            _global.ActiveProject.Field.WhiteValue = _scalarWhite
            HeatMapScale1.MaxValue = _scalarWhite
        End Set
    End Property

    Public Const SCALAR_WHITE_PROPERTY_IDENTIFIER As String = "ScalarWhite"
    Dim _scalarWhite As Single

#End Region


#Region "Background Process"

    Private Sub RestartBackgroundProcess()
        If keepCadmeshOnClose Then
            ' OK stays disabled until the new run posts its mesh.
            okButton.Enabled = False
            ProgressBar1.Value = 0
            If cancellationTokenSource IsNot Nothing Then
                ProgressBar1.StatusText = My.Resources.UI_Strings.str_Restarting
                ' DoEvents repaints the "restarting" status before Join blocks the UI thread until
                ' the old worker exits.
                Application.DoEvents()
                If cancellationTokenSource IsNot Nothing Then cancellationTokenSource.Cancel()
                backgroundThread.Join()
            End If
            If isoSurface IsNot Nothing Then
                ' The old preview is removed before the new run, so at most one preview mesh sits
                ' in the project.
                _global.ActiveProject.CADMeshes.Remove(isoSurface)
            End If
            synchronizationContext = System.Threading.SynchronizationContext.Current
            cancellationTokenSource = New CancellationTokenSource()
            backgroundThread = New Thread(AddressOf DoIsoSurfaceMesh)
            backgroundThread.Start()
        End If
    End Sub

    Private Sub Model_Mesh_ProgressUpdated(sender As Object, e As BestFitModule.ProgressEventArgs)
        If synchronizationContext IsNot Nothing Then
            SendProgressUpdate(synchronizationContext, My.Resources.UI_Strings.str_Computing_Best_Fit, CInt(100 * e.Ratio))
        End If
    End Sub

    Private Sub SendProgressUpdate(context As SynchronizationContext, message As String, percent As Integer)
        ' Identical message and percent pairs are dropped, so a mesher reporting fine-grained
        ' ratios does not flood the UI queue with posts.
        If message = currentMessage And percent = currentPercent Then
            'Skip progress update because the values are same as last sent
            'update
            Exit Sub
        End If
        currentMessage = message
        currentPercent = percent
        'when updateing Gui, it must be in our thread so we use the caputed contex
        context.Post(Sub()
                         ProgressBar1.StatusText = currentMessage
                         ' The percent is clamped to 0 to 100 before it reaches the progress bar.
                         ProgressBar1.Value = Math.Min(100, Math.Max(0, currentPercent))
                     End Sub, Nothing)
    End Sub

#End Region

#Region "Form Events"

    Private Sub MeshProjectFieldForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        keepCadmeshOnClose = True
        ' The designer leaves the box without the rounding its Validated handler compares with.
        isoValueNumericTextBox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01)
        ' Enables the viewport and starts the first run at the current iso value.
        CADViewportControl.Enabled = True
        RestartBackgroundProcess()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click
        _global.StringMap(MESH_PROJECT_FIELD_ISOVALUE) = isoValueNumericTextBox.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        ' Looks for another AegisMesh, not the preview, whose Id equals the entered name. If one
        ' exists and the user chooses OK, the form still closes, but exitFromclosing stays False,
        ' so the closing handler removes the preview.
        If Not _global.ActiveProject.CADMeshes.Where(Function(m As CADMesh) TypeOf m Is AegisMesh And m IsNot isoSurface AndAlso DirectCast(m, AegisMesh).Id = nameStromaTextbox.Text).Count <= 0 Then
            If MessageBox.Show(Me, My.Resources.UI_Strings.str_Mesh_of_that_Name_Already_Exists1, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            exitFromclosing = True
        End If

        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    Private Sub MeshProjectForm_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' force out of the background process
        If cancellationTokenSource IsNot Nothing Then
            ' Cancels without joining; a result posted later sees the cancelled token and is
            ' discarded.
            cancellationTokenSource.Cancel()
        End If
        If Not exitFromclosing AndAlso isoSurface IsNot Nothing Then
            _global.ActiveProject.CADMeshes.Remove(isoSurface)
        End If
    End Sub

#End Region

#Region "Private Proceedures"

    Private Sub DoIsoSurfaceMesh()
        Try
            ' The token is read from the source that RestartBackgroundProcess assigned before
            ' starting this thread; the posted callback closes over this copy, so a later restart
            ' cannot swap it.
            Dim cancel As Threading.CancellationToken = cancellationTokenSource.Token

            Dim field As ScalarFieldEntity = _global.ActiveProject.Field
            Dim resolution = (field.URes * field.VRes * field.WRes)
            ' The mesher is built from the field's origin, its U, V and W axes, its grid
            ' resolutions and its sample data.
            Dim mesher As New Mesher(field.Origin, field.U, field.V, field.W, field.URes, field.VRes, field.WRes, field.Data)
            AddHandler mesher.Progress, Sub(ratio As Double) SendProgressUpdate(synchronizationContext, My.Resources.UI_Strings.str_Meshing_Isosurface, CInt(100 * ratio))
            ' A cancelled token ends meshing through OperationCanceledException, caught below.
            Dim mesh As Mesh = mesher.Mesh(_isoValue, cancel)

            synchronizationContext.Post(Sub()
                                            ' A run cancelled before this ran is stale; a newer run owns the form.
                                            If cancel.IsCancellationRequested Then Exit Sub
                                            ProgressBar1.StatusText = My.Resources.UI_Strings.str_Complete
                                            ProgressBar1.Value = 100
                                            ' The mesh takes the name in the text box at the
                                            ' moment the result arrives on the UI thread.
                                            isoSurface = New AegisMesh(mesh, Color.Red, nameStromaTextbox.Text, "", AegisMesh.MeshType.Unspecified)
                                            _global.ActiveProject.CADMeshes.Add(isoSurface)
                                            okButton.Enabled = True
                                            cancellationTokenSource = Nothing
                                        End Sub, Nothing)

        Catch ex As OperationCanceledException
            ' Clears the source so no finished or cancelled run is treated as in progress; a
            ' restart waiting in Join assigns a new source after this.
            cancellationTokenSource = Nothing
        End Try
    End Sub

#End Region


End Class
