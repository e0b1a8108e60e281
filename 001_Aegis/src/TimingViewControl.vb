' Hosts a viewport that draws timing data through a TimingScene and lets the user change viewing
' direction, elevation, slice offset, measurement mode and hole delays. UI commands go to a lazily
' created TimingViewController, whose ViewingPlane changes are forwarded back to the scene. The
' scene, controller and this control share one TimingManagerInteractionObject, and assigning it is
' what fits the view to new data. Toolbar buttons and their context-menu twins are bound or wired
' to the same controller state, so either one drives the same change.
Option Explicit On

Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core

Public Class TimingViewControl
    Inherits Aegis.AbstractViewportControl

    ''' <summary>The timing view of the timing manager, drawn by a TimingScene.</summary>
    Public Sub New()
        InitializeComponent()
        ' The scene is created after InitializeComponent, and the Scene property only returns it
        ' while SceneRenderer is a TimingScene.
        SceneRenderer = New TimingScene()
    End Sub

#Region "Events"
    ''' <summary>
    ''' Raised by Button27_Click only when exactly one hole is selected.
    ''' </summary>
    Public Event EditTimingOfActiveHole(ByVal sender As Object)
#End Region

#Region "Properties"

#Region "Shadowing/Shadowed"
    ''' <summary>
    ''' Backing field, created lazily by the getter below.
    ''' </summary>
    Dim m_DisplaySettings As TimingViewSettings

    Public Shadows Property DisplaySettings As TimingViewSettings
        Get
            ' Going through the property setter rather than the field means the new default
            ' settings are also pushed to the scene.
            If m_DisplaySettings Is Nothing Then
                Me.DisplaySettings = New TimingViewSettings
            End If

            Return m_DisplaySettings
        End Get
        Set(value As TimingViewSettings)
            ' Assigning the instance already held does nothing, so the scene is not re-notified
            ' for the same object.
            If value IsNot m_DisplaySettings Then
                m_DisplaySettings = value

                Me.Scene.DisplaySettings = m_DisplaySettings
            End If
        End Set
    End Property

    Public ReadOnly Property Scene() As TimingScene
        Get
            ' Returns Nothing if SceneRenderer has been replaced by something other than a
            ' TimingScene.
            Return TryCast(Me.SceneRenderer, TimingScene)
        End Get
    End Property

    Public Shadows Property GlobalSettings As GlobalSettings
        Get
            Return MyBase.GlobalSettings
        End Get
        Set(value As GlobalSettings)
            ' The base setter runs first, so the _globalSettings field read below already holds
            ' the new value.
            MyBase.GlobalSettings = value

            ' A Nothing value leaves the controller, viewport colours and display units as they
            ' were.
            If _globalSettings IsNot Nothing Then
                Me.Controller.GlobalSettings = _globalSettings
                Me.ViewportDisplayStyle.TopColor = _globalSettings.Theme.ViewportTopColor
                Me.ViewportDisplayStyle.BottomColor = _globalSettings.Theme.ViewportBottomColor
                Me.ViewportDisplayStyle.TextOutlineColor = _globalSettings.Theme.ViewportTextColor

            End If

            If Not _globalSettings Is Nothing AndAlso Not _globalSettings.ActiveProject Is Nothing Then
                ' The project's Metric flag decides DisplayBaseUnits, and with no active project
                ' the units stay unchanged.
                Me.DisplayBaseUnits = _globalSettings.ActiveProject.Metric
            End If
        End Set
    End Property

#End Region

#Region "New"
    Public Property InteractionObject As Aegis.Timing.TimingManagerInteractionObject
        Get
            ' The getter reads from the controller, so the scene's copy is only kept in step
            ' through this setter.
            Return Me.Controller.InteractionObject
        End Get
        Set(value As Aegis.Timing.TimingManagerInteractionObject)
            Controller.InteractionObject = value
            Scene.InteractionObject = value
            ' The order matters: the controller and scene both get the object before the vertical
            ' azimuth is set, elements are rebuilt from it, and only then is the view fitted so
            ' that the fit covers the new elements.
            Controller.SetAzimuthVertical()
            Me.SceneRenderer.UpdateElements()
            Me.SceneRenderer.ZoomFit()
        End Set
    End Property

    Private m_Controller As TimingViewController
    Public ReadOnly Property Controller As TimingViewController
        Get
            ' The handler is attached only when the controller is created, so it is subscribed
            ' exactly once.
            If m_Controller Is Nothing Then
                m_Controller = New TimingViewController
                AddHandler m_Controller.PropertyChanged, AddressOf OnControllerPropertyChanged
            End If

            Return m_Controller
        End Get
    End Property

    Private Sub InitializeController()
        ' Each control's bindings are cleared before adding, so calling this again does not stack
        ' a second binding on the same property, which WinForms rejects. OnPropertyChanged pushes
        ' control edits into the controller immediately rather than on validation.
        Slider1.DataBindings.Clear()
        Slider1.DataBindings.Add(New Binding(NameOf(Slider1.Value), Controller, NameOf(Controller.SlicePlaneOffsetPercentage), True, DataSourceUpdateMode.OnPropertyChanged))

        lbl_slice_plane_offset.DataBindings.Clear()
        lbl_slice_plane_offset.DataBindings.Add(New Binding(NameOf(lbl_slice_plane_offset.Text), Controller, NameOf(Controller.SlicePlaneOffsetText), True, DataSourceUpdateMode.OnPropertyChanged))

        ' Context-menu and toolbar buttons bind to the same controller properties, so checking one
        ' keeps its twin's state in step.
        btn_cm_elevation_reference.DataBindings.Clear()
        btn_cm_elevation_reference.DataBindings.Add(New Binding(NameOf(btn_cm_elevation_reference.Checked), Controller, NameOf(Controller.ElevationToReferenceLine), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_cm_elevation_middle.DataBindings.Clear()
        btn_cm_elevation_middle.DataBindings.Add(New Binding(NameOf(btn_cm_elevation_middle.Checked), Controller, NameOf(Controller.ElevationToMiddleOfRingset), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_cm_horizontal_azimuth.DataBindings.Clear()
        btn_cm_horizontal_azimuth.DataBindings.Add(New Binding(NameOf(btn_cm_horizontal_azimuth.Checked), Controller, NameOf(Controller.AzimuthHorizontal), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_cm_vertical_azimuth.DataBindings.Clear()
        btn_cm_vertical_azimuth.DataBindings.Add(New Binding(NameOf(btn_cm_vertical_azimuth.Checked), Controller, NameOf(Controller.AzimuthVertical), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_elevation_referenceline.DataBindings.Clear()
        btn_elevation_referenceline.DataBindings.Add(New Binding(NameOf(btn_elevation_referenceline.Checked), Controller, NameOf(Controller.ElevationToReferenceLine), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_elevation_middle.DataBindings.Clear()
        btn_elevation_middle.DataBindings.Add(New Binding(NameOf(btn_elevation_middle.Checked), Controller, NameOf(Controller.ElevationToMiddleOfRingset), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_azimuth_horizontal.DataBindings.Clear()
        btn_azimuth_horizontal.DataBindings.Add(New Binding(NameOf(btn_azimuth_horizontal.Checked), Controller, NameOf(Controller.AzimuthHorizontal), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_azimuth_vertical.DataBindings.Clear()
        btn_azimuth_vertical.DataBindings.Add(New Binding(NameOf(btn_azimuth_vertical.Checked), Controller, NameOf(Controller.AzimuthVertical), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_ringset.DataBindings.Clear()
        btn_ringset.DataBindings.Add(New Binding(NameOf(btn_ringset.SelectedItem), Controller, NameOf(Controller.SelectedRingset), True, DataSourceUpdateMode.OnPropertyChanged))
        ' Both the item list and the selected item of the ringset button come from the controller.
        btn_ringset.DataBindings.Add(New Binding(NameOf(btn_ringset.Items), Controller, NameOf(Controller.Ringsets), True, DataSourceUpdateMode.OnPropertyChanged))

        ' The two measure buttons are wired here, not with Handles, because their handlers detach
        ' and reattach each other at run time.
        AddHandler Me.btn_cm_measure.Click, New System.EventHandler(AddressOf Me.MeasuringToolClick)
        AddHandler Me.btn_measuring_tool.Click, New System.EventHandler(AddressOf Me.MeasuringTool_click)

    End Sub

    Public Sub OnControllerPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Only ViewingPlane changes are forwarded to the scene; other controller properties reach
        ' the UI through the data bindings.
        If e.PropertyName = NameOf(Controller.ViewingPlane) Then
            Me.Scene.ViewingPlane = Controller.ViewingPlane
        End If
    End Sub
#End Region
#End Region

#Region "Event Handlers"
    Private Sub Button27_Click(sender As Object, e As System.EventArgs)
        ' A Nothing or multi-hole selection does not raise the event.
        If Not Me.InteractionObject.SelectedHoles Is Nothing AndAlso Me.InteractionObject.SelectedHoles.Count = 1 Then
            RaiseEvent EditTimingOfActiveHole(Me)
        End If
    End Sub

    Private Sub ZoomFit_Click(sender As Object, e As System.EventArgs) Handles btn_zoom_fit.Click, btn_cm_zoom_fit.Click
        Me.SceneRenderer.ZoomFit()
    End Sub

    Private Sub MeasuringToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A checked button switches rendering to the scene's measurement mode with a cross cursor,
        ' and an unchecked one returns it to hole selection.
        Me.SceneRenderer.RenderingObjects = If(Me.btn_cm_measure.Checked, Me.Scene.MeasurementMode, Me.Scene.HoleSelectionMode)
        Me.Cursor = If(Me.btn_cm_measure.Checked, System.Windows.Forms.Cursors.Cross, Cursors.Arrow)
        ' The toolbar handler is detached while its Checked state is mirrored, so any Click raised
        ' by that assignment cannot run it and bounce back into this handler.
        RemoveHandler Me.btn_measuring_tool.Click, New System.EventHandler(AddressOf Me.MeasuringTool_click)
        Me.btn_measuring_tool.Checked = btn_cm_measure.Checked
        AddHandler Me.btn_measuring_tool.Click, New System.EventHandler(AddressOf Me.MeasuringTool_click)
    End Sub

    ''' <summary>
    ''' Mirror image of MeasuringToolClick, with the roles of the two buttons swapped.
    ''' </summary>
    Private Sub MeasuringTool_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SceneRenderer.RenderingObjects = If(Me.btn_measuring_tool.Checked, Me.Scene.MeasurementMode, Me.Scene.HoleSelectionMode)
        Me.Cursor = If(Me.btn_measuring_tool.Checked, System.Windows.Forms.Cursors.Cross, Cursors.Arrow)
        RemoveHandler Me.btn_cm_measure.Click, New System.EventHandler(AddressOf Me.MeasuringToolClick)
        btn_cm_measure.Checked = btn_measuring_tool.Checked
        AddHandler Me.btn_cm_measure.Click, New System.EventHandler(AddressOf Me.MeasuringToolClick)
    End Sub

    Private Sub btn_azimuth_custom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_azimuth_custom.Click, btn_cm_custom_azimuth.Click
        Dim input As String
        Dim azimuth As Double

        ' NaN means the controller holds no explicit rotation, so one is derived from the viewing
        ' plane's vVector. Worked values: v = (1, 0) gives Atan2(-1, -0) = -90° + 180 = 90; v =
        ' (0, -1) gives 0° + 180 = 180; v = (0, 1) gives 180° + 180 = 360. Results therefore fall
        ' in (0, 360], rounded to three decimals.
        If Double.IsNaN(Me.Controller.AzimuthRotation) Then
            Dim v = Me.SceneRenderer.ViewingPlane.vVector
            azimuth = Math.Round(Math.Atan2(-v.x, -v.y) / Math.PI * 180 + 180, 3)
        Else
            azimuth = Me.Controller.AzimuthRotation
        End If

        input = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_the_Azimuth_Rotation_Offset, My.Resources.UI_Strings.str_Azimuth_Rotation_Angle_Offset, azimuth.ToString, False)

        ' Cancelling or clearing the box leaves everything unchanged. Text that fails to parse
        ' leaves the rotation unchanged but still re-centres the viewport on the ringset.
        If Not String.IsNullOrEmpty(input) Then
            Dim azimuthValue As Double
            If Double.TryParse(input, azimuthValue) Then
                Me.Controller.AzimuthRotation = azimuthValue
            End If

            Me.viewport.Center = Me.Controller.GetRingsetCenterOnViewingPlane()
        End If
    End Sub

    Private Sub btn_azimuth_horizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_azimuth_horizontal.Click, btn_cm_horizontal_azimuth.Click
        Me.Controller.SetAzimuthHorizontal()
        ' Changing the azimuth moves the viewing plane, so the viewport is re-centred on the
        ' ringset's projection onto it.
        Me.viewport.Center = Me.Controller.GetRingsetCenterOnViewingPlane()
    End Sub

    Private Sub btn_azimuth_vertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_azimuth_vertical.Click, btn_cm_vertical_azimuth.Click
        Me.Controller.SetAzimuthVertical()
        Me.viewport.Center = Me.Controller.GetRingsetCenterOnViewingPlane()
    End Sub

    Private Sub btn_elevation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_elevation_referenceline.Click, btn_cm_elevation_reference.Click
        Me.Controller.SetElevationToReferenceLine()
    End Sub

    Private Sub btn_elevation_middle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_elevation_middle.Click, btn_cm_elevation_middle.Click
        Me.Controller.SetElevationToMiddleOfRingset()
    End Sub

    Private Sub btn_elevation_custom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_elevation_custom.Click, btn_cm_elevation_custom.Click

        ' The controller keeps elevation in base units, and the dialog shows it in the converter's
        ' other unit only when the active project is not metric.
        Dim value = Me.Controller.Elevation

        Dim converter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Feet, UUBase.Common.Math.Units.Length.Unit.Inches)
        ' With no active project no conversion is made in either direction, so the value is edited
        ' in base units.
        If Me.GlobalSettings.ActiveProject IsNot Nothing AndAlso Not Me.GlobalSettings.ActiveProject.Metric Then
            value = converter.ConvertFromBase(value)
        End If

        Dim input_str As String = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_enter_new_elevation, My.Resources.UI_Strings.str_Elevation1, value.ToString, False)
        Dim elevation As Double
        ' The same project check converts the input back to base units before storing it, so the
        ' round trip matches the value shown.
        If Not String.IsNullOrEmpty(input_str) AndAlso Double.TryParse(input_str, elevation) Then
            If Me.GlobalSettings.ActiveProject IsNot Nothing AndAlso Not Me.GlobalSettings.ActiveProject.Metric Then
                elevation = converter.ConvertToBase(elevation)
            End If

            Me.Controller.Elevation = elevation

        End If

    End Sub

    Private Sub btn_center_viewport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_center_viewport.Click, btn_cm_center_viewport.Click
        Me.viewport.Center = Me.Controller.GetRingsetCenterOnViewingPlane()
    End Sub

    Private Sub btn_hole_clear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_hole_clear.Click
        ' Works on whatever delays the interaction object currently has selected.
        Me.InteractionObject.ClearSelectedDelays()
    End Sub

    Private Sub btn_hole_edit_delays_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_hole_edit_delays.Click
        ' The prompt starts empty, and an empty, cancelled or unparseable entry changes nothing.
        Dim input As String = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_new_delay_value_ms, My.Resources.UI_Strings.str_Delay_Time1, "", False)
        Dim value As Double
        If Not String.IsNullOrEmpty(input) AndAlso Double.TryParse(input, value) Then
            Me.InteractionObject.UpdateSelectedDelays(value)
        End If
    End Sub

    Private Sub btn_hole_edit_delay_numbers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_hole_edit_delay_numbers.Click
        ' The delay number is parsed as a Double and passed as one.
        Dim input As String = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_new_delay_number, My.Resources.UI_Strings.str_Delay_Number, "", False)
        Dim value As Double
        If Not String.IsNullOrEmpty(input) AndAlso Double.TryParse(input, value) Then
            Me.InteractionObject.UpdateSelectedDelayNumbers(value)
        End If
    End Sub

