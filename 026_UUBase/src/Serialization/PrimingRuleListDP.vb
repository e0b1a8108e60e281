Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Namespace Serialization

    ''' <summary>
    ''' The saved form of a list of priming rules (the rules grid keeps it as JSON). A rule's primer
    ''' and detonator are kept as the database writes them, so they read back with their identity.
    ''' </summary>
    Public Class PrimingRuleListDP

        Public Property Rules As List(Of PrimingRuleDP)

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(list As PrimingRuleList) As PrimingRuleListDP
            If list Is Nothing Then Return Nothing
            Return New PrimingRuleListDP With {.Rules = list.Rules.Select(AddressOf PrimingRuleDP.GetDataPackage).ToList()}
        End Function

        ''' <summary>Nothing gives Nothing; a package without rules gives an empty list.</summary>
        Public Shared Function LoadFromDataPackage(dp As PrimingRuleListDP) As PrimingRuleList
            If dp Is Nothing Then Return Nothing
            Return New PrimingRuleList(If(dp.Rules, New List(Of PrimingRuleDP)).Select(AddressOf PrimingRuleDP.LoadFromDataPackage).ToList())
        End Function

    End Class

    ''' <summary>The saved form of a priming rule; its unit is kept as the length or the percent unit it is.</summary>
    Public Class PrimingRuleDP

        Public Property Enabled As Boolean
        Public Property Distance As Double
        Public Property MinChargeLength As Double
        Public Property MaxChargeLength As Double
        Public Property MeasurementType As PrimingRule.MeasurementTypes
        Public Property ReferencePoint As PrimingRule.ReferencePoints
        Public Property LengthUnit As Length.Unit?
        Public Property PercentUnit As Percent.Unit?
        Public Property Primer As Byte()
        Public Property Detonator As Byte()

        Public Shared Function GetDataPackage(rule As PrimingRule) As PrimingRuleDP
            If rule Is Nothing Then Return Nothing
            Return New PrimingRuleDP With {.Enabled = rule.Enabled, .Distance = rule.Distance, .MinChargeLength = rule.MinChargeLength,
                .MaxChargeLength = rule.MaxChargeLength, .MeasurementType = rule.MeasurementType, .ReferencePoint = rule.ReferencePoint,
                .LengthUnit = If(TypeOf rule.Unit Is Length.Unit, CType(rule.Unit, Length.Unit?), Nothing),
                .PercentUnit = If(TypeOf rule.Unit Is Percent.Unit, CType(rule.Unit, Percent.Unit?), Nothing),
                .Primer = If(rule.Primer Is Nothing, Nothing, ExplosiveDP.EntityBytes(rule.Primer)),
                .Detonator = If(rule.Detonator Is Nothing, Nothing, ExplosiveDP.EntityBytes(rule.Detonator))}
        End Function

        Public Shared Function LoadFromDataPackage(dp As PrimingRuleDP) As PrimingRule
            If dp Is Nothing Then Return Nothing
            Return New PrimingRule() With {.Enabled = dp.Enabled, .Distance = dp.Distance, .MinChargeLength = dp.MinChargeLength,
                .MaxChargeLength = dp.MaxChargeLength, .MeasurementType = dp.MeasurementType, .ReferencePoint = dp.ReferencePoint,
                .Unit = If(dp.PercentUnit.HasValue, CObj(dp.PercentUnit.Value), If(dp.LengthUnit.HasValue, CObj(dp.LengthUnit.Value), Nothing)),
                .Primer = If(dp.Primer Is Nothing, Nothing, ExplosiveDP.ReadEntity(New Primer(), dp.Primer)),
                .Detonator = If(dp.Detonator Is Nothing, Nothing, ExplosiveDP.ReadEntity(New Detonator(), dp.Detonator))}
        End Function

    End Class

End Namespace
