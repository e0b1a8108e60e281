' Hosts a BlastRingView as the scene renderer and binds the toolbar and context-menu controls to a
' lazily created BlastRingControlViewModel. Setting GlobalSettings pushes theme colours and the
' project's metric flag into the viewport. Setting InteractionObject hands the object to both the
' view model and the scene, then rebuilds and frames the scene. Mouse and button handlers switch
' SceneRenderer.RenderingObjects between the scene's measurement and charge-selection modes and
' keep the two measure buttons in step. The right-click menu is rebuilt on every open from the
' interaction object's blasts, explosives and selected charges.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Vectors
Imports UUBase.Common.Rendering.Escher.Enums
Imports UUBase.Common.Rendering.Charts
Imports UUBase.Common.Rendering.Objects
Imports UUBase.Common.Rendering.Scene
Imports UUBase.Common.Rendering.Values
Imports calmeZo.UI.Controls.Dialogs
Imports Aegis.My.Resources

Public Class BlastRingViewControl

    ''' <summary>The ring view of the blast management window, drawn by a BlastRingView.</summary>
    Public Sub New()
        InitializeComponent()
        ' SceneRenderer must be set before any caller reaches Scene, which casts it; the
        ' DisplaySettings and InteractionObject setters call into Scene directly.
        SceneRenderer = New BlastRingView()
        BindElements()
    End Sub

    Private DisplaySettings_ As BlastManagementRingViewSettings

    Public Property DisplaySettings As BlastManagementRingViewSettings
        Get
            ' Lazy default goes through the property setter, not the field, so the new settings
            ' also reach Scene.DisplaySettings.
            If DisplaySettings_ Is Nothing Then Me.DisplaySettings = New BlastManagementRingViewSettings
            Return DisplaySettings_
        End Get
        Set(value As BlastManagementRingViewSettings)
            ' Reference comparison: assigning the same instance again does not re-notify the
            ' scene.
            If value IsNot DisplaySettings_ Then
                DisplaySettings_ = value
                Scene.DisplaySettings = DisplaySettings_
            End If
        End Set
    End Property

    Public ReadOnly Property Scene As BlastRingView
        Get
            ' TryCast yields Nothing if SceneRenderer holds anything other than a BlastRingView.
            Return TryCast(SceneRenderer, BlastRingView)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property GlobalSettings As GlobalSettings
        Get
            Return MyBase.GlobalSettings
        End Get
        Set(value As GlobalSettings)
            MyBase.GlobalSettings = value
            ' Reads the base class's _globalSettings field after the base setter has run, not the
            ' incoming value.
            If _globalSettings IsNot Nothing Then
                ViewModel.GlobalSettings = _globalSettings

                ViewportDisplayStyle.TopColor = _globalSettings.Theme.ViewportTopColor
                ViewportDisplayStyle.BottomColor = _globalSettings.Theme.ViewportBottomColor
                ViewportDisplayStyle.TextOutlineColor =
                    _globalSettings.Theme.ViewportTextColor
            End If
            ' DisplayBaseUnits is left as it was when there is no active project.
            If _globalSettings IsNot Nothing AndAlso _globalSettings.ActiveProject IsNot Nothing Then _
                DisplayBaseUnits = _globalSettings.ActiveProject.Metric
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property InteractionObject As BlastManagementFormInteractionObject

        Get
            Return ViewModel.InteractionObject
        End Get

        Set(value As BlastManagementFormInteractionObject)
            ' Order matters: the scene must hold the new object before UpdateElements rebuilds
            ' from it, and ZoomFit then frames the rebuilt elements.
            ViewModel.InteractionObject = value
            Scene.InteractionObject = value
            Scene.UpdateElements()
            Scene.ZoomFit()
        End Set
    End Property

    Private ViewModel_ As BlastRingViewControlViewModel

    Public ReadOnly Property ViewModel As BlastRingViewControlViewModel
        Get
            ' In design mode this returns Nothing, so no view model or PropertyChanged handler
            ' exists at design time; outside it, the handler is attached once, when the view model
            ' is created.
            If Not DesignMode AndAlso ViewModel_ Is Nothing Then
                ViewModel_ = New BlastRingViewControlViewModel
                AddHandler ViewModel_.PropertyChanged, AddressOf OnViewModelPropertyChanged
            End If
            Return ViewModel_
        End Get
    End Property

    Private Sub BindElements()
        With Slider1
            ' Each control's bindings are cleared before adding, because WinForms throws when a
            ' property is bound twice.
            .DataBindings.Clear()
            .DataBindings.Add(New Binding("Value", ViewModel, "SlicePlaneOffsetPercentage", True, DataSourceUpdateMode.OnPropertyChanged))
        End With

        With lbl_slice_plane_offset
            .DataBindings.Clear()
            .DataBindings.Add(New Binding("Text", ViewModel, "SlicePlaneOffset", True, DataSourceUpdateMode.OnPropertyChanged))
        End With

        With btn_cm_offset_ring
            .DataBindings.Clear()
            .DataBindings.Add(New Binding("Checked", ViewModel, "OffsetToRing", True, DataSourceUpdateMode.OnPropertyChanged))
        End With

        ' The toolbar and menu buttons are bound to the same OffsetToRing, so their checked states
        ' always agree.
        With btn_offset_ring
            .DataBindings.Clear()
            .DataBindings.Add(New Binding("Checked", ViewModel, "OffsetToRing", True, DataSourceUpdateMode.OnPropertyChanged))
        End With

        With btn_ring
            .DataBindings.Clear()
            ' The ring shows by its id (its ToString); Mono binds no "ActiveRing.Id" path while there is no ring.
            .DataBindings.Add(New Binding("Text", ViewModel, "ActiveRing", True, DataSourceUpdateMode.OnPropertyChanged))
            ' The ring picker's list comes from Rings, while its text follows ActiveRing.
            .DataBindings.Add(New Binding("Items", ViewModel, "Rings", True, DataSourceUpdateMode.OnPropertyChanged))
        End With

        ' These two handlers are attached here instead of through Handles so each click handler
        ' can detach and reattach the other.
        AddHandler btn_cm_measure.Click, AddressOf btn_cm_measure_Click
        AddHandler btn_measuring_tool.Click, AddressOf btn_measurement_tool_Click

    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)

        ' A right-click while measuring returns to charge selection and unchecks both measure
        ' buttons. A right-click in selection mode opens the viewport menu at the cursor. A
        ' left-click in selection mode with selected holes does nothing here, and any other press
        ' just focuses the control.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso
            SceneRenderer.RenderingObjects Is Scene.MeasurementMode Then
            SceneRenderer.RenderingObjects = Scene.ChargeSelectionMode
            Cursor = Cursors.Arrow

            btn_cm_measure.Checked = False
            btn_measuring_tool.Checked = False
        ElseIf e.Button = Windows.Forms.MouseButtons.Right AndAlso
            SceneRenderer.RenderingObjects Is Scene.ChargeSelectionMode Then
            viewport_context_menu.Popup(Control.MousePosition)
        ElseIf e.Button = Windows.Forms.MouseButtons.Left AndAlso
            SceneRenderer.RenderingObjects Is Scene.ChargeSelectionMode AndAlso
            InteractionObject.SelectedHoles.Count > 0 Then

        Else
            Me.Focus()
        End If

    End Sub

    Private Sub btn_cm_measure_Click(a As Object, b As EventArgs)

        ' The button's checked state picks the mode and cursor: checked means measurement with a
        ' cross cursor.
        SceneRenderer.RenderingObjects = If(btn_cm_measure.Checked, Scene.MeasurementMode, Scene.ChargeSelectionMode)
        Cursor = If(btn_cm_measure.Checked, Cursors.Cross, Cursors.Arrow)
        ' The other button's handler is detached while its Checked is copied, so any Click raised
        ' by that change cannot run it and write back to this button.
        RemoveHandler btn_measuring_tool.Click, AddressOf btn_measurement_tool_Click

        btn_measuring_tool.Checked = btn_cm_measure.Checked

        AddHandler btn_measuring_tool.Click, AddressOf btn_measurement_tool_Click
    End Sub

    Private Sub btn_measurement_tool_Click(a As Object, b As EventArgs)

        SceneRenderer.RenderingObjects = If(btn_measuring_tool.Checked, Scene.MeasurementMode, Scene.ChargeSelectionMode)
        Cursor = If(btn_measuring_tool.Checked, Cursors.Cross, Cursors.Arrow)
        RemoveHandler btn_cm_measure.Click, AddressOf btn_cm_measure_Click
        btn_cm_measure.Checked = btn_measuring_tool.Checked
        AddHandler btn_cm_measure.Click, AddressOf btn_cm_measure_Click

    End Sub

    Public Sub OnViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Only ViewingPlane changes are forwarded to the scene; other view-model changes reach the
        ' controls through the bindings.
        If e.PropertyName = NameOf(ViewModel.ViewingPlane) Then Scene.ViewingPlane = ViewModel.ViewingPlane

    End Sub

    Private Sub btn_cm_selected_unassign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cm_selected_unassign.Click
        InteractionObject.UnassignSelectedCharges()
    End Sub


    Private Sub btn_cm_select_all_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cm_select_all.Click
        InteractionObject.SelectAllInActiveRing()
    End Sub

    Private Sub btn_cm_zoom_fit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_zoom_fit.Click, btn_cm_zoom_fit.Click
        SceneRenderer.ZoomFit()
    End Sub

    Private Sub btn_set_offset_to_ring(sender As Object, e As EventArgs) Handles btn_offset_ring.Click, btn_cm_offset_ring.Click
        ViewModel.SetOffsetToRingPlane()
    End Sub

    Private Sub btn_set_custom(sender As Object, e As EventArgs) Handles btn_offset_custom.Click, btn_cm_offset_custom.Click

        ' Offset is held in meters and shown in inches for non-metric projects, e.g. 0.0254 is
        ' offered as 1.
        Dim offsetValue = ViewModel.Offset
        Dim cvt As LengthConverter = New LengthConverter(Length.Unit.Meter, Length.Unit.Inch)
        ' With no active project, the lifted comparison gives Nothing, If treats that as false,
        ' and the value stays in meters.
        If GlobalSettings.ActiveProject?.Metric = False Then
            offsetValue = cvt.ConvertFromBase(offsetValue)
        End If

        Dim s = DialogFactory.InputBox(UI_Strings.str_enter_new_offset, UI_Strings.str_Offset1, offsetValue.ToString, False)
        Dim v As Double
        ' A cancelled, empty or unparseable entry leaves the offset unchanged; parsing uses the
        ' current culture.
        If String.IsNullOrEmpty(s) OrElse Not Double.TryParse(s, v) Then Return
        If GlobalSettings.ActiveProject?.Metric = False Then
            ' Inches entered are turned back into meters, e.g. 2 becomes 0.0508.
            v = cvt.ConvertToBase(v)
        End If
        ViewModel.Offset = v
    End Sub

    Private Sub btn_center_to_ring(sender As Object, e As EventArgs) Handles btn_center_viewport.Click, btn_cm_center_viewport.Click

        ' Moves the viewport so the active ring's centre, projected onto the current viewing
        ' plane, sits in the middle.
        Viewport.Center = ViewModel.GetRingCenterOnViewingPlane
    End Sub

    Private Sub context_menu_popupopen(sender As Object, e As PopupOpenEventArgs) Handles cm_right_click.PopupOpen


        ' With no active ring, the menu is not shown at all.
        If InteractionObject.ActiveRing Is Nothing Then
            e.Cancel = True
            Return
        End If

        ' The assign submenu is rebuilt on each open, with one item per visible blast plus a final
        ' item, after a separator, built without a blast.
        btn_cm_selected_assign.SubItems.Clear()
        For Each b In InteractionObject.Blasts
            If Not b.Visible Then Continue For
            Dim bib = New BlastContextMenuButtonItem(InteractionObject, b)

            btn_cm_selected_assign.SubItems.Add(bib)
        Next
        Dim bb = New BlastContextMenuButtonItem(InteractionObject)
        bb.BeginGroup = True

        btn_cm_selected_assign.SubItems.Add(bb)

        btn_cm_select_all_with_explosive.SubItems.Clear()
        ' The explosive submenu lists the explosives in the active ring, rebuilt on each open.
        For Each e1 In InteractionObject.GetExplosivesInActiveRing()
            Dim ee = New RingViewExplosiveContextMenuButtonItem(InteractionObject, e1)
            btn_cm_select_all_with_explosive.SubItems.Add(ee)
        Next

        Dim has_selected_charges = InteractionObject.SelectedCharges.Count > 0
        ' has_charges is the negation of has_selected_charges, so the menu shows either the
        ' assignment group or the selection and viewport groups, never both.
        Dim has_charges = Not has_selected_charges
        ' The explosive filter appears only when nothing is selected and the active ring has at
        ' least one explosive.
        Dim has_explosives = has_charges AndAlso btn_cm_select_all_with_explosive.SubItems.Count > 0

        ' Unassign is enabled only if at least one selected charge has a BlastId other than -1.
        Dim has_charge_assigned = InteractionObject.SelectedCharges.Count > 0 AndAlso InteractionObject.SelectedCharges.Any(Function(x) x.BlastId <> -1)
        lbl_assign.Visible = has_selected_charges
        btn_cm_selected_assign.Visible = has_selected_charges
        btn_cm_selected_unassign.Visible = has_selected_charges
        btn_cm_selected_unassign.Enabled = has_charge_assigned
        lbl_selection.Visible = has_charges

        btn_cm_select_all.Visible = has_charges
        btn_cm_select_all_with_explosive.Visible = has_explosives
        lbl_viewport.Visible = has_charges
        btn_cm_zoom_fit.Visible = has_charges
        btn_cm_center_viewport.Visible = has_charges
        btn_cm_measure.Visible = has_charges

        ' The offset submenu follows the same rule as the viewport items and is hidden while
        ' charges are selected.
        btn_cm_offset.Visible = has_charges
    End Sub


End Class
