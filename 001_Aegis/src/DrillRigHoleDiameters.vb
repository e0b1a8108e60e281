' Asks the user whether a drill rig should take on the hole diameters that a slot pattern needs
' but the rig lacks, and adds them when the user agrees. Before asking, it builds a message with
' the rig ID. Each missing diameter is rounded to the nearest 0.01, after being converted from
' millimetres to inches when the project is not metric. It returns True only after the diameters
' have been added.
Imports System.Text
Imports UUBase.Common.Core

Friend Module DrillRigHoleDiameters

    Public Function ConfirmMissingHoleDiameters(ByVal rig As DrillRig, ByVal slotPattern As SlotPattern, ByVal isMetric As Boolean) As Boolean
        Dim missingDiameters As List(Of Double)
        Dim diameterRounding As UUBase.Common.Math.Rounding
        Dim diameterList As String
        Dim maxId As Integer

        missingDiameters = rig.WhichSlotDiametersAreMissing(slotPattern)
        diameterRounding = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01)
        Dim message As New StringBuilder()
        message.AppendFormat(My.Resources.UI_Strings.str_The_current_drill_the_cannot_drill_the, rig.ID).AppendLine()
        diameterList = String.Empty
        If isMetric Then
            diameterList = String.Join("", missingDiameters.Select(Function(x) String.Format("", diameterRounding.Round(x).ToString(), My.Resources.UI_Strings.str_mm)))
        Else
            Dim converter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Inch)
            diameterList = String.Join("", missingDiameters.Select(Function(x) String.Format("", diameterRounding.Round(converter.ConvertFromBase(x)).ToString(), My.Resources.UI_Strings.str_in)))
        End If
        message.AppendFormat(My.Resources.UI_Strings.str_The_slot_contains_the_following_hole, diameterList)
        message.AppendLine()
        message.AppendLine()
        message.AppendLine(My.Resources.UI_Strings.str_Would_you_like_to_add_the_diameters_to)

        ' The second button (No) is the default, so pressing Enter declines and leaves the rig
        ' unchanged.
        If MessageBox.Show(message.ToString(), String.Format(My.Resources.UI_Strings.str_Aegis_Cannot_Drill_the_Slot_Pattern, rig.ID), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return False
        End If

        ' New IDs continue after the highest existing one and start from 0 when the rig has none:
        ' with IDs 3 and 7 present, two missing diameters get 8 and 9.
        maxId = -1
        If rig.AvailableHoleDiameters.Count > 0 Then
            maxId = rig.AvailableHoleDiameters.Max(Function(x) x.DrillRigHoleDiameterID)
        End If

        Dim nextId As Integer = maxId + 1
        For Each diameter As Double In missingDiameters
            rig.AvailableHoleDiameters.Add(New DrillRigHoleDiameter(nextId, diameter, 0.0))
            nextId += 1
        Next

        Return True
    End Function

End Module
