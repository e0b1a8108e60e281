' Builds a delimited text report of the attenuation inputs and results, and handles controller
' property changes, detail toggling and chart marker clicks for this control. CopyDataToString
' writes a timestamp line and a name/value/unit header row. It then writes rock and explosive
' property rows, a curve block chosen by the data entry combo index, the k and b values, overlay
' values outside custom entry, and the comments. Chart_MarkerExcluded maps a clicked chart point
' back to the nearest row of the controller's binding list and flips that row's exclusion, then
' selects that row in the grid. The details label flips a button, and ShowDetails reads that
' button's checked state to show or hide the rock panel.
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Strings
Imports CalteNor
Imports System.ComponentModel
Imports System.Text
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions


Partial Public Class AttenuationControl
   Inherits ControlledControl

   ''' <summary>
   ''' Each row is a localized label joined by the delimiter with its value, and the delimiter is
   ''' passed into the formatting helpers as well. The filled builder is returned rather than a
   ''' string, so the caller decides how to emit it.
   ''' </summary>
   Public Function CopyDataToString(ByVal delimiter As Char, ByVal model As AttenuationModel) As StringBuilder
      Dim sb As New StringBuilder
      ' With no rock on the controller, a new default Rock is used, so every rock row is still
      ' written.
      Dim currentRock As Rock = If(Me.Controller.Rock Is Nothing, New Rock, Me.Controller.Rock)
      ' These metric-to-imperial converters are used with DisplayBaseUnits for the explosive
      ' diameter and velocity rows, which have no display unit input of their own on this control.
      Dim velocityUnitConverter As New VelocityConverter(Velocity.Unit.metersPerSecond, Velocity.Unit.feetPerSecond)
      Dim lengthUnitConverter As New LengthConverter(Length.Unit.meters, Length.Unit.feet)

      sb.AppendLine(calmeZo.GlobalResources.Localizable.Common.str_Generated_by_Aegis.CreateTimestampString(True))
      sb.AppendLine(String.Join(delimiter, My.Resources.UI_Strings.str_Name1, My.Resources.UI_Strings.str_Value, My.Resources.UI_Strings.str_Unit))

      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Rock, currentRock?.Name)).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Wave, currentRock?.PWaveVelocity.FormatDecimalWithUnitsHideZeros(Me.dui_pwave, delimiter, True, True))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Density, currentRock?.Density.FormatDecimalWithUnitsHideZeros(Me.dui_rock_density, delimiter, True, True))).AppendLine()

      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Static_Tensile_Strength, currentRock?.StaticTensileStrength.FormatDecimalWithUnitsHideZeros(Me.dui_static_tensile_strength, delimiter, True, True))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Static_Compressive_Strength, currentRock?.StaticCompressiveStrength.FormatDecimalWithUnitsHideZeros(Me.dui_static_compressive_strength, delimiter, True, True))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Wave1, currentRock?.SWaveVelocity.FormatDecimalWithUnitsHideZeros(Me.dui_swave, delimiter, True, True))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Crack_Velocity, currentRock?.CrackVelocity.FormatDecimalWithUnitsHideZeros(Me.dui_crack_velocity, delimiter, True, True))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Dynamic_Tensile_Strength, currentRock?.DynamicTensileStrength.FormatDecimalWithUnitsHideZeros(Me.dui_dynamic_tensile_strength, delimiter, True, True))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Dynamic_Compressive_Strength, currentRock?.DynamicCompressiveStrength.FormatDecimalWithUnitsHideZeros(Me.dui_dynamic_compressive_strength, delimiter, True, True))).AppendLine()

      ' With no explosive selected, the ?. calls yield Nothing and String.Join writes that field
      ' as empty, so the labels still appear.
      Dim selectedExplosive = Me.Controller.SelectedExplosive
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Explosive, selectedExplosive?.Name)).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Charge_Density, selectedExplosive?.LoadedDensity.FormatDecimalWithUnitsHideZeros(dui_explosive_density, delimiter, True, True))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Critical_Diameter, selectedExplosive?.CriticalDiameter.FormatDecimal(lengthUnitConverter, DisplayBaseUnits, True, delimiter, False))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Critical_Detonation_Velocity, selectedExplosive?.CriticalVelocity.FormatDecimal(velocityUnitConverter, DisplayBaseUnits, True, delimiter, False))).AppendLine()

      ' The reaction-rate rows read Controller.ExplosiveProperties directly, not the selected
      ' explosive, so they are written whether or not an explosive is selected.
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Reaction_Rate_Diameter, Me.Controller.ExplosiveProperties.ReactionRateDiameter.FormatDecimal(lengthUnitConverter, DisplayBaseUnits, True, delimiter, False))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_VOD_At_Reaction_Rate_Diameter, Me.Controller.ExplosiveProperties.VODAtReactionRateDiameter.FormatDecimal(velocityUnitConverter, DisplayBaseUnits, True, delimiter, False))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Ideal_Diameter, selectedExplosive?.IdealDiameter.FormatDecimal(lengthUnitConverter, DisplayBaseUnits, True, delimiter, False))).AppendLine()
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Ideal_Detonation_Velocity, selectedExplosive?.IdealVelocity.FormatDecimal(velocityUnitConverter, DisplayBaseUnits, True, delimiter, False))).AppendLine()

      ' Index 0 is near field, 1 is far field and 2 is custom; any other index writes no curve
      ' block, and the k and b rows follow directly.
      If Me.cbo_data_entry.SelectedIndex = 0 Then
         sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Curve_Type, My.Resources.UI_Strings.str_Near_Field)).AppendLine()
         ' Each column heading takes its unit text from the matching grid column through
         ' GetUnitSystem, forming the header for the grid cells copied on the next line.
         sb.AppendLine(String.Join(delimiter, My.Resources.UI_Strings.str_Exclude_Value, My.Resources.UI_Strings.str_Hole_Number, String.Format(My.Resources.UI_Strings.str_Hole_Diameter1, GetUnitSystem(AttenuationGrid1._hole_diameter_column)), String.Format(My.Resources.UI_Strings.str_Hole_Depth, GetUnitSystem(AttenuationGrid1._hole_depth_coumn)), String.Format(My.Resources.UI_Strings.str_Hole_Collar, GetUnitSystem(AttenuationGrid1._hole_collar_coumn)), My.Resources.UI_Strings.str_Explosive_Name, String.Format(My.Resources.UI_Strings.str_Explosive_Density, GetUnitSystem(AttenuationGrid1._explosive_density_column)), String.Format(My.Resources.UI_Strings.str_Sensor_Distance, GetUnitSystem(AttenuationGrid1._sensor_distance_column)), String.Format(My.Resources.UI_Strings.str_PPV, GetUnitSystem(AttenuationGrid1._sensor_ppv_column)), String.Format(My.Resources.UI_Strings.str_Charge_Weight2, GetUnitSystem(AttenuationGrid1._charge_weight_column)), String.Format(My.Resources.UI_Strings.str_Sqrt_Charge_Weight, GetUnitSystem(AttenuationGrid1._sqrt_charge_weight_column)), String.Format(My.Resources.UI_Strings.str_Scaled_Distance, GetUnitSystem(AttenuationGrid1._calculated_sd_column)), String.Format(My.Resources.UI_Strings.str_Equivalent_Pressure, GetUnitSystem(AttenuationGrid1._equivalent_pressure_column)), My.Resources.UI_Strings.str_Comments))
         sb.Append(CalteNor.DotNetBarExtensions.CopyCellsToString(Me.AttenuationGrid1.PrimaryGrid, True, delimiter)).AppendLine()
      ElseIf Me.cbo_data_entry.SelectedIndex = 1 Then
         sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Curve_Type, My.Resources.UI_Strings.str_Far_Field)).AppendLine()
         ' The far-field header uses the custom scaled distance column, where the near-field
         ' header uses the calculated one.
         sb.AppendLine(String.Join(delimiter, My.Resources.UI_Strings.str_Exclude_Value1, String.Format(My.Resources.UI_Strings.str_PPV, GetUnitSystem(AttenuationGrid1._sensor_ppv_column)), String.Format(My.Resources.UI_Strings.str_Scaled_Distance, GetUnitSystem(AttenuationGrid1._custom_sd_column)), String.Format(My.Resources.UI_Strings.str_Equivalent_Pressure, GetUnitSystem(AttenuationGrid1._equivalent_pressure_column)), My.Resources.UI_Strings.str_Comments))
         sb.Append(CalteNor.DotNetBarExtensions.CopyCellsToString(Me.AttenuationGrid1.PrimaryGrid, True, delimiter)).AppendLine()
      ElseIf Me.cbo_data_entry.SelectedIndex = 2 Then
         sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Curve_Type, My.Resources.UI_Strings.str_Custom)).AppendLine()
         ' Custom curves have no grid rows to copy; the selected rock strength enum name is
         ' written instead, title-cased.
         sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Rock_Strength, Me.cbo_rock_type.SelectedLocalizedEnumName.ToTitleCase(" "c))).AppendLine()
      End If

      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Value3, Me.kValue.FormatDecimalWithUnitsHideZeros(dui_k_value_intercept, delimiter, True, True))).AppendLine()
      ' b is written only when positive, so zero or a negative value leaves the value empty; the
      ' trailing empty field keeps the row at three columns.
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Value4, If(Me.bValue > 0, Me.bValue.ToString, String.Empty), String.Empty)).AppendLine()

      ' Overlay k and b rows exist only outside custom data entry; like b, the overlay b is blank
      ' unless positive.
      If Not Me.Controller.IsCustomDataEntry Then
         sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Overlay_Value, Me.Controller.KValueOverlay.FormatDecimalWithUnitsHideZeros(dui_overlay_k_value, delimiter, True, True))).AppendLine()
         sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Overlay_Value1, If(Me.Controller.BValueOverlay > 0, Me.Controller.BValueOverlay.ToString, String.Empty), String.Empty)).AppendLine()
      End If

      ' The comment text is passed through CleanForClipboard before it is written as the final
      ' row.
      sb.Append(String.Join(delimiter, My.Resources.UI_Strings.str_Comments, Me.textbox_comments.Text.CleanForClipboard)).AppendLine()

      Return sb
   End Function


   ''' <summary>
   ''' When either k value changes, editing of the matching PPV is allowed only while that k value
   ''' is not pressure-based. Every property name, matched or not, is then raised again from this
   ''' control, so its own listeners see controller changes.
   ''' </summary>
   Private Sub HandleControllerPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
      Select Case e.PropertyName
         Case NameOf(AttenuationController.KValueOverlay)
            Me.AllowEditOverlayPPV = Not Me.Controller.isOverlayKValuePressure
         Case NameOf(AttenuationController.KValuePressure)
            Me.AllowEditPPV = Not Me.Controller.isKValuePressure
      End Select

      OnPropertyChanged(e.PropertyName)
   End Sub

   ''' <summary>
   ''' The label only flips the button; any visual change depends on handlers of the button's state,
   ''' such as ShowDetails.
   ''' </summary>
   Private Sub ToggleShowDetails(sender As Object, e As EventArgs) Handles lbl_show_details.Click
      Me.btn_show_additional_values.Checked = Not Me.btn_show_additional_values.Checked
   End Sub

   Private Sub ShowDetails(sender As Object, e As EventArgs)
      ' checked holds the inverse of the button. For example, with the button checked, checked is
      ' False, so the rock panel is shown and the label reads the hide text.
      Dim checked As Boolean = Not Me.btn_show_additional_values.Checked

      Me.panel_rock_properties.Visible = Not checked
      Me.lbl_show_details.Text = If(checked, My.Resources.UI_Strings.str_Show_Details, My.Resources.UI_Strings.str_Hide_Details)
      Me.panel_data.Size = New Size(0, 0)
   End Sub

   Private Sub ShowRockDetail(sender As Object, e As EventArgs)
      ' The read-only view shows the controller's current rock modally, centred on this control's
      ' form, and Using disposes it once it closes.
      Using detail As New DBAdmin.Ore.OreReadonlyView(Me._global, Me.Controller.Rock)
         detail.StartPosition = FormStartPosition.CenterParent
         detail.ShowDialog(Me)
      End Using
   End Sub

   ''' <summary>
   ''' Finds the binding-list row whose (scaled distance, PPV) pair is closest to the clicked point,
   ''' measured on raw values. For example, a click at (10, 2) against rows (9, 2) and (10, 5) gives
   ''' distances 1 and 3, so row 0 wins.
   ''' </summary>
   Private Sub Chart_MarkerExcluded(sender As Object, e As DoubleLogChartControl.MarkerExcludedEventArgs)
      Dim bindingList = Me.Controller.RowBindingList
      'Find the closest point.
      Dim closestPoint = -1
      Dim closestDistance As Double = Double.PositiveInfinity
      For i = 0 To bindingList.Count - 1
         ' Select Case True runs the first branch whose condition holds. Index 2 (custom) matches
         ' neither branch, so closestPoint stays -1 and the click changes nothing.
         Select Case True
            Case Me.cbo_data_entry.SelectedIndex = 0
               Dim distance = Math.Sqrt((bindingList(i).CalculatedSD - e.X) ^ 2 _
                                        + (bindingList(i).SensorPPV - e.Y) ^ 2)
               ' The strict comparison keeps the earlier row on ties.
               If closestDistance > distance Then
                  closestDistance = distance
                  closestPoint = i
               End If
            Case Me.cbo_data_entry.SelectedIndex = 1
               ' Far-field points are plotted against the custom scaled distance, so that value is
               ' used here in place of the calculated one.
               Dim distance = Math.Sqrt((bindingList(i).CustomSD - e.X) ^ 2 _
                                        + (bindingList(i).SensorPPV - e.Y) ^ 2)
               If closestDistance > distance Then
                  closestDistance = distance
                  closestPoint = i
               End If
         End Select
      Next

      If closestPoint >= 0 Then
         ' Toggling means a second click on the same point includes it again.
         bindingList(closestPoint).ExcludeValue = Not bindingList(closestPoint).ExcludeValue
         ' Clears every row's selection, focuses the grid, then scrolls to and selects only the
         ' toggled row. Grid row indexes are assumed to match binding-list indexes.
         Me.AttenuationGrid1.PrimaryGrid.SetSelectedRows(0, bindingList.Count, False)
         Me.AttenuationGrid1.Select()
         Me.AttenuationGrid1.PrimaryGrid.Rows(closestPoint).EnsureVisible()
         Me.AttenuationGrid1.PrimaryGrid.SetSelectedRows(closestPoint, 1, True)
      End If
   End Sub

End Class