#End Region

#Region "Mouse Click Events"
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The base handler runs before the mode checks below.
        MyBase.OnMouseDown(e)

        ' A right click in measurement mode leaves that mode: hole selection and the arrow cursor
        ' are restored, and both measure buttons are unchecked so they agree with the mode.
        If e.Button = MouseButtons.Right AndAlso Me.SceneRenderer.RenderingObjects Is Me.Scene.MeasurementMode Then
            Me.SceneRenderer.RenderingObjects = Me.Scene.HoleSelectionMode
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            Me.btn_cm_measure.Checked = False
            Me.btn_measuring_tool.Checked = False
        ElseIf e.Button = MouseButtons.Right AndAlso Me.SceneRenderer.RenderingObjects Is Me.Scene.HoleSelectionMode Then
            ' The hole menu appears only when priming points are selected. Its clear and
            ' edit-delay items are enabled only when some selected point allows that action, and
            ' otherwise the viewport menu appears.
            If Me.Controller.InteractionObject.SelectedPrimingPoints.Count > 0 Then
                Me.btn_hole_clear.Enabled = Me.Controller.InteractionObject.SelectedPrimingPoints.ContainsPrimingPointsWhoseDelayCanBeCleared
                Me.btn_hole_edit_delays.Enabled = Me.Controller.InteractionObject.SelectedPrimingPoints.ContainsPrimingPointsWhoseDelayCanBeChanged

                ' MousePosition is in screen coordinates, which is what Popup is given here.
                Me.hole_context_menu.Popup(MousePosition)

            Else
                Me.viewport_context_menu.Popup(MousePosition)
            End If

        ElseIf e.Button = MouseButtons.Left AndAlso Me.SceneRenderer.RenderingObjects Is Me.Scene.HoleSelectionMode AndAlso Me.InteractionObject.SelectedHoles.Count > 0 Then
        Else
            ' A left click in hole-selection mode with holes selected matches the empty branch
            ' above, so only other clicks take focus here.
            Me.Focus()

        End If

    End Sub

#End Region

End Class
