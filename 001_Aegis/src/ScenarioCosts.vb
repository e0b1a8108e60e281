Imports UUBase.Common.Math
Imports calmeZo.Utilities.Serialization.Binary
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' A cost model applied to a scenario (Scenario.CostsApplied): every charge of the scenario's
''' rings is costed as its explosive, every priming point as its primers and detonators, each by
''' the model's rule for that product (CostRule.Get*CostingName names, in the project's units; the
''' quantity is given in the rule's unit). Products without a rule get a NaN cost and are counted
''' by NumberOfRulesMissing; the model's rules nothing uses are CostItemsNotUsed. The items are
''' built once and kept while CacheCosts is on.
''' </summary>
Public Class ScenarioCosts
    Implements INotifyPropertyChanged

    Private Const CURRENT_FILE_VERSION As Integer = 1

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private ReadOnly _scenario As Scenario
    Private _costs As List(Of ScenarioCostItem)

    Public Sub New(scenario As Scenario, model As CostModel)
        _scenario = scenario
        AppliedCostModel = model
    End Sub

    ''' <summary>Reads what Write wrote (Scenario's file, release 8 on).</summary>
    Public Sub New(inputStream As Stream, scenario As Scenario)
        _scenario = scenario
        Read(inputStream)
    End Sub

    Public ReadOnly Property Scenario As Scenario
        Get
            Return _scenario
        End Get
    End Property

    Public Const PI_APPLIED_COST_MODEL As String = "AppliedCostModel"
    Private _appliedCostModel As CostModel
    Public Property AppliedCostModel As CostModel
        Get
            Return _appliedCostModel
        End Get
        Set(value As CostModel)
            If value Is _appliedCostModel Then Return
            If _appliedCostModel IsNot Nothing Then RemoveHandler _appliedCostModel.PropertyChanged, AddressOf OnModelChanged
            _appliedCostModel = value
            If _appliedCostModel IsNot Nothing Then AddHandler _appliedCostModel.PropertyChanged, AddressOf OnModelChanged
            Invalidate()
            OnPropertyChanged(PI_APPLIED_COST_MODEL)
        End Set
    End Property

    Private Sub OnModelChanged(sender As Object, e As PropertyChangedEventArgs)
        Invalidate()
    End Sub

    Public Const PI_CACHE_COSTS As String = "CacheCosts"
    Private _cacheCosts As Boolean = True
    ''' <summary>Keep the built items (True) or build them again on every request (False).</summary>
    Public Property CacheCosts As Boolean
        Get
            Return _cacheCosts
        End Get
        Set(value As Boolean)
            If value = _cacheCosts Then Return
            _cacheCosts = value
            If Not value Then _costs = Nothing
            OnPropertyChanged(PI_CACHE_COSTS)
        End Set
    End Property

    Private _comments As String = String.Empty
    ''' <summary>The user's notes on the costs (the scenario costs window's comments box), kept with them.</summary>
    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set(value As String)
            If value = _comments Then Return
            _comments = value
            OnPropertyChanged(NameOf(Comments))
        End Set
    End Property

    ''' <summary>Drops the built items; the next request builds them from the scenario again.</summary>
    Public Sub Invalidate()
        _costs = Nothing
        OnPropertyChanged(NameOf(AllCosts))
        OnPropertyChanged(NameOf(NumberOfRulesMissing))
        OnPropertyChanged(NameOf(CostItemsUsed))
        OnPropertyChanged(NameOf(CostItemsNotUsed))
    End Sub

    ''' <summary>Every cost of the scenario, one item per charge and per priming point product.</summary>
    Public ReadOnly Property AllCosts As List(Of ScenarioCostItem)
        Get
            If _costs Is Nothing OrElse Not _cacheCosts Then
                Dim built = BuildCosts()
                If _cacheCosts Then _costs = built
                Return built
            End If
            Return _costs
        End Get
    End Property

    ''' <summary>How many products the scenario uses have no rule in the model.</summary>
    Public ReadOnly Property NumberOfRulesMissing As Integer
        Get
            Return AllCosts.Where(Function(c) c.CostRule Is Nothing).
                Select(Function(c) c.CostModelRuleProductType.ToString() & "|" & c.CostModelRuleName).Distinct().Count()
        End Get
    End Property

    ''' <summary>The model's rules that price something in the scenario (a set: the costs window shows its count).</summary>
    Public ReadOnly Property CostItemsUsed As HashSet(Of CostRule)
        Get
            Return New HashSet(Of CostRule)(AllCosts.Where(Function(c) c.CostRule IsNot Nothing).Select(Function(c) c.CostRule))
        End Get
    End Property

    ''' <summary>The model's rules that price nothing in the scenario.</summary>
    Public ReadOnly Property CostItemsNotUsed As HashSet(Of CostRule)
        Get
            Dim result As New HashSet(Of CostRule)
            If _appliedCostModel Is Nothing Then Return result
            result.UnionWith(_appliedCostModel.CostRules)
            result.ExceptWith(CostItemsUsed)
            Return result
        End Get
    End Property

