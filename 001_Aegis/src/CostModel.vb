Imports System.IO
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.DataStructures
Imports calmeZo.Utilities.Serialization.Binary

''' <summary>
''' A cost model: the named list of cost rules (a product or an item and its unit cost) with the
''' currency they are given in. The cost model manager edits, saves and opens them (one file per
''' model); a scenario's applied costs price its explosives, primers and detonators by them.
''' </summary>
Public Class CostModel
    Implements INotifyPropertyChanged
    Implements IStreamable

    Private Const CURRENT_FILE_VERSION As Integer = 1

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>Reads a model written by Write.</summary>
    Public Sub New(ByVal inputStream As Stream)
        Read(inputStream)
    End Sub

    Public Const PI_NAME As String = "Name"
    Private _name As String
    Public Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            If String.Equals(value, _name) Then Return
            _name = value
            OnPropertyChanged(PI_NAME)
        End Set
    End Property

    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    Private _currencySymbol As String = GlobalSettings.CurrencyCharacterStatic
    Public Property CurrencySymbol As String
        Get
            Return _currencySymbol
        End Get
        Set(value As String)
            If String.Equals(value, _currencySymbol) Then Return
            _currencySymbol = value
            OnPropertyChanged(PI_CURRENCY_SYMBOL)
        End Set
    End Property

    Public Const PI_DATE_UPDATED As String = "DateUpdated"
    Private _dateUpdated As DateTime?
    Public Property DateUpdated As DateTime?
        Get
            Return _dateUpdated
        End Get
        Set(value As DateTime?)
            _dateUpdated = value
            OnPropertyChanged(PI_DATE_UPDATED)
        End Set
    End Property

    Private ReadOnly _costRules As New ObservableCollectionWithElementPropertyChanged(Of CostRule)()
    Public ReadOnly Property CostRules As ObservableCollectionWithElementPropertyChanged(Of CostRule)
        Get
            Return _costRules
        End Get
    End Property

    ''' <summary>Adds an empty rule (no product) for the user to fill in.</summary>
    Public Sub AddNewCostItem()
        CostRules.Add(New CostRule() With {.ProjectMetricUnits = True})
    End Sub

