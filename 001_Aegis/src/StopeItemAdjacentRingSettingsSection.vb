' Binds the adjacent-ring display controls of a settings panel to the
' AdjacentRingsReportItemDisplaySettings object held in the inherited _settings field, and picks
' which hole controls appear by view type. SetDataBindings wires the checkboxes and style pickers
' both ways, so edits flow straight into the settings, and ties most controls' Enabled state to
' ShowThisOnThisViewType. The ring-name position combo has no binding; the two handlers keep its
' Enabled state in step with the checkboxes and write a committed choice back to the settings.
Imports System.Drawing.Drawing2D
Imports calmeZo.Aegis.Base
Imports CalteNor
Imports DevComponents.DotNetBar
Imports UUBase.Common.ObjectStyles
Imports UU_IO
Imports UUBase


Public Class StopeItemAdjacentRingSettingsSection
    Inherits AdjacentRingSettingsSection

    ''' <summary>
    ''' Selects the layout in SetDataBindings: plan view binds the hole controls, long section hides
    ''' them.
    ''' </summary>
    Public Enum ViewType
        LongSection = 0
        PlanView = 1
    End Enum

    ''' <summary>
    ''' Defaults to LongSection (0) until assigned, since it is an enum field.
    ''' </summary>
    Private _viewType As ViewType

    Private Sub SetDataBindings()
        ' CType throws InvalidCastException if _settings holds any other type, so this panel needs
        ' this settings type.
        Dim longSectionSettings As AdjacentRingsReportItemDisplaySettings = CType(_settings, AdjacentRingsReportItemDisplaySettings)

        ' WinForms rejects a second binding to the same control property, so each group clears
        ' before adding, which lets this method run more than once.
        lspReferenceStyle.DataBindings.Clear()
        chkUseReferenceStyle.DataBindings.Clear()

        ' OnPropertyChanged pushes each click into the settings at once rather than waiting for
        ' validation.
        chkUseReferenceStyle.DataBindings.Add(New Binding("Checked", _settings, "UseSectionStyles", True, DataSourceUpdateMode.OnPropertyChanged))
        chkUseReferenceStyle.DataBindings.Add(New Binding("Enabled", _settings, "ShowThisOnThisViewType", False, DataSourceUpdateMode.OnPropertyChanged))
        lspReferenceStyle.DataBindings.Add(New Binding("AdjacentRingLineStyle", _settings, "ReferenceLineStyle", True, DataSourceUpdateMode.OnPropertyChanged))

        lspReferenceStyle.DataBindings.Add(New Binding("Enabled", _settings, "ShowThisOnThisViewType", False, DataSourceUpdateMode.OnPropertyChanged))
        chkShowAdjacentRingName.DataBindings.Clear()
        chkShowAdjacentRingName.DataBindings.Add(New Binding("Checked", _settings, "ShowAdjacentRingNtCoordinate", True, DataSourceUpdateMode.OnPropertyChanged))
        chkShowAdjacentRingName.DataBindings.Add(New Binding("Enabled", _settings, "ShowThisOnThisViewType", True, DataSourceUpdateMode.OnPropertyChanged))

        ' Both views use the same position enum, shown with its first text.
        If _viewType = ViewType.PlanView Then
            cmbAdjacentRingName.Initialize(
                GetType(AdjacentRingsReportItemDisplaySettings.RingIdPosition), longSectionSettings.PositionAdjacentRingId,
                0)
        ElseIf _viewType = ViewType.LongSection Then
            cmbAdjacentRingName.Initialize(
GetType(AdjacentRingsReportItemDisplaySettings.RingIdPosition), longSectionSettings.PositionAdjacentRingId, 0)
        End If

        chkShowReferenceLine.DataBindings.Clear()
        chkShowReferenceLine.DataBindings.Add(New Binding("Checked", _settings, "ShowAdjacentRingReference", True, DataSourceUpdateMode.OnPropertyChanged))
        chkShowReferenceLine.DataBindings.Add(New Binding("Enabled", _settings, "ShowThisOnThisViewType", True, DataSourceUpdateMode.OnPropertyChanged))

        ' The combo's Enabled state is set by hand from the checkbox states at this moment; for
        ' example, name checked but rings unchecked leaves it disabled.
        If chkShowAdjacentRingName.Checked AndAlso chkShowAdjacentRings.Checked Then
            cmbAdjacentRingName.Enabled = True

            ' Reselects the stored position so the combo shows the current setting.
            cmbAdjacentRingName.SelectedEnumValue = longSectionSettings.PositionAdjacentRingId
        Else
            cmbAdjacentRingName.Enabled = False
        End If

        If _viewType = ViewType.PlanView Then
            chkShowHoles.DataBindings.Clear()
            chkShowHoles.DataBindings.Add(New Binding("Checked", _settings, "ShowAdjacentRingHole", True, DataSourceUpdateMode.OnPropertyChanged))
            chkShowHoles.DataBindings.Add(New Binding("Enabled", _settings, "ShowThisOnThisViewType", True, DataSourceUpdateMode.OnPropertyChanged))

            chkShowHoleLabel.DataBindings.Clear()
            chkShowHoleLabel.DataBindings.Add(New Binding("Checked", _settings, "ShowAdjacentRingHoleLabel", True, DataSourceUpdateMode.OnPropertyChanged))
            chkShowHoleLabel.DataBindings.Add(New Binding("Enabled", _settings, "ShowThisOnThisViewType", True, DataSourceUpdateMode.OnPropertyChanged))

            tsHoleLabelStyle.DataBindings.Clear()
            tsHoleLabelStyle.DataBindings.Add(New Binding("SelectedTextStyle", _settings, "AdjacentRingHoleLabelStyle", True, DataSourceUpdateMode.OnPropertyChanged))
            tsHoleLabelStyle.DataBindings.Add(New Binding("Enabled", _settings, "ShowThisOnThisViewType", True, DataSourceUpdateMode.OnPropertyChanged))
        ElseIf _viewType = ViewType.LongSection Then
            ' Long section shows no holes, so the hole labels, checkboxes and style picker are
            ' hidden instead of bound, and their existing bindings are left untouched.
            lblAdjacentRingHole.Visible = False
            lblHoles.Visible = False
            lblHoleLabels.Visible = False
            lblHoleLabelStyle.Visible = False
            chkShowHoles.Visible = False
            chkShowHoleLabel.Visible = False
            tsHoleLabelStyle.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Acts only while the adjacent rings box is checked; otherwise the combo's Enabled state stays
    ''' as it was.
    ''' </summary>
    Private Sub chkShowAdjacentRingName_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAdjacentRingName.CheckedChanged
        If chkShowAdjacentRings.Checked Then
            cmbAdjacentRingName.Enabled = chkShowAdjacentRingName.Checked
        End If
    End Sub

    ''' <summary>
    ''' With no binding on the combo, this handler is the only place in the class where a new
    ''' position reaches the settings, converting the selected value back to RingIdPosition.
    ''' </summary>
    Private Sub cmbAdjacentRingName_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbAdjacentRingName.SelectionChangeCommitted
        CType(_settings, AdjacentRingsReportItemDisplaySettings).PositionAdjacentRingId = CType(cmbAdjacentRingName.SelectedEnumValue,
                                                                                                AdjacentRingsReportItemDisplaySettings.RingIdPosition)
    End Sub

End Class
