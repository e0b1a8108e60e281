' Shared helpers for cost-model report tables. It holds two display enums labelled from localized
' resource keys, and checks that walk from a blast, ring, ring set, scenario or project toward its
' applied cost model and report a missing link. It also turns one error message into a table row,
' and moves scenario cost items between imperial and metric units. The checks return String.Empty
' when nothing is missing, and the class keeps no state.
Imports System.ComponentModel
Imports Aegis.ProjectTree
Imports UUBase
Imports UUBase.Common.Math.Units
Imports Units = UUBase.Common.Math.Units

Public Class CostModelTableItemHelper

    ''' <summary>
    ''' The private constructor keeps the class from being created; its members are Shared or nested
    ''' enums.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The converter shows each member by the resource text of its key, so the label need not match
    ''' the member name, as with Relative under str_Auto.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum DisplayedUnitType
        <LocalizableDescription("str_Metric")>
        Metric
        <LocalizableDescription("str_Imperial")>
        Imperial
        <LocalizableDescription("str_Auto")>
        Relative
        <LocalizableDescription("str_Project")>
        Project
    End Enum

    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum ProductType
        <LocalizableDescription("str_All")>
        All
        <LocalizableDescription("str_Primer1")>
        Primer
        <LocalizableDescription("str_Detonator1")>
        Detonator
        <LocalizableDescription("str_Explosive")>
        Explosive
    End Enum

    ''' <summary>
    ''' Returns a single row only when there is a message and at least one header. That row is sized
    ''' to the header count, with the message first and Nothing elsewhere. Example: four headers and
    ''' message M give {{M, Nothing, Nothing, Nothing}}. Otherwise the result is empty.
    ''' </summary>
    Public Shared Function ProcessErrors(error_string As String, headers As List(Of TableHeader)) As String()()
        Dim rows As List(Of String()) = New List(Of String())

        ' With headers Nothing the bound is -1, which VB reads as a zero-length array, so this
        ' does not throw before the check.
        Dim row As String() = New String(If(headers Is Nothing, 0, headers.Count) - 1) {}

        If error_string Is Nothing OrElse headers Is Nothing OrElse headers.Count = 0 Then
            Return rows.ToArray
        Else
            Dim data As String()() = New String(0)() {}

            row(0) = error_string

            data(0) = row
            Return data.ToArray
        End If
    End Function

    ''' <summary>
    ''' The guards let at most one test match, naming the highest missing step: blast, then
    ''' scenario, then cost model. A missing CostsApplied counts the same as a missing
    ''' AppliedCostModel.
    ''' </summary>
    Public Shared Function CheckErrors_blastContext(blast As Aegis.Blast) As String
        Dim error_str As String = String.Empty
        If True Then
            If blast Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_blast
            End If
        End If

        If True Then
            If Not blast Is Nothing AndAlso blast.Scenario Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_scenario_for_blast
            End If
        End If

        If True Then
            If Not blast Is Nothing AndAlso Not blast.Scenario Is Nothing AndAlso (blast.Scenario.CostsApplied Is Nothing OrElse blast.Scenario.CostsApplied.AppliedCostModel Is Nothing) Then
                error_str = My.Resources.UI_Strings.str_No_Cost_Model
            End If
        End If
        Return error_str
    End Function

    ''' <summary>
    ''' The ring-set test is guarded on a non-null ring, so the ring check after it never overwrites
    ''' it; at most one message results.
    ''' </summary>
    Public Shared Function CheckErrors_ringContext(ring As Aegis.RingEntity) As String
        Dim error_str As String = String.Empty
        If True Then
            If Not ring Is Nothing AndAlso ring.RingSet Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_ring_set
            End If
        End If

        If True Then
            If ring Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_ring
            End If
        End If

        If True Then
            If Not ring Is Nothing AndAlso Not ring.RingSet() Is Nothing AndAlso ring.RingSet().Scenario Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_scenario
            End If
        End If

        If True Then
            If Not ring Is Nothing AndAlso Not ring.RingSet Is Nothing AndAlso Not ring.RingSet.Scenario Is Nothing AndAlso (ring.RingSet.Scenario.CostsApplied Is Nothing OrElse ring.RingSet.Scenario.CostsApplied.AppliedCostModel Is Nothing) Then
                error_str = My.Resources.UI_Strings.str_No_Cost_Model
            End If
        End If
        Return error_str
    End Function

    Public Shared Function CheckErrors_ringsetContext(ringset As Aegis.RingSet) As String
        Dim error_str As String = String.Empty
        If True Then
            If ringset Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_ring_set
            End If
        End If

        If True Then
            If Not ringset Is Nothing AndAlso ringset.Scenario Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_scenario
            End If
        End If

        If True Then
            If Not ringset Is Nothing AndAlso Not ringset.Scenario Is Nothing AndAlso (ringset.Scenario.CostsApplied Is Nothing OrElse ringset.Scenario.CostsApplied.AppliedCostModel Is Nothing) Then
                error_str = My.Resources.UI_Strings.str_No_Cost_Model
            End If
        End If
        Return error_str
    End Function

    Public Shared Function CheckErrors_scenarioContext(scenario As Aegis.Scenario) As String
        Dim error_str As String = String.Empty
        If True Then
            If scenario Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_scenario
            End If
        End If

        If True Then
            If Not scenario Is Nothing AndAlso (scenario.CostsApplied Is Nothing OrElse scenario.CostsApplied.AppliedCostModel Is Nothing) Then
                error_str = My.Resources.UI_Strings.str_No_Cost_Model
            End If
        End If
        Return error_str
    End Function

    ''' <summary>
    ''' Only checks that a project exists, not any cost model.
    ''' </summary>
    Public Shared Function CheckErrors_projectContext(project As Aegis.Project) As String
        Dim error_str As String = String.Empty
        If True Then
            If project Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_project
            Else
                error_str = String.Empty
            End If
        End If
        Return error_str
    End Function

    ''' <summary>
    ''' Here the tests are not all exclusive, so the last match wins. For a present ring, precedence
    ''' rises from missing ring set, to missing slot, to missing scenario, to missing cost model.
    ''' Example: no ring set and no slot reports the slot message; no slot and no cost model reports
    ''' the cost-model message.
    ''' </summary>
    Public Shared Function CheckErrors_slotContext(ring As Aegis.RingEntity) As String
        Dim error_str As String = String.Empty
        If True Then
            If Not ring Is Nothing AndAlso ring.RingSet Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_ring_set
            End If
        End If

        If True Then
            If ring Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_ring
            End If
        End If

        If True Then
            If Not ring Is Nothing AndAlso ring.Ring.Slot Is Nothing Then
                error_str = My.Resources.UI_Strings.str_No_slot_in_ring
            End If
        End If

        If True Then
            If Not ring Is Nothing AndAlso Not ring.RingSet Is Nothing AndAlso ring.RingSet.Scenario Is Nothing Then
                error_str = My.Resources.UI_Strings.str_Could_not_find_scenario
            End If
        End If

        If True Then
            If Not ring Is Nothing AndAlso Not ring.RingSet Is Nothing AndAlso Not ring.RingSet.Scenario Is Nothing AndAlso (ring.RingSet.Scenario.CostsApplied Is Nothing OrElse ring.RingSet.Scenario.CostsApplied.AppliedCostModel Is Nothing) Then
                error_str = My.Resources.UI_Strings.str_No_Cost_Model
            End If
        End If
        Return error_str
    End Function

    ''' <summary>
    ''' Changes items in place and returns the same list. Only items with a CostRule whose unit is
    ''' in the other system change. With metric True, per_ft and per_lb become per_m and per_kg;
    ''' with metric False, per_m and per_kg become per_ft and per_lb.
    ''' </summary>
    Public Shared Function SetScenarioCostItemsUnits(costs As List(Of ScenarioCostItem), metric As Boolean) As List(Of ScenarioCostItem)
        For Each costItem In costs
            If costItem.CostRule IsNot Nothing Then
                ' The rule's unit picks the branch, and the cost is always recomputed from
                ' CostDoubleValue. Quantity, however, converts from its current value, so each
                ' call converts it again.
                Dim originalUnits As Units.Cost.unit = costItem.CostRule.CostUnit
                ' Both converters take the imperial unit first; the metric branch calls
                ' ConvertToBase and the imperial branch ConvertFromBase.
                Dim weightConvert As WeightConverter = New WeightConverter(Weight.unit.lb, Weight.unit.kg)
                Dim lengthConverter As LengthConverter = New LengthConverter(Length.Unit.ft, Length.Unit.m)

                If metric Then
                    If originalUnits = Units.Cost.unit.per_ft Then
                        ' Example: metric True and a per_ft rule give a quantity passed through
                        ' the length converter, the per_m name as label, and the rule cost
                        ' converted from per_ft to per_m.
                        costItem.Quantity = lengthConverter.ConvertToBase(costItem.Quantity)
                        costItem.CostModelRuleUnits = Units.Cost.getName(Units.Cost.unit.per_m)
                        costItem.CostModelRuleCost = Units.Cost.Convert(costItem.CostRule.CostDoubleValue, Units.Cost.unit.per_ft, Units.Cost.unit.per_m)
                    End If
                    If originalUnits = Units.Cost.unit.per_lb Then
                        costItem.Quantity = weightConvert.ConvertToBase(costItem.Quantity)
                        costItem.CostModelRuleUnits = Units.Cost.getName(Units.Cost.unit.per_kg)
                        costItem.CostModelRuleCost = Units.Cost.Convert(costItem.CostRule.CostDoubleValue, Units.Cost.unit.per_lb, Units.Cost.unit.per_kg)
                    End If

                Else
                    If Not metric AndAlso originalUnits = Units.Cost.unit.per_m Then
                        costItem.Quantity = lengthConverter.ConvertFromBase(costItem.Quantity)
                        costItem.CostModelRuleUnits = Units.Cost.getName(Units.Cost.unit.per_ft)
                        costItem.CostModelRuleCost = Units.Cost.Convert(costItem.CostRule.CostDoubleValue, Units.Cost.unit.per_m, Units.Cost.unit.per_ft)
                    End If
                    If Not metric AndAlso originalUnits = Units.Cost.unit.per_kg Then
                        costItem.Quantity = weightConvert.ConvertFromBase(costItem.Quantity)
                        costItem.CostModelRuleUnits = Units.Cost.getName(Units.Cost.unit.per_lb)
                        costItem.CostModelRuleCost = Units.Cost.Convert(costItem.CostRule.CostDoubleValue, Units.Cost.unit.per_kg, Units.Cost.unit.per_lb)
                    End If
                End If
            End If
        Next
        Return costs
    End Function

End Class
