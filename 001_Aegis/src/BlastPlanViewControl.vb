Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports System.Windows.Forms
Imports calmeZo.UI.Controls.Dialogs
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

''' <summary>
''' Plan viewport for one ring set. Viewing plane, elevation and slice offset live in the
''' controller and reach the buttons through data bindings. Only the ViewingPlane change is
''' pushed to the scene by hand.
''' </summary>
Public Class BlastPlanViewControl
	Inherits AbstractViewportControl

	Private _displaySettings As BlastManagementPlanViewSettings
	Private _controller As BlastPlanViewControlViewModel

	''' <summary>The plan view of the blast management window, drawn by a BlastPlanView.</summary>
	Public Sub New()
		InitializeComponent()
		SceneRenderer = New BlastPlanView()
	End Sub

	''' <summary>
	''' Gets the display settings of the blast plan view control
	''' </summary>
	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Overloads Property DisplaySettings As BlastManagementPlanViewSettings
		Get
			' Goes through the setter rather than the field, so the scene receives the default
			' settings too. Scene must already be a BlastPlanView here, since the setter
			' dereferences it.
			If _displaySettings Is Nothing Then
				Me.DisplaySettings = New BlastManagementPlanViewSettings()
			End If
			Return _displaySettings
		End Get
		Set(value As BlastManagementPlanViewSettings)
			'If the values are equal, do nothing
			If value Is _displaySettings Then Return

			'Store the settings
			_displaySettings = value

			'Assign the display settings to the plan view
			[Scene].DisplaySettings = _displaySettings
		End Set
	End Property

	''' <summary>
	''' Gets the scene
	''' </summary>
	''' <returns></returns>
	Public ReadOnly Property [Scene] As BlastPlanView
		Get
			' Nothing when SceneRenderer is not a BlastPlanView. Members below use Scene
			' without a check and rely on it being set.
			Return TryCast(SceneRenderer, BlastPlanView)
		End Get
	End Property

	''' <summary>
	''' Gets/sets the global settings of the project
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Browsable(False)>
	Public Overloads Property GlobalSettings As GlobalSettings
		Get
			Return MyBase.GlobalSettings
		End Get
		Set(value As GlobalSettings)
			'Assign the value to the base value
			MyBase.GlobalSettings = value

			'Connect the settings to the display settings
			If _globalSettings IsNot Nothing Then
				'Forward the settings to the controller
				Controller.GlobalSettings = _globalSettings

				'Assign the color palette settings
				ViewportDisplayStyle.TopColor = _globalSettings.Theme.ViewportTopColor
				' The gradient and text outline follow the theme and are only refreshed when
				' GlobalSettings is assigned again.
				ViewportDisplayStyle.BottomColor = _globalSettings.Theme.ViewportBottomColor
				ViewportDisplayStyle.TextOutlineColor = _globalSettings.Theme.ViewportTextColor
			End If

			'Connect the metric setting
			If _globalSettings IsNot Nothing AndAlso _globalSettings.ActiveProject IsNot Nothing Then _
				DisplayBaseUnits = _globalSettings.ActiveProject.Metric
		End Set
	End Property

	''' <summary>
	''' Gets/sets the interaction object
	''' </summary>
	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property InteractionObject As Aegis.BlastManagementFormInteractionObject
		Get
			' Reading this builds the controller on first use.
			Return Controller.InteractionObject
		End Get
		Set(value As Aegis.BlastManagementFormInteractionObject)
			'Assign the interaction object
			Controller.InteractionObject = value

			'Set the default azimuth for the ring set
			Controller.SetAzimuthVertical()

			'Make sure the scene also know this
			[Scene].InteractionObject = value

			'Notify that we want to update the elements
			[Scene].UpdateElements()

			'Fit the elements into the viewport
			[Scene].ZoomFit()
		End Set
	End Property

	''' <summary>
	''' Gets the controller
	''' </summary>
	Public ReadOnly Property Controller As BlastPlanViewControlViewModel
		Get
			' Created lazily and subscribed once. ViewingPlane changes only reach the scene
			' through this handler.
			If _controller Is Nothing Then
				_controller = New BlastPlanViewControlViewModel() _
					With {
						.InteractionObject = Nothing
					}

				'Connects the property changed event handler
				AddHandler _controller.PropertyChanged, AddressOf OnControllerPropertyChanged
			End If
			Return _controller
		End Get
	End Property

	''' <summary>
	''' Connects the GUI controllers with the controller viewmodel
	''' </summary>
	Private Sub ConnectGUIElementsWithController()
		'Connect the databindings
		Slider1.DataBindings.Clear()
		' The slider range is 0 to 1000 (set in the designer), matching the controller's value
		' scaled to one thousand.
		Slider1.DataBindings.Add("Value", Controller, "ViewcutpointOffsetScaledToOneThousand", True, DataSourceUpdateMode.OnPropertyChanged)
		lbl_slice_plane_offset.DataBindings.Clear()
		lbl_slice_plane_offset.DataBindings.Add("Text", Controller, "ViewcutpointOffsetString", True, DataSourceUpdateMode.OnPropertyChanged)

		'Connection of the top context menu
		btn_cm_elevation_reference.DataBindings.Clear()
		' Elevation1 is the reference line and Elevation2 the ring set middle. Context menu
		' and ribbon bind the same properties, so both stay checked alike.
		btn_cm_elevation_reference.DataBindings.Add("Checked", Controller, "Elevation1Checked", True, DataSourceUpdateMode.OnPropertyChanged)
		btn_cm_elevation_middle.DataBindings.Clear()
		btn_cm_elevation_middle.DataBindings.Add("Checked", Controller, "Elevation2Checked", True, DataSourceUpdateMode.OnPropertyChanged)

		' Clearing first lets this run again without adding a second binding on the same
		' property.
		btn_cm_horizontal_azimuth.DataBindings.Clear()
		' Azimuth1 is horizontal and Azimuth2 vertical.
		btn_cm_horizontal_azimuth.DataBindings.Add("Checked", Controller, "Azimuth1Checked", True, DataSourceUpdateMode.OnPropertyChanged)
		btn_cm_vertical_azimuth.DataBindings.Clear()
		btn_cm_vertical_azimuth.DataBindings.Add("Checked", Controller, "Azimuth2Checked", True, DataSourceUpdateMode.OnPropertyChanged)

		'Connection of the ribbon bar
		btn_elevation_referenceline.DataBindings.Clear()
		btn_elevation_referenceline.DataBindings.Add("Checked", Controller, "Elevation1Checked", True, DataSourceUpdateMode.OnPropertyChanged)
		btn_elevation_middle.DataBindings.Clear()
		btn_elevation_middle.DataBindings.Add("Checked", Controller, "Elevation2Checked", True, DataSourceUpdateMode.OnPropertyChanged)

		btn_azimuth_horizontal.DataBindings.Clear()
		btn_azimuth_horizontal.DataBindings.Add("Checked", Controller, "Azimuth1Checked", True, DataSourceUpdateMode.OnPropertyChanged)
		btn_azimuth_vertical.DataBindings.Clear()
		btn_azimuth_vertical.DataBindings.Add("Checked", Controller, "Azimuth2Checked", True, DataSourceUpdateMode.OnPropertyChanged)
		btn_ringset.DataBindings.Clear()

		'Connect the settings of the ringset between the Controller viewmodel and the GUI object
		btn_ringset.DataBindings.Add("PlanViewCollection", Controller, "RingsetSelectionCollection", True, DataSourceUpdateMode.OnPropertyChanged)
		btn_ringset.DataBindings.Add("SelectedPlanViewItem", Controller, "SelectedRingsetSelectionItem", True, DataSourceUpdateMode.OnPropertyChanged)

		'Bind the value of the measurement
		AddHandler btn_cm_measure.Click, AddressOf btn_cm_measure_Click
		' Wired here rather than by Handles so each measure handler can detach the other. Each
		' call adds another handler, so this must run only once.
		AddHandler btn_measuring_tool.Click, AddressOf btn_measuring_tool_Click
	End Sub

	''' <summary>
	''' Occurs when the controller changes a property
	''' </summary>
	''' <param name="sender">The controller</param>
	''' <param name="e"></param>
	Public Sub OnControllerPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
		'Update the view so that the plane now is viewed in the new view
		If e.PropertyName = "ViewingPlane" Then
			' Other controller properties reach the GUI through bindings. Only the viewing
			' plane has to be handed to the scene.
			[Scene].ViewingPlane = Controller.ViewingPlane
		End If
	End Sub

	''' <summary>
	''' Occurs when the mouse button is pressed down
	''' </summary>
	''' <param name="e"></param>
	Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
		'Run the base event
		MyBase.OnMouseDown(e)

		'Detect if the user has pressed the right mouse button so that we can
		'go back to the hole selection mode
		If e.Button = MouseButtons.Right AndAlso SceneRenderer.RenderingObjects Is [Scene].MeasurementMode Then
			'If we are in measurement mode, go back to hole selection mode when we
			'press the right mouse button
			SceneRenderer.RenderingObjects = [Scene].HoleSelectionMode
			' Leaving measurement mode unchecks both measure buttons, because each mirrors the
			' other.
			Me.Cursor = Cursors.Arrow
			btn_cm_measure.Checked = False
			btn_measuring_tool.Checked = False
			' Returning here keeps the same right click from also opening the context menu.
			Return
		ElseIf e.Button = MouseButtons.Right AndAlso SceneRenderer.RenderingObjects Is [Scene].HoleSelectionMode Then
			' The menu is only opened in hole selection mode. In measurement mode a right
			' click just ends measuring.
			viewport_context_menu.Popup(MousePosition)
			Return
		End If

		'Check if the left mouse button is down. If not so, we know that we should
		'just focus the control
		If e.Button <> MouseButtons.Left Then
			' Non-left buttons other than these right-click cases only take focus.
			Me.Focus()
			Return
		End If

		'Otherwise, check if atleast one hole is selected. If not so, we will only focus the
		'viewport control
		If SceneRenderer.RenderingObjects Is [Scene].HoleSelectionMode AndAlso InteractionObject.SelectedHoles.Count > 0 Then
			' A left click in selection mode with holes selected skips focusing.
			Return
		End If

		Me.Focus()
	End Sub

	''' <summary>
	''' Occurs when the measuring tool button of the toolbar is pressed
	''' </summary>
	Private Sub btn_measuring_tool_Click(a As Object, b As EventArgs)
		'Set the measure mode
		SceneRenderer.RenderingObjects = If(btn_measuring_tool.Checked, [Scene].MeasurementMode, [Scene].HoleSelectionMode)
		' The other button's handler is detached while its Checked state is mirrored, so the
		' sync cannot re-enter this pair.
		Me.Cursor = If(btn_measuring_tool.Checked, Cursors.Cross, Cursors.Arrow)
		RemoveHandler btn_cm_measure.Click, AddressOf btn_cm_measure_Click

		'Make sure that the context menu is synchronized with the toolbar
		btn_cm_measure.Checked = btn_measuring_tool.Checked

		'Reconnect the menu entry from the context menu
		AddHandler btn_cm_measure.Click, AddressOf btn_cm_measure_Click
	End Sub

	''' <summary>
	''' Occurs when the measuring entry of the context menu is pressed
	''' </summary>
	Private Sub btn_cm_measure_Click(a As Object, b As EventArgs)
		'Set the measure mode
		SceneRenderer.RenderingObjects = If(btn_cm_measure.Checked, [Scene].MeasurementMode, [Scene].HoleSelectionMode)
		' Same as the toolbar handler with the roles swapped.
		Me.Cursor = If(btn_cm_measure.Checked, Cursors.Cross, Cursors.Arrow)
		RemoveHandler btn_measuring_tool.Click, AddressOf btn_measuring_tool_Click

		'Make sure that the toolbar is synchronized with the context menu
		btn_measuring_tool.Checked = btn_cm_measure.Checked

		'Reconnect the button of the toolbar
		AddHandler btn_measuring_tool.Click, AddressOf btn_measuring_tool_Click
	End Sub

	''' <summary>
	''' Occurs when the user unassigns the selected charges
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_cm_selected_unassign_Click(a As Object, b As EventArgs) Handles btn_cm_selected_unassign.Click
		'Forward the call to the interaction object
		InteractionObject.UnassignSelectedCharges()
	End Sub

	''' <summary>
	''' Occurs when the user selects everything in the active ring set
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_cm_select_all_Click(a As Object, b As EventArgs) Handles btn_cm_select_all.Click
		'Forward the call to the interaction object
		InteractionObject.SelectAllInActiveRingSet()
	End Sub

	''' <summary>
	''' Occurs when the user wants to fit the view
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_cm_zoom_fit_Click(a As Object, b As EventArgs) Handles btn_zoom_fit.Click, btn_cm_zoom_fit.Click
		SceneRenderer.ZoomFit()
	End Sub

	''' <summary>
	''' Occurs when the custom azimuth button is pressed
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_cm_azimuth_custom_Click(a As Object, b As EventArgs) Handles btn_azimuth_custom.Click, btn_cm_custom_azimuth.Click
		' Without a viewing plane there is nothing to derive a default azimuth from, and the
		' dialog is not shown.
		If SceneRenderer.ViewingPlane Is Nothing Then Exit Sub

		'Decide which value to show
		Dim ret As Double
		' NaN means no custom rotation is set, so the default comes from the plane's v vector.
		If Double.IsNaN(Controller.AzimuthRotation) Then
			Dim v As Vector3 = SceneRenderer.ViewingPlane.vVector
			' Atan2 gives -180 to 180 degrees, so adding 180 yields 0 to 360, rounded to 3
			' decimals. For v = (1, 0): Atan2(-1, 0) = -90°, giving 90.
			ret = Math.Round(Math.Atan2(-v.x, -v.y) / Math.PI * 180 + 180, 3)
		Else
			ret = Controller.AzimuthRotation
		End If

		' ToString and TryParse both use the current culture, so the shown default parses back
		' unchanged.
		Dim input As String = DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_the_Azimuth_Rotation_Offset,
												   My.Resources.UI_Strings.str_Azimuth_Rotation_Angle_Offset,
												   ret.ToString(), False)
		' Cancel or empty input keeps the current rotation and does not recenter.
		If String.IsNullOrEmpty(input) Then Exit Sub

		Dim dbl As Double
		' Unparsable text leaves the rotation unchanged, but the viewport is still recentered
		' below.
		If Double.TryParse(input, dbl) Then Controller.AzimuthRotation = dbl

		'Center the viewport
		Viewport.Center = Controller.GetRingsetCenterOnViewingPlane()

	End Sub

	''' <summary>
	''' Occurs when the user changes to the horizontal azimuth mode
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_azimuth_horizontal_Click(a As Object, b As EventArgs) Handles btn_azimuth_horizontal.Click, btn_cm_horizontal_azimuth.Click
		Controller.SetAzimuthHorizontal()

		'Center the viewport
		Viewport.Center = Controller.GetRingsetCenterOnViewingPlane()
	End Sub

	''' <summary>
	''' Occurs when the user changes to the vertical azimuth mode
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_azimuth_vertical_Click(a As Object, b As EventArgs) Handles btn_azimuth_vertical.Click, btn_cm_vertical_azimuth.Click
		Controller.SetAzimuthVertical()

		'Center the viewport
		Viewport.Center = Controller.GetRingsetCenterOnViewingPlane()
	End Sub

	''' <summary>
	''' Occurs when the user changes to the reference line
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_elevation_referenceline_Click(a As Object, b As EventArgs) Handles btn_elevation_referenceline.Click, btn_cm_elevation_reference.Click
		Controller.SetElevationToReferenceLine()
	End Sub

	''' <summary>
	''' Occurs when the user changes to the center of the rings
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_elevation_middle_Click(a As Object, b As EventArgs) Handles btn_elevation_middle.Click, btn_cm_elevation_middle.Click
		Controller.SetElevationToMiddleOfRingset()
	End Sub

	''' <summary>
	''' Occurs when the user pressed the custom elevation
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_elevation_custom_Click(a As Object, b As EventArgs) Handles btn_elevation_custom.Click, btn_cm_elevation_custom.Click
		'Decide which value to show
		Dim ret As Double = Controller.Elevation

		'Create a new value converted to the desired unit
		Dim lc As New LengthConverter(Length.Unit.CMT, Length.Unit.INCH)
		' The controller holds elevation in the base unit. Non-metric projects edit it
		' converted and store it converted back. ActiveProject must be set here.
		If Not GlobalSettings.ActiveProject.Metric Then _
			ret = lc.ConvertFromBase(ret)

		'Show the input dialog box
		Dim input As String = DialogFactory.InputBox(My.Resources.UI_Strings.str_enter_new_elevation, My.Resources.UI_Strings.str_Elevation1,
												   ret.ToString(), False)
		Dim dbl As Double
		' Cancel, empty or unparsable input leaves the elevation unchanged.
		If String.IsNullOrEmpty(input) OrElse Not Double.TryParse(input, dbl) Then Exit Sub

		'Convert the value
		If Not GlobalSettings.ActiveProject.Metric Then _
			dbl = lc.ConvertToBase(dbl)

		'Assign the value
		Controller.Elevation = dbl
	End Sub

	''' <summary>
	''' Occurs when the user wants to center the viewport
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub btn_cm_center_viewport_Click(a As Object, b As EventArgs) Handles btn_center_viewport.Click, btn_cm_center_viewport.Click
		'Center the viewport
		Viewport.Center = Controller.GetRingsetCenterOnViewingPlane()
	End Sub

	''' <summary>
	''' Occurs when the context menu opens
	''' </summary>
	''' <param name="a"></param>
	''' <param name="b"></param>
	Private Sub cm_right_click_PopupOpen(a As Object, b As PopupOpenEventArgs) Handles cm_right_click.PopupOpen
		Dim otherSelectHoleButton As BlastContextMenuButtonItem

		' Without an active ring set the menu does not open at all.
		If InteractionObject.ActiveRingset Is Nothing Then
			b.Cancel = True
			Return
		End If

		'Retrieve the available blasts under the interaction control
		btn_cm_selected_assign.SubItems.Clear()
		' Invisible blasts are not offered as assignment targets.
		For Each i As Blast In InteractionObject.Blasts
			If Not i.Visible Then Continue For

			'Add a selection button for the blast
			Dim btn As New BlastContextMenuButtonItem(InteractionObject, i)
			btn_cm_selected_assign.SubItems.Add(btn)
		Next

		'Add select all toolbar
		otherSelectHoleButton = New BlastContextMenuButtonItem(InteractionObject)
		' This item carries no blast and is set apart from the blast list by a group line.
		otherSelectHoleButton.BeginGroup = True
		btn_cm_selected_assign.SubItems.Add(otherSelectHoleButton)

		'Clear out the explosive menu
		btn_cm_select_all_with_explosive.SubItems.Clear()

		'Add an explosive selection
		For Each i As Explosive In InteractionObject.GetExplosivesInActiveRingSet()
			'Add a selection button for the explosive
			Dim btn As New PlanViewExplosiveContextMenuButtonItem(InteractionObject, i)
			' The explosive submenu is rebuilt on every opening, so it only lists explosives
			' in the current active ring set.
			btn_cm_select_all_with_explosive.SubItems.Add(btn)
		Next

		'Decide which items to show
		Dim selection As Boolean = InteractionObject.SelectedCharges.Count > 0
		Dim noChargeSelected As Boolean = Not selection
		' Select-by-explosive appears only with no charges selected and at least one explosive
		' in the ring set.
		Dim showSetAll As Boolean = noChargeSelected AndAlso btn_cm_select_all_with_explosive.SubItems.Count > 0
		' A BlastId of -1 marks an unassigned charge. Unassign is enabled only if some
		' selected charge belongs to a blast.
		Dim anyAreAssigned As Boolean = If(InteractionObject.SelectedCharges.Count > 0, InteractionObject.SelectedCharges.Any(Function(x) x.BlastId <> -1), False)

		' With charges selected the menu shows only assign and unassign. Without, it shows the
		' selection and viewport entries.
		lbl_assign.Visible = selection
		btn_cm_selected_assign.Visible = selection
		btn_cm_selected_unassign.Visible = selection
		lbl_selection.Visible = noChargeSelected
		btn_cm_select_all.Visible = noChargeSelected

		'Set the visibility of the blast definitions
		btn_cm_select_all_with_explosive.Visible = showSetAll
		btn_cm_selected_unassign.Enabled = anyAreAssigned

		'hide the generic items
		lbl_viewport.Visible = noChargeSelected
		btn_cm_zoom_fit.Visible = noChargeSelected
		btn_cm_center_viewport.Visible = noChargeSelected
		btn_cm_measure.Visible = noChargeSelected
		btn_cm_azimuth.Visible = noChargeSelected
		btn_cm_elevation.Visible = noChargeSelected
	End Sub
End Class
