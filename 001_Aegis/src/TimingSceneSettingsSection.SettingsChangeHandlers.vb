' Keeps the timing scene option controls and the settings objects in step in both directions. When
' the user picks a ring marker calculation method, the combo handler writes it into settings and
' unlocks the fixed-width input only for the Fixed method. When a settings object raises
' PropertyChanged, the matching handler copies the new value back into its combo box. It detaches
' the combo's SelectedIndexChanged handler first and reattaches it afterwards, so the programmatic
' selection does not run the user-change path. upd_gui shows the relative-holes controls only in
' RelativeHoles mode, and two shared functions return fixed Boolean constants.
Partial Public Class TimingSceneSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    ''' <summary>
    ''' Settings are written before the Select Case, so the read-only decision uses the value just
    ''' stored: Fixed gives editable input, and any other method makes it read-only.
    ''' </summary>
    Private Sub cbo_how_to_calc_ring_markers_Changed(ByVal sender As Object, ByVal e As System.EventArgs)

        Settings.RingMarkerPositionSettings.HowToCalculateRingMarker = cbo_how_to_calc_ring_markers.SelectedEnumValue

        Select Case Settings.RingMarkerPositionSettings.HowToCalculateRingMarker
            Case RingMarkerScreenElementSettings.RingMarkerLengthType.Fixed
                dui_ring_marker_fixed_width.IsInputReadOnly = False

            Case Else
                dui_ring_marker_fixed_width.IsInputReadOnly = True
        End Select

        ' The label's Enabled state is derived from the input's read-only flag, so the two always
        ' agree after this handler runs.
        lbl_fixed_marker_length.Enabled = Not dui_ring_marker_fixed_width.IsInputReadOnly
    End Sub

    Private Sub upd_gui(ByVal positionMode As HolesPositioningSettings.PositioningType)

        ' Starting at False means every mode other than RelativeHoles hides the whole group.
        Dim visi As Boolean = False

        Select Case positionMode

            Case HolesPositioningSettings.PositioningType.RelativeHoles
                visi = True

        End Select

        grpLbl_RelativeHoles.Visible = visi

        lblUniform.Visible = visi
        lblSpacingRatio.Visible = visi
        chk_uniform.Visible = visi

        spacing_ratio.Visible = visi
        lblPercentage.Visible = visi

    End Sub

    Private Sub OnHolePositionSettingsChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' Only the hole position mode property is handled, and other property names leave the
        ' controls untouched.
        If e.PropertyName = HolesPositioningSettings.PI_HOLE_POSITION_MODE Then

            ' The handler is detached so setting SelectedEnumValue does not fire it.
            RemoveHandler cbo_hole_position_mode.SelectedIndexChanged, AddressOf cbo_hole_position_mode_SelectedIndexChanged
            cbo_hole_position_mode.SelectedEnumValue = Settings.HolePositionSettings.HolePositionMode

            ' Visibility is refreshed here directly while the combo's handler is still detached.
            Call upd_gui(Settings.HolePositionSettings.HolePositionMode)

            AddHandler cbo_hole_position_mode.SelectedIndexChanged, AddressOf cbo_hole_position_mode_SelectedIndexChanged

        End If

    End Sub

    Private Sub OnRingMarkerSettingsChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' Only the fixed-width input's read-only state and its label are set by
        ' cbo_how_to_calc_ring_markers_Changed, which is detached here, so they are not recomputed
        ' by this path.
        If e.PropertyName = RingMarkerScreenElementSettings.PI_HOW_TO_CALC_RING_MARKER Then

            RemoveHandler cbo_how_to_calc_ring_markers.SelectedIndexChanged, AddressOf cbo_how_to_calc_ring_markers_Changed
            cbo_how_to_calc_ring_markers.SelectedEnumValue = Settings.RingMarkerPositionSettings.HowToCalculateRingMarker
            AddHandler cbo_how_to_calc_ring_markers.SelectedIndexChanged, AddressOf cbo_how_to_calc_ring_markers_Changed
        End If

    End Sub

    Private Sub OnHoleDrawingSettingsChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        If e.PropertyName = RingsetHolesDisplaySettings.PI_SELECTED_HOLE_DRAWING_MODE Then

            RemoveHandler cbo_hole_drawing_mode.SelectedIndexChanged, AddressOf cbo_hole_drawing_mode_SelectedIndexChanged
            cbo_hole_drawing_mode.SelectedEnumValue = Settings.HoleDrawingSettings.SelectedHoleDrawingMode
            AddHandler cbo_hole_drawing_mode.SelectedIndexChanged, AddressOf cbo_hole_drawing_mode_SelectedIndexChanged

        End If

    End Sub

    Private Sub OnExplosiveDrawingSettingsChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' The property name comes from the explosive drawing settings type, while the value is
        ' read through HoleDrawingSettings.ColorHolesByExplosiveSettings.
        If e.PropertyName = RingsetHolesColoredByExplosiveDrawingSettings.PI_AVAILABLE_HOLE_DRAWING_MODE Then

            RemoveHandler cbo_hole_explosive_drawing.SelectedIndexChanged, AddressOf cbo_hole_explosive_drawing_SelectedIndexChanged

            cbo_hole_explosive_drawing.SelectedEnumValue = Settings.HoleDrawingSettings.ColorHolesByExplosiveSettings.ExplosiveHoleDrawingMode
            AddHandler cbo_hole_explosive_drawing.SelectedIndexChanged, AddressOf cbo_hole_explosive_drawing_SelectedIndexChanged

        End If

    End Sub

    Private Sub OnLabelsStyleChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' Select Case True runs the first case whose comparison holds, so each property name
        ' updates at most one combo, and unmatched names do nothing.
        Select Case True

            Case e.PropertyName = RingsetHoleTimingLabelDisplayStyle.PI_HOLE_LABEL_POSITION

                RemoveHandler cbo_hole_label_position.SelectedIndexChanged, AddressOf cbo_hole_label_position_SelectedIndexChanged

                cbo_hole_label_position.SelectedEnumValue = Settings.HolesLabelsStyle.HoleLabelPosition

                AddHandler cbo_hole_label_position.SelectedIndexChanged, AddressOf cbo_hole_label_position_SelectedIndexChanged

            Case e.PropertyName = RingsetHoleTimingLabelDisplayStyle.PI_DELAY_LABEL_POSITION

                RemoveHandler cbo_delay_label_position.SelectedIndexChanged, AddressOf cbo_delay_label_position_SelectedIndexChanged

                cbo_delay_label_position.SelectedEnumValue = Settings.HolesLabelsStyle.DelayLabelPosition

                AddHandler cbo_delay_label_position.SelectedIndexChanged, AddressOf cbo_delay_label_position_SelectedIndexChanged

        End Select

    End Sub

    ''' <summary>
    ''' Shared constant predicates, usable wherever a parameterless Boolean function is required.
    ''' </summary>
    Friend Shared Function AlwaysTrue() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse() As Boolean
        Return False
    End Function

End Class
