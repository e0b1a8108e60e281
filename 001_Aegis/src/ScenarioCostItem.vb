Imports UUBase.Common.Math
Imports UUBase.Common.Core

''' <summary>
''' One priced quantity of a scenario's applied costs: an explosive charge, the primers or the
''' detonators of a priming point, priced by the cost model's rule of the same product name. It
''' knows where it sits (scenario, ring set, ring, slot, hole, charge, priming point, blast), by
''' object and by ID; the cost tables group and filter on those. Without a rule the cost is NaN.
''' Grouped lists (ScenarioCosts.CreateGroupedFilteredList) hold merged copies whose quantities
''' are summed; a place shared by all the merged items is kept, another is cleared.
''' </summary>
Public Class ScenarioCostItem

    ''' <summary>Grouping names of the places a cost sits in (rings, slot slices, their holes).</summary>
    Public Const PARENT_CLASS_RING As String = NameOf(RingId)
    Public Const PARENT_CLASS_SLICE As String = NameOf(SlotId)
    Public Const PARENT_CLASS_SEGMENT As String = NameOf(HoleId)
    ''' <summary>Grouping names of what is costed (the product) and of its kind.</summary>
    Public Const NameOf_CostVehicle As String = NameOf(CostModelRuleName)
    Public Const NameOf_AppliedCostVehicle As String = NameOf(CostModelRuleProductType)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A quantity (in the rule's unit; for no rule in kg, m or pieces) of the named product.
    ''' </summary>
    Public Sub New(productType As CostRule.ProductType, productName As String, rule As CostRule, quantity As Double)
        CostModelRuleProductType = productType
        CostModelRuleName = productName
        Me.CostRule = rule
        Me.Quantity = quantity
        If rule IsNot Nothing Then
            CostModelRuleGroup = rule.Group
            CostModelRuleUnits = Units.Cost.getName(rule.CostUnit)
            CostModelRuleCost = rule.CostDoubleValue
        Else
            CostModelRuleGroup = LocalizableDescriptionAttribute.GetEnumDescription(productType, 0)
            CostModelRuleUnits = Units.Cost.getName(ReferenceUnit(productType))
            CostModelRuleCost = Double.NaN
        End If
    End Sub

    ''' <summary>The unit a product is counted in when no rule gives one: kg, pieces, or metres.</summary>
    Public Shared Function ReferenceUnit(productType As CostRule.ProductType) As Units.Cost.unit
        Select Case productType
            Case CostRule.ProductType.Explosive
                Return Units.Cost.unit.per_kg
            Case CostRule.ProductType.Primer, CostRule.ProductType.Detonator
                Return Units.Cost.unit.per_det
            Case Else
                Return Units.Cost.unit.per_m
        End Select
    End Function

#Region "What is costed"
    Public Property CostRule As CostRule
    Public Property CostModelRuleProductType As CostRule.ProductType
    Public Property CostModelRuleName As String
    Public Property CostModelRuleGroup As String
    ''' <summary>Name of the unit of Quantity and CostModelRuleCost ("per kg").</summary>
    Public Property CostModelRuleUnits As String
    ''' <summary>Cost of one unit of Quantity; NaN when the cost model has no rule for the product.</summary>
    Public Property CostModelRuleCost As Double = Double.NaN
    Public Property Quantity As Double

    ''' <summary>Quantity times unit cost (NaN without a rule).</summary>
    Public ReadOnly Property TotalCostOfItem As Double
        Get
            Return Quantity * CostModelRuleCost
        End Get
    End Property
#End Region

#Region "Where it is"
    Public Property Scenario As Scenario
    Public Property RingSet As RingSet
    Public Property Ring As RingEntity
    Public Property Slot As Slot
    Public Property Hole As Hole
    Public Property Charge As Charge
    Public Property PrimingPoint As PrimingPoint
    Public Property Blast As Blast

    Public Property ScenarioId As String
    Public Property RingSetId As String
    Public Property RingId As String
    Public Property SlotId As String
    Public Property HoleId As String
    Public Property ChargeId As String
    Public Property PrimingPointId As String
    Public Property BlastId As String
#End Region

    Public Function Clone() As ScenarioCostItem
        Return DirectCast(MemberwiseClone(), ScenarioCostItem)
    End Function

    ''' <summary>
    ''' Adds other's quantity to this merged item and clears each place the two do not share.
    ''' </summary>
    Friend Sub Merge(other As ScenarioCostItem)
        Quantity += other.Quantity
        If Scenario IsNot other.Scenario Then Scenario = Nothing : ScenarioId = Nothing
        If RingSet IsNot other.RingSet Then RingSet = Nothing : RingSetId = Nothing
        If Ring IsNot other.Ring Then Ring = Nothing : RingId = Nothing
        If Slot IsNot other.Slot Then Slot = Nothing : SlotId = Nothing
        If Hole IsNot other.Hole Then Hole = Nothing : HoleId = Nothing
        If Charge IsNot other.Charge Then Charge = Nothing : ChargeId = Nothing
        If PrimingPoint IsNot other.PrimingPoint Then PrimingPoint = Nothing : PrimingPointId = Nothing
        If Blast IsNot other.Blast Then Blast = Nothing : BlastId = Nothing
    End Sub

End Class