#Region "Building the items"

    Private Function BuildCosts() As List(Of ScenarioCostItem)
        Dim items As New List(Of ScenarioCostItem)
        If _scenario Is Nothing Then Return items
        Dim metric As Boolean = _scenario.Project Is Nothing OrElse _scenario.Project.Metric

        For Each ringSet As RingSet In _scenario.RingSets
            For Each ringEntity As RingEntity In ringSet.RingEntities
                If ringEntity.Ring Is Nothing Then Continue For
                For Each hole As Hole In ringEntity.Ring.Holes
                    AddHoleCosts(items, ringSet, ringEntity, Nothing, hole, metric)
                Next
                Dim slot As Slot = ringEntity.Ring.Slot
                If slot IsNot Nothing Then
                    For Each hole As Hole In slot.Holes
                        AddHoleCosts(items, ringSet, ringEntity, slot, hole, metric)
                    Next
                End If
            Next
        Next
        Return items
    End Function

    Private Sub AddHoleCosts(items As List(Of ScenarioCostItem), ringSet As RingSet, ringEntity As RingEntity, slot As Slot, hole As Hole, metric As Boolean)
        If hole Is Nothing OrElse hole.Charges Is Nothing Then Return
        For Each charge As Charge In hole.Charges
            Dim blast As Blast = GetBlast(charge)
            If charge.Explosive IsNot Nothing Then
                Dim item = CreateItem(CostRule.ProductType.Explosive, CostRule.GetExplosiveCostingName(charge, metric), charge.mass, metric)
                SetPlace(item, ringSet, ringEntity, slot, hole, charge, Nothing, blast)
                items.Add(item)
            End If
            If charge.primingPoints Is Nothing Then Continue For
            For Each primingPoint As PrimingPoint In charge.primingPoints
                If primingPoint.Primer IsNot Nothing Then
                    Dim item = CreateItem(CostRule.ProductType.Primer, CostRule.GetPrimerCostingName(primingPoint), Math.Max(1, primingPoint.NumberOfPrimers), metric)
                    SetPlace(item, ringSet, ringEntity, slot, hole, charge, primingPoint, blast)
                    items.Add(item)
                End If
                If primingPoint.Detonator IsNot Nothing Then
                    Dim item = CreateItem(CostRule.ProductType.Detonator, CostRule.GetDetonatorCostingName(primingPoint, metric), Math.Max(1, primingPoint.NumberOfDetonators), metric)
                    SetPlace(item, ringSet, ringEntity, slot, hole, charge, primingPoint, blast)
                    items.Add(item)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The item of a product: the model's rule for it (CompareCostRules, as the cost model
    ''' manager matches them) and the quantity, given in kg or pieces, turned into the rule's unit.
    ''' </summary>
    Private Function CreateItem(productType As CostRule.ProductType, name As String, referenceQuantity As Double, metric As Boolean) As ScenarioCostItem
        Dim rule As CostRule = FindRule(productType, name, metric)
        Dim quantity As Double = referenceQuantity
        If rule IsNot Nothing Then
            Dim referenceUnit = ScenarioCostItem.ReferenceUnit(productType)
            Try
                ' A cost per reference unit is worth Convert(1, unit, reference) per rule unit, so
                ' the quantity in rule units is the reference quantity times that.
                quantity = referenceQuantity * Units.Cost.Convert(1.0, rule.CostUnit, referenceUnit)
            Catch ex As InvalidOperationException
                ' A rule given per length or per tonne does not price this product's quantity.
                rule = Nothing
            End Try
        End If
        Return New ScenarioCostItem(productType, name, rule, quantity)
    End Function

    Private Function FindRule(productType As CostRule.ProductType, name As String, metric As Boolean) As CostRule
        If _appliedCostModel Is Nothing OrElse String.IsNullOrEmpty(name) Then Return Nothing
        Dim wanted As New CostRule() With {.ProjectMetricUnits = metric, .Product = productType, .Name = name}
        Dim comparer As New CompareCostRules
        For Each rule As CostRule In _appliedCostModel.CostRules
            If comparer.Equals(rule, wanted) Then Return rule
        Next
        For Each rule As CostRule In _appliedCostModel.CostRules
            If rule.Product = productType AndAlso String.Equals(rule.Name, name, StringComparison.OrdinalIgnoreCase) Then Return rule
        Next
        Return Nothing
    End Function

    ''' <summary>The scenario blast a charge is in (Charge.BlastId indexes the scenario's blasts).</summary>
    Private Function GetBlast(charge As Charge) As Blast
        If _scenario.Blasts Is Nothing Then Return Nothing
        Dim index As Integer = charge.BlastId
        If index < 0 OrElse index >= _scenario.Blasts.Count Then Return Nothing
        Return _scenario.Blasts(index)
    End Function

    Private Sub SetPlace(item As ScenarioCostItem, ringSet As RingSet, ringEntity As RingEntity, slot As Slot, hole As Hole,
                         charge As Charge, primingPoint As PrimingPoint, blast As Blast)
        item.Scenario = _scenario
        item.ScenarioId = _scenario.ID
        item.RingSet = ringSet
        item.RingSetId = ringSet?.ID
        item.Ring = ringEntity
        item.RingId = ringEntity?.Ring?.Id
        item.Slot = slot
        item.SlotId = slot?.Id
        item.Hole = hole
        item.HoleId = hole?.Id
        item.Charge = charge
        item.ChargeId = charge?.GetId(False)
        item.PrimingPoint = primingPoint
        item.PrimingPointId = If(primingPoint Is Nothing OrElse charge Is Nothing, Nothing,
                                 String.Format("{0}.{1}", charge.GetId(False), charge.primingPoints.IndexOf(primingPoint) + 1))
        item.Blast = blast
        item.BlastId = blast?.Id
    End Sub

#End Region

#Region "Grouping"

    ''' <summary>
    ''' The items the filter keeps (all when it is Nothing), merged by the named columns: items
    ''' with the same product and the same values of every column that names a ScenarioCostItem
    ''' property (an Id column may be named without "Id": "Ring" = RingId) become one item whose
    ''' quantity is their sum. Other names (headers' captions) group nothing. Merged items are
    ''' copies, so converting their units leaves the scenario's items as they are.
    ''' </summary>
    Public Function CreateGroupedFilteredList(columns As List(Of String), filter As Func(Of List(Of ScenarioCostItem), List(Of ScenarioCostItem))) As List(Of ScenarioCostItem)
        Dim source As List(Of ScenarioCostItem) = AllCosts
        If filter IsNot Nothing Then source = filter(New List(Of ScenarioCostItem)(source))
        Dim result As New List(Of ScenarioCostItem)
        If source Is Nothing Then Return result

        Dim keyProperties As New List(Of PropertyInfo)
        For Each name In {NameOf(ScenarioCostItem.CostModelRuleProductType), NameOf(ScenarioCostItem.CostModelRuleName), NameOf(ScenarioCostItem.CostModelRuleUnits)}
            keyProperties.Add(GetType(ScenarioCostItem).GetProperty(name))
        Next
        If columns IsNot Nothing Then
            For Each column As String In columns
                Dim p = ResolveColumn(column)
                If p IsNot Nothing AndAlso Not keyProperties.Contains(p) Then keyProperties.Add(p)
            Next
        End If

        Dim groups As New Dictionary(Of String, ScenarioCostItem)
        For Each item As ScenarioCostItem In source
            If item Is Nothing Then Continue For
            Dim key = String.Join(ChrW(31), keyProperties.Select(Function(p) KeyPart(p.GetValue(item))))
            Dim merged As ScenarioCostItem = Nothing
            If groups.TryGetValue(key, merged) Then
                merged.Merge(item)
            Else
                merged = item.Clone()
                groups.Add(key, merged)
                result.Add(merged)
            End If
        Next
        Return result
    End Function

    Private Shared Function ResolveColumn(column As String) As PropertyInfo
        If String.IsNullOrWhiteSpace(column) Then Return Nothing
        Dim flags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase
        Dim name = column.Trim()
        Dim p = GetType(ScenarioCostItem).GetProperty(name, flags)
        If p Is Nothing Then p = GetType(ScenarioCostItem).GetProperty(name & "Id", flags)
        If p Is Nothing Then p = GetType(ScenarioCostItem).GetProperty(name.Replace(" ", String.Empty) & "Id", flags)
        ' The objects group by their IDs.
        If p IsNot Nothing AndAlso Not p.PropertyType.IsValueType AndAlso p.PropertyType IsNot GetType(String) Then
            Dim idProperty = GetType(ScenarioCostItem).GetProperty(p.Name & "Id", flags)
            If idProperty IsNot Nothing Then p = idProperty
        End If
        If p IsNot Nothing AndAlso p.Name = NameOf(ScenarioCostItem.Quantity) OrElse
           p IsNot Nothing AndAlso p.Name = NameOf(ScenarioCostItem.TotalCostOfItem) Then Return Nothing
        Return p
    End Function

    Private Shared Function KeyPart(value As Object) As String
        If value Is Nothing Then Return ChrW(0)
        Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

#Region "Streaming"

    Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(CURRENT_FILE_VERSION)
        writer.Write(_cacheCosts)
        writer.Write(If(_comments, String.Empty))
        writer.Write(_appliedCostModel IsNot Nothing)
        writer.Flush()
        If _appliedCostModel IsNot Nothing Then _appliedCostModel.Write(outputStream, saveAsReleaseVersion)
    End Sub

    Public Sub Read(inputStream As Stream)
        Dim reader As New BinaryReader(inputStream)
        Dim version_id As Integer = reader.ReadInt32()
        VersionHelpers.CheckVersion(CURRENT_FILE_VERSION, version_id, Me.GetType().Name)
        _cacheCosts = reader.ReadBoolean()
        _comments = reader.ReadString()
        If reader.ReadBoolean() Then
            AppliedCostModel = New CostModel(inputStream)
        Else
            AppliedCostModel = Nothing
        End If
        _costs = Nothing
    End Sub

#End Region

    Protected Sub OnPropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

End Class
