' Wires the hole layout control's context menu and toolbar toggles to forms and display settings.
' Each event handler with a (sender, e) signature hands off to a parameterless method. That method
' opens a form bound to _global, and often to the current _ringEntity, or it writes a button's
' Checked state into the active ring set's display settings. RefreshMenuItemStates works the other
' way, reading those settings back into the buttons when the grid gains focus, so the toggle and
' refresh paths must map each button to the same GridType. Theme changes reach the renderer
' through UpdateAdjacentRings, which recomputes the adjacent rings and pushes them, with their
' settings, before repainting.
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.TextFormatting
Imports Stroma.Grid

Imports Aegis.Extensions
Imports Aegis.HoleLayoutControlGlyphManager

Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common
Imports System.Drawing.Drawing2D
Imports calmeZo.Utilities
Imports calmeZo.Aegis.Common
Imports calmeZo.Aegis.mine
Imports System.ComponentModel
Imports Panel = UUBase.Common.Core.Panel
Imports UUBase.Common.Math
Imports Aegis.Interactivity
Imports UUBase.Common.Charting
Imports DxProgressBar = DevExpress.XtraEditors.ProgressBarControl
Imports Svg

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

    ''' <summary>
    ''' Event data holding a single 3D point; the constructor stores the given Point3 as it is.
    ''' </summary>
    Public Class MouseClicked3DEventArgs
        Inherits EventArgs


        Public Property point As Point3

        Public Sub New(point As Point3)
            Me.point = point
        End Sub

    End Class


    ''' <summary>
    ''' Copied into referenceLineItem.Checked by RefreshMenuItemStates, but only while a renderer
    ''' exists.
    ''' </summary>
    Private referenceLineVisible As Boolean


    ''' <summary>
    ''' Cached theme style, kept so it is still available when a renderer is assigned after the
    ''' theme was read.
    ''' </summary>
    Private ringsBehindChargesLineStyle As LineStyle2

    ''' <summary>
    ''' The Checked state of these buttons is read by the click handlers and overwritten from
    ''' settings by RefreshMenuItemStates.
    ''' </summary>
    Private circleOverlaysItem As ButtonItem
    Private cellPlaneItem As ButtonItem
    Private displaySettingsItem As ButtonItem
    Private referenceLineItem As ButtonItem
    Private elevationGridItem As ButtonItem
    Private viewPlaneItem As ButtonItem
    ''' <summary>
    ''' Result of the last FindAdjacentRings call; it keeps its previous value when the scenario or
    ''' settings are unavailable.
    ''' </summary>
    Private foundAdjacentRings As List(Of RingEntity)
    Private adjacentRingDisplaySettings As AdjacentRingsDisplaySettings

    ''' <summary>
    ''' Stores the style in the field before the renderer check, so the value is kept even without a
    ''' renderer, then repaints.
    ''' </summary>
    Private Sub UpdateRingsBehindChargesLineStyle()
        ringsBehindChargesLineStyle = _global.Theme.LightTableProperties.LightTableRingsBehindChargesLineStyle

        If _renderer IsNot Nothing Then
            _renderer.LightTableRingsBehindChargesLineStyle = ringsBehindChargesLineStyle
        End If

        Invalidate()
    End Sub

    ''' <summary>
    ''' Any theme property change triggers a full recompute, whatever e.PropertyName is.
    ''' </summary>
    Private Sub Theme_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        UpdateAdjacentRings()
    End Sub

    ''' <summary>
    ''' Each step is guarded separately. A missing theme keeps the old settings, and a missing
    ''' scenario keeps the old ring list. The renderer then receives whatever is current, which may
    ''' be Nothing if neither was ever set.
    ''' </summary>
    Private Sub UpdateAdjacentRings()
        If _global IsNot Nothing AndAlso _global.Theme IsNot Nothing Then
            adjacentRingDisplaySettings = _global.Theme.AdjacentRingSettings
        End If

        If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso adjacentRingDisplaySettings IsNot Nothing Then
            ' Searches all ring sets of the active scenario for rings near _ringEntity, within the
            ' tolerance taken from the theme's adjacent ring settings.
            foundAdjacentRings = FindAdjacentRings(_ringEntity, _global.ActiveProject.ActiveScenario.RingSets, adjacentRingDisplaySettings.AdjacentRingTolerance)
        End If

        If _renderer IsNot Nothing Then
            _renderer.AdjacentRingSettings = adjacentRingDisplaySettings
            _renderer.AdjacentRings = foundAdjacentRings
        End If

        Invalidate()
    End Sub

    Private Sub RingViewDisplaySettings_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Only the "to-display" change re-evaluates the button; it is enabled only while editing
        ' is allowed and a ring set is loaded.
        If String.Equals(e.PropertyName, "to-display") Then
            displaySettingsItem.Enabled = AllowEdit AndAlso RingSet IsNot Nothing
        End If
    End Sub


    ''' <summary>
    ''' Each menu event is forwarded to a parameterless handler, so the same action can be run
    ''' without event arguments.
    ''' </summary>
    Private Sub HoleLayoutChangeDrillParamsHandler(ByVal sender As Object, ByVal e As EventArgs)
        ChangeDrillParamsHandler()
    End Sub
    Private Sub ChangeDrillParamsHandler()
        ShowChildForm(New ChangeDrillParameters(_global, False))
    End Sub

    Private Sub HoleLayoutCopyActiveRingHandler(ByVal sender As Object, ByVal e As HoleLayoutContextMenu.HoleLayoutContextEventArgs)
        CopyActiveRingHandler()
    End Sub
    Private Sub CopyActiveRingHandler()
        ShowChildForm(New CopyActiveRing2(_global, False))
    End Sub
    Private Sub HoleLayoutNewSlotPatternHandler(sender As Object, e1 As HoleLayoutContextMenu.NewSlotHoleLayoutContextEventArgs)
        ' The slot pattern carried by the event arguments is passed straight to the editor.
        ShowChildForm(New SlotPatternEditor3(_global, e1.Pattern))
    End Sub
    Private Sub HoleLayoutChangeHoleDrillingParameters(sender As Object, e As EventArgs)
        ChangeHoleDrillingParametersHandler()
    End Sub
    Private Sub ChangeHoleDrillingParametersHandler()
        ' Shown modally and disposed by Using once closed, unlike the forms passed to
        ' ShowChildForm.
        Using form As New ChangeHoleDrillingParameters(_global)
            form.ShowDialog(Me)
        End Using
    End Sub
    Private Sub HoleLayoutExtendContractHolesHandler(ByVal sender As Object, ByVal e As HoleLayoutContextMenu.HoleLayoutContextEventArgs)
        ExtendContractHolesHandler()
    End Sub
    Private Sub ExtendContractHolesHandler()
        ShowChildForm(New ExtendContractHoles(_global, _ringEntity))
    End Sub
    Private Sub HoleLayoutDeleteHoleHandler(ByVal sender As Object, ByVal e As HoleLayoutContextMenu.HoleLayoutContextEventArgs)
        DeleteHoleHandler()
    End Sub
    Private Sub DeleteHoleHandler()
        ShowChildForm(New DeleteMultipleHoles(_global))
    End Sub
    Private Sub HoleLayoutDeleteChargeHandler(ByVal sender As Object, ByVal e As HoleLayoutContextMenu.HoleLayoutContextEventArgs)
        DeleteChargeHandler()
    End Sub
    Private Sub DeleteChargeHandler()
        ShowChildForm(New DeleteMultipleCharges(_global))
    End Sub
    Private Sub HoleLayoutIsosurfaceRingsHandler(sender As Object, e1 As EventArgs)
        ShowChildForm(New IsosurfaceRingsForm(_global, _ringEntity))
    End Sub
    ''' <summary>
    ''' Does nothing when _global is Nothing; otherwise asks the global actions to explode the slot
    ''' of the current ring entity.
    ''' </summary>
    Private Sub ExplodeSlotCommand()
        If _global IsNot Nothing Then
            _global.Actions.ExplodeSlot(_ringEntity)
        End If
    End Sub

    Private Sub CircleOverlaysItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        CircleOverlaysItemHandler()
    End Sub
    ''' <summary>
    ''' Reads circleOverlaysItem.Checked after the click has toggled it. The full null chain guards
    ''' the nested settings, and Invalidate runs even when the settings are absent.
    ''' </summary>
    Private Sub CircleOverlaysItemHandler()
        If _global IsNot Nothing Then
            If _global.InteractionObject IsNot Nothing AndAlso _global.InteractionObject.ActiveRingsetDisplaySettings IsNot Nothing AndAlso _global.InteractionObject.ActiveRingsetDisplaySettings.RingViewDisplaySettings IsNot Nothing AndAlso _global.InteractionObject.ActiveRingsetDisplaySettings.RingViewDisplaySettings.ToeCircleOverlayDisplaySettings IsNot Nothing Then
                _global.InteractionObject.ActiveRingsetDisplaySettings.RingViewDisplaySettings.ToeCircleOverlayDisplaySettings.DrawCirclesForAllElements = circleOverlaysItem.Checked
            End If
        End If

        Invalidate()
    End Sub
    Private Sub CellPlaneItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        CellPlaneItemHandler()
    End Sub
    ''' <summary>
    ''' Checked selects the Grid overlay and shows grid lines; unchecked sets the overlay to None.
    ''' The elevation button writes the same GridOverlayToDisplay, so unchecking this also clears an
    ''' active elevation overlay.
    ''' </summary>
    Private Sub CellPlaneItemHandler()
        If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then
            With _global.ActiveProject.ActiveScenario.ActiveRingSet.DisplaySettings.RingViewDisplaySettings
                .GridOverlayToDisplay = If(cellPlaneItem.Checked, SettingsEnumerations.GridType.Grid, SettingsEnumerations.GridType.None)
                .GridDisplaySettings.ShowGridLines = cellPlaneItem.Checked
            End With
        End If
    End Sub
    Private Sub HoleLayoutGridItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        HoleLayoutGridItemHandler()
    End Sub
    ''' <summary>
    ''' Checked selects Elevation, unchecked sets None. Because the overlay is one enum value,
    ''' enabling elevation replaces a cell plane grid, and RefreshMenuItemStates will then show
    ''' cellPlaneItem unchecked.
    ''' </summary>
    Private Sub HoleLayoutGridItemHandler()
        If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then
            With _global.ActiveProject.ActiveScenario.ActiveRingSet.DisplaySettings.RingViewDisplaySettings
                .GridOverlayToDisplay = If(elevationGridItem.Checked, SettingsEnumerations.GridType.Elevation, SettingsEnumerations.GridType.None)
            End With
        End If
    End Sub

    Private Sub ToePositionItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        AdjustCollarToePositionHandler()
    End Sub
    Private Sub AdjustCollarToePositionHandler()
        ' The Try/Finally disposes the dialog even if ShowDialog throws.
        Dim form As New AdjustManualCollarToeSpacing(_global, _ringEntity)
        Try
            form.StartPosition = FormStartPosition.CenterParent
            form.ShowDialog(Me)
        Finally
            If form IsNot Nothing Then CType(form, IDisposable).Dispose()
        End Try
        ' Runs only after the modal dialog closes, so the cleared map and repaint reflect any
        ' spacing changes made in it.
        Clearmap()
        Invalidate()
    End Sub
    Private Sub ViewPlaneItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ViewPlaneItemHandler()
    End Sub
    ''' <summary>
    ''' Does nothing without a renderer. The shared ViewPlaneState gets the renderer's current plane
    ''' before it is attached to the button and executed, and PanToPlane runs last so the view moves
    ''' to that plane.
    ''' </summary>
    Private Sub ViewPlaneItemHandler()
        Dim state As ViewPlaneState

        If _renderer IsNot Nothing Then
            state = ViewPlaneState.getInstance()
            state.Plane = _renderer.Plane
            ControlStateManager.attach(state, viewPlaneItem)
            ControlStateManager.execute(state)
            PanToPlane()
        End If
    End Sub
    Private Sub RingVisualizationMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        ShowRingVisualizationMenu()
    End Sub
    ''' <summary>
    ''' Reads the active ring set's settings without null checks. Inside a Main parent the form is
    ''' hosted through Main.ShowChildForm; otherwise it is shown modeless and owned by this control.
    ''' </summary>
    Private Sub ShowRingVisualizationMenu()
        Dim form As RingViewDisplaySettingsForm
        Dim displaySettings As RingViewDisplaySettings

        displaySettings = _global.ActiveProject.ActiveScenario.ActiveRingSet.DisplaySettings.RingViewDisplaySettings
        form = New RingViewDisplaySettingsForm(_global, displaySettings)

        If TypeOf ParentForm Is Main Then
            CType(ParentForm, Main).ShowChildForm(form)
        Else
            form.Show(Me)
        End If
    End Sub

    Private Sub Grid_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        RefreshMenuItemStates()
    End Sub
    ''' <summary>
    ''' Syncs the buttons from settings. The cell plane and elevation buttons both derive from one
    ''' GridOverlayToDisplay value, so at most one ends up checked: Grid checks cellPlaneItem only,
    ''' Elevation checks elevationGridItem only, and None clears both.
    ''' </summary>
    Private Sub RefreshMenuItemStates()
        If _renderer IsNot Nothing AndAlso _global IsNot Nothing AndAlso _global.InteractionObject IsNot Nothing Then
            If _global.InteractionObject.ActiveRingsetDisplaySettings IsNot Nothing AndAlso _global.InteractionObject.ActiveRingsetDisplaySettings.RingViewDisplaySettings IsNot Nothing AndAlso _global.InteractionObject.ActiveRingsetDisplaySettings.RingViewDisplaySettings.ToeCircleOverlayDisplaySettings IsNot Nothing Then
                circleOverlaysItem.Checked = _global.InteractionObject.ActiveRingsetDisplaySettings.RingViewDisplaySettings.ToeCircleOverlayDisplaySettings.DrawCirclesForAllElements
            End If
        End If

        If _renderer IsNot Nothing Then referenceLineItem.Checked = referenceLineVisible
        ' Uses the _ringSet field, while the click handlers write to the scenario's ActiveRingSet;
        ' both must refer to the same set for the buttons to match.
        If _ringSet IsNot Nothing Then
            cellPlaneItem.Checked = (_ringSet.DisplaySettings.RingViewDisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Grid)
            elevationGridItem.Checked = (_ringSet.DisplaySettings.RingViewDisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Elevation)
        End If
    End Sub


End Class