#Region "Validity"

    ''' <summary>A model can be saved when every rule has a name and no two rules are the same product.</summary>
    Public ReadOnly Property Valid As Boolean
        Get
            Return Not HasEmptyCosts AndAlso AllItemsUnique
        End Get
    End Property

    ''' <summary>True when a rule has no name (a null cost rule).</summary>
    Public ReadOnly Property HasEmptyCosts As Boolean
        Get
            Return CostRules.Any(Function(rule) rule Is Nothing OrElse String.IsNullOrWhiteSpace(rule.Name))
        End Get
    End Property

    ''' <summary>True when no two rules describe the same product (CompareCostRules).</summary>
    Public ReadOnly Property AllItemsUnique As Boolean
        Get
            Dim comparer As New CompareCostRules
            For i As Integer = 0 To CostRules.Count - 1
                For j As Integer = i + 1 To CostRules.Count - 1
                    If comparer.Equals(CostRules(i), CostRules(j)) Then Return False
                Next
            Next
            Return True
        End Get
    End Property

#End Region

#Region "Rules a project or scenario needs"

    ''' <summary>
    ''' One rule for each explosive (by diameter unless bulk), primer and detonator (by leg length)
    ''' that the charges and priming points of the scenario's ring sets use, named as the costs
    ''' name them, in the project's units. Empty when there is no scenario.
    ''' </summary>
    Public Shared Function GetCostRulesNeededForScenario(ByVal scenario As Scenario) As List(Of CostRule)
        Dim rules As New List(Of CostRule)
        If scenario Is Nothing Then Return rules
        Dim metric As Boolean = scenario.Project Is Nothing OrElse scenario.Project.Metric
        Dim comparer As New CompareCostRules
        For Each ringSet As RingSet In scenario.RingSets
            For Each ringEntity As RingEntity In ringSet.RingEntities
                If ringEntity.Ring Is Nothing Then Continue For
                For Each hole As Hole In ringEntity.Ring.Holes
                    For Each charge As Charge In hole.Charges
                        AddRule(rules, comparer, CostRule.ProductType.Explosive, CostRule.GetExplosiveCostingName(charge, metric), metric)
                        If charge.primingPoints Is Nothing Then Continue For
                        For Each primingPoint As PrimingPoint In charge.primingPoints
                            If primingPoint.Primer IsNot Nothing Then
                                AddRule(rules, comparer, CostRule.ProductType.Primer, CostRule.GetPrimerCostingName(primingPoint), metric)
                            End If
                            If primingPoint.Detonator IsNot Nothing Then
                                AddRule(rules, comparer, CostRule.ProductType.Detonator, CostRule.GetDetonatorCostingName(primingPoint, metric), metric)
                            End If
                        Next
                    Next
                Next
            Next
        Next
        Return rules
    End Function

    ''' <summary>The rules every scenario of the project needs, each product once.</summary>
    Public Shared Function GetCostRulesNeededForProject(ByVal project As Project) As List(Of CostRule)
        Dim rules As New List(Of CostRule)
        If project Is Nothing Then Return rules
        Dim comparer As New CompareCostRules
        For Each scenario As Scenario In project.Scenarios
            For Each rule As CostRule In GetCostRulesNeededForScenario(scenario)
                If Not rules.Contains(rule, comparer) Then rules.Add(rule)
            Next
        Next
        Return rules
    End Function

    Friend Shared Sub AddRule(rules As List(Of CostRule), comparer As CompareCostRules, product As CostRule.ProductType, name As String, metric As Boolean)
        If String.IsNullOrEmpty(name) Then Return
        ' The group (the product's description) gives the rule the unit its product is costed in.
        Dim rule As New CostRule() With {.ProjectMetricUnits = metric, .Group = LocalizableDescriptionAttribute.GetEnumDescription(product, 0), .Product = product, .Name = name}
        If Not rules.Contains(rule, comparer) Then rules.Add(rule)
    End Sub

#End Region

#Region "Streaming"

    Public Sub Read(ByVal inputStream As Stream) Implements IStreamable.Read
        Dim reader As New BinaryReader(inputStream)
        Dim version_id As Integer = reader.ReadInt32
        VersionHelpers.CheckVersion(CURRENT_FILE_VERSION, version_id, Me.GetType().Name)
        _name = If(reader.ReadBoolean, reader.ReadString, Nothing)
        _currencySymbol = If(reader.ReadBoolean, reader.ReadString, Nothing)
        _dateUpdated = If(reader.ReadBoolean, New DateTime(reader.ReadInt64), CType(Nothing, DateTime?))
        Dim count As Integer = reader.ReadInt32
        _costRules.Clear()
        For i As Integer = 1 To count
            _costRules.Add(New CostRule(inputStream))
        Next
    End Sub

    Public Sub Write(ByVal outputStream As Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IStreamable.Write
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(CURRENT_FILE_VERSION)
        writer.Write(_name IsNot Nothing)
        If _name IsNot Nothing Then writer.Write(_name)
        writer.Write(_currencySymbol IsNot Nothing)
        If _currencySymbol IsNot Nothing Then writer.Write(_currencySymbol)
        writer.Write(_dateUpdated.HasValue)
        If _dateUpdated.HasValue Then writer.Write(_dateUpdated.Value.Ticks)
        writer.Write(_costRules.Count)
        For Each rule As CostRule In _costRules
            rule.Write(outputStream, saveAsReleaseVersion)
        Next
    End Sub

    ''' <summary>A copy through a write and read round trip (rules copied too).</summary>
    Public Function Clone() As CostModel
        Using memory_stream As New MemoryStream
            Write(memory_stream, calmeZo.Aegis.Base.Version.MostRecent)
            memory_stream.Seek(0, SeekOrigin.Begin)
            Return New CostModel(memory_stream)
        End Using
    End Function

#End Region

    ''' <summary>Same name, currency and rules in the same order (the dates take no part).</summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Me Is obj Then Return True
        Dim other As CostModel = TryCast(obj, CostModel)
        If other Is Nothing Then Return False
        If Not String.Equals(Name, other.Name) OrElse Not String.Equals(CurrencySymbol, other.CurrencySymbol) Then Return False
        Return CostRules.SequenceEqual(other.CostRules)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return If(Name, String.Empty).GetHashCode()
    End Function

End Class
