' Checks a mast pivot offset typed into a numeric textbox against half the mast width entered on
' the owning form. When the offset is too large, it shows a warning with the values in meters or
' feet. It then puts back the rig's stored offset and cancels the event. OwnerForm and
' OffsetRounding must be set before the handler runs.
Imports System.ComponentModel
Imports Aegis.ChildFormSuperClass
Imports Aegis.DBAdmin
Imports Aegis.DBAdmin.dbUnit
Imports Aegis.Interface
Imports CalteNor.Common
Imports CalteNor.Common.BindingComponents
Imports UUBase.Common.Math.Units
Imports calmeZo.IO
Imports Aegis.MDockingMain.DockingHelper
Imports Aegis.UI
Imports Stroma.Grid
Imports UUBase.Common.Math
Imports UUBase.Common.Units

Namespace DBAdmin.Drill

    Partial Public Class DrillForm2
        Inherits Aegis.ChildFormSuperClass
        Implements UUBase.Common.Math.Units.IBaseOrTargetUnit
        Implements ITabbedDocument
        Implements INotifyPropertyChanged

        Partial Friend NotInheritable Class MastPivotOffsetCheck
            ''' <summary>
            ''' Rounding applied to every value shown in the warning message.
            ''' </summary>
            Public OffsetRounding As UUBase.Common.Math.Rounding
            ''' <summary>
            ''' Supplies the mast width, the unit choice and the rig whose stored offset is put
            ''' back.
            ''' </summary>
            Public OwnerForm As DrillForm2

            ''' <summary>
            ''' The sender must be a UnitNumericDisplayTextbox, or the cast throws.
            ''' </summary>
            Friend Sub ValidateOffset(sender As Object, e As CancelEventArgs)
                Dim textbox As UnitNumericDisplayTextbox = DirectCast(sender, UnitNumericDisplayTextbox)
                ' The offset may fall on either side of centre, so its magnitude is compared. For
                ' example, a width of 2 allows up to 1, so -1.5 fails.
                If Math.Abs(textbox.Value) > OwnerForm.MastWidthTextbox.Value / 2 Then
                    ' Converts meters to feet, used only when the form is not showing base units.
                    Dim converter As New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
                    Dim maxText As String = If(OwnerForm.DisplayBaseUnits,
                        String.Format("", OffsetRounding.Round(OwnerForm.DrillRig.MastWidth), My.Resources.UI_Strings.String3436),
                        String.Format("", OffsetRounding.Round(converter.ConvertFromBase(OwnerForm.DrillRig.MastWidth)), My.Resources.UI_Strings.str_ft1))
                    Dim offsetText As String
                    If OwnerForm.DisplayBaseUnits Then
                        offsetText = String.Format("", OffsetRounding.Round(textbox.Value), My.Resources.UI_Strings.String3436)
                    Else
                        offsetText = String.Format("", OffsetRounding.Round(converter.ConvertFromBase(textbox.Value)), My.Resources.UI_Strings.str_ft1)
                    End If
                    Dim message As String = String.Format(My.Resources.UI_Strings.str_The_mast_pivot_offset_has_to_be_value, offsetText, maxText)
                    MessageBox.Show(OwnerForm, message, My.Resources.UI_Strings.str_Mast_Pivot_Offset_Too_Large)
                    ' Discards the entry by restoring the last stored offset.
                    textbox.Value = OwnerForm.DrillRig.MastPivotOffset
                    ' Setting Cancel marks the validation as failed.
                    e.Cancel = True
                End If
            End Sub
        End Class

    End Class
End Namespace
