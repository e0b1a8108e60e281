' Turns this rock form into a read-only view, exports the current rock's properties as delimited
' text, and runs a wave-based modulus calculator on the rock. All three work from Controller.Rock,
' which may be Nothing; the export and the calculator both check for that before reading it.
' set_readonly walks the control tree, locking each input kind in its own way and swapping the
' OK/Cancel buttons for the close button. The export writes one label-delimiter-value line per
' property, and the calculator writes back to the rock only when its dialog returns OK.
Imports System.Text
Imports Aegis.DB
Imports CalteNor
Imports UUBase.Common.Core
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions
Imports calmeZo.Utilities.Strings

Namespace DBAdmin.Ore
Partial Public Class OreForm4
    Inherits ChildFormSuperClass

    Implements ITabbedDocument, INotifyPropertyChanged, IBaseOrTargetUnit

    ''' <summary>
    ''' Only the direct children of ctrls are visited. It descends further only into PanelEx and
    ''' GroupPanel containers that have children, so controls held in any other kind of container
    ''' are left as they are.
    ''' </summary>
    Private Sub set_readonly(ByVal ctrls As Control)
        ' The loop variable is typed as Object, which is why each branch tests with TypeOf and
        ' then casts before setting the property.
        For Each ctrl In ctrls.Controls
            ' Unit inputs become read-only and their push button is disabled, so values cannot
            ' change through the button either.
            If TypeOf ctrl Is DoubleUnitInput3 Then
                CType(ctrl, DoubleUnitInput3).IsInputReadOnly = True
                CType(ctrl, DoubleUnitInput3).PushButtonEnabled = False
            End If
            If TypeOf ctrl Is DevComponents.DotNetBar.Controls.TextBoxX Then
                CType(ctrl, DevComponents.DotNetBar.Controls.TextBoxX).Enabled = False
            End If
            If TypeOf ctrl Is DevComponents.DotNetBar.Controls.RichTextBoxEx Then
                CType(ctrl, DevComponents.DotNetBar.Controls.RichTextBoxEx).ReadOnly = True
            End If
            If TypeOf ctrl Is DevComponents.DotNetBar.Controls.SwitchButton Then
                CType(ctrl, DevComponents.DotNetBar.Controls.SwitchButton).Enabled = False
            End If
            ' The grid is locked by making its PrimaryGrid, cast to GridContainer, read-only
            ' rather than by disabling the grid control itself.
            If TypeOf ctrl Is DevComponents.DotNetBar.SuperGrid.SuperGridControl Then
                DirectCast(CType(ctrl, DevComponents.DotNetBar.SuperGrid.SuperGridControl).PrimaryGrid, DevComponents.DotNetBar.SuperGrid.GridContainer).ReadOnly = True
            End If
            If TypeOf ctrl Is DoubleUnitInputDataSet Then
                CType(ctrl, DoubleUnitInputDataSet).isInputReadOnly = True
            End If

            ' Hiding OK and Cancel while showing btn_close leaves closing as the only action. This
            ' only takes effect when these buttons sit directly in ctrls or in a visited panel.
            If ctrl Is Me.ButtonCancel Then
                CType(ctrl, DevComponents.DotNetBar.ButtonX).Visible = False
            End If

            If ctrl Is Me.ButtonOK Then
                CType(ctrl, DevComponents.DotNetBar.ButtonX).Visible = False
            End If

            If ctrl Is btn_close Then
                btn_close.Visible = True
            End If
            If TypeOf ctrl Is DevComponents.DotNetBar.PanelEx OrElse TypeOf ctrl Is DevComponents.DotNetBar.Controls.GroupPanel Then
                Dim ctl As Control = TryCast(ctrl, Control)
                If ctl IsNot Nothing Then
                    If ctl.Controls.Count > 0 Then
                        set_readonly(ctl)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns an empty builder when there is no rock. The returned builder is the same object in
    ''' both branches.
    ''' </summary>
    Public Function CompileDataToDelimitedFormat(delimiter As Char, date_stamp As Boolean) As StringBuilder
        Dim ret As StringBuilder
        Dim sb As StringBuilder
        Dim fmt As String
        sb = New StringBuilder
        If (Controller.Rock IsNot Nothing) Then
            ' The optional header line formats the current UTC time through a resource string.
            If date_stamp Then
                Dim dt As Date = System.DateTime.UtcNow
                sb.AppendFormat(My.Resources.UI_Strings.str_Generated_by_Aegis_UTC, dt).AppendLine()
            End If
            ' The format is built from the delimiter, so a ',' delimiter gives "{0},{1}" and the
            ' name line becomes label, comma, name.
            fmt = "{0}" & delimiter & "{1}"

            ' The extra "" argument is never used, because fmt has only two placeholders.
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Rock_Name, Controller.Rock.Name, "").AppendLine()
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Alias, Controller.Rock.RockAlias, "").AppendLine()
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Type1, Controller.Rock.RockType, "").AppendLine()
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Information_Source, Controller.Rock.DataSource, "").AppendLine()

            ' Each measured quantity is formatted by FormatDecimalWithUnits with its matching unit
            ' input control and the same delimiter, so units follow the control tied to that
            ' field.
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Wave_Velocity, Controller.Rock.PWaveVelocity.FormatDecimalWithUnits(dui_pwave, delimiter, True, False)).AppendLine()
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Wave_Velocity1, Controller.Rock.SWaveVelocity.FormatDecimalWithUnits(dui_swave, delimiter, True, False)).AppendLine()
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Young_Modulus, Controller.Rock.YoungsModulus.FormatDecimalWithUnits(dui_youngs_modulus, delimiter, True, False)).AppendLine()
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Bulk_Modulus, Controller.Rock.BulkModulus.FormatDecimalWithUnits(dui_bulk_modulus, delimiter, True, False)).AppendLine()
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Shear_Modulus, Controller.Rock.ShearModulus.FormatDecimalWithUnits(dui_shear_modulus, delimiter, True, False)).AppendLine()
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Poisson_Ratio, Controller.Rock.PoissonsRatio.FormatDecimalWithUnits(dui_poisson_ratio, delimiter, True, False)).AppendLine()
            ' Impedance is calculated rather than stored. It is written as value, delimiter, then
            ' the Pa resource string, giving it a separate unit field like the others.
            sb.AppendFormat(fmt, My.Resources.UI_Strings.str_Impedance, String.Format("{0}{1}{2}", Controller.Rock.CalculateRockImpedance(), delimiter, My.Resources.UI_Strings.str_Pa)).AppendLine()

            With sb
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Fracture_Index, Controller.Rock.FractureIndex.FormatDecimalWithUnits(dui_facture_index, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Crack_Velocity, Controller.Rock.CrackVelocity.FormatDecimalWithUnits(dui_crack_velocity, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Density, Controller.Rock.Density.FormatDecimalWithUnits(dui_density, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Specific_Density, Controller.Rock.SpecificDensity.FormatDecimalWithUnits(dui_specific_density, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_RMR, Controller.Rock.RMR.FormatDecimalWithUnits(dui_rmr, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.String949, Controller.Rock.RQD.FormatDecimalWithUnits(dui_rqd, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_JRC, Controller.Rock.JRC.FormatDecimalWithUnits(dui_jrc, delimiter, True, False)).AppendLine()

                .AppendFormat(fmt, My.Resources.UI_Strings.str_Static_Tensile_Strength, Controller.Rock.StaticTensileStrength.FormatDecimalWithUnits(dui_sts, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Dynamic_Tensile_Strength, Controller.Rock.DynamicTensileStrength.FormatDecimalWithUnits(dui_dts, delimiter, True, False)).AppendLine()
                ' The strength ratio is calculated and written with plain ToString, with no unit
                ' field.
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Strength_Ratio, Controller.Rock.CalculateStrengthRatio.ToString).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Insitu_Tensile_Strength1, Controller.Rock.InsituTensileStrength.FormatDecimalWithUnits(dui_its, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Insitu_Compressive_Strength1, Controller.Rock.InsituCompressiveStrength.FormatDecimalWithUnits(dui_ics, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Static_Compressive_Strength, Controller.Rock.StaticCompressiveStrength.FormatDecimalWithUnits(dui_scs, delimiter, True, False)).AppendLine()
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Dynamic_Compressive_Strength, Controller.Rock.DynamicCompressiveStrength.FormatDecimalWithUnits(dui_dcs, delimiter, True, False)).AppendLine()
                ' The comments come from the textbox on the form, not from the rock object. They
                ' are passed through CleanForClipboard before being appended.
                .AppendFormat(fmt, My.Resources.UI_Strings.str_Comments, CommentsTextbox.Text.CleanForClipboard).AppendLine()

                ret = sb
            End With
        Else
            ret = sb
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The calculator receives a clone of the rock, so cancelling the dialog leaves the current
    ''' rock unchanged.
    ''' </summary>
    Private Sub btn_modulus_calc_Click(sender As Object, e As EventArgs) Handles btn_modulus_calc.Click
        ' Stops before Clone would be called on a missing rock.
        If Controller.Rock Is Nothing Then
            Exit Sub
        End If
        Using dlg = New Aegis.DBAdmin.Calculators.WaveRockCalculatorForm(_global, Me.Controller.Rock.Clone)
            dlg.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            ' Only an OK result applies the change. Controller.UpdateRockValues receives both the
            ' current rock and the dialog's edited rock, and the Using block disposes the dialog
            ' afterwards.
            If dlg.ShowDialog(Me) = DialogResult.OK Then Controller.UpdateRockValues(Controller.Rock, dlg.Rock)
        End Using
    End Sub

End Class
End Namespace
