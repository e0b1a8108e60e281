' A report page is an observable collection of report items that carries a shared report scope:
' project, scenario, ring set, blast, index, page numbers, template flag and settings. Most scope
' setters push the new value down to the items already on the page, and OnCollectionChanged gives
' the same values to items as they are added. Scope changes also fill a shared dictionary of
' remote drilling models keyed by ring entity, then hand the dictionary, or the model for the ring
' at the page index, to hole table and ring view items. Adding items, or a context change on an
' item, recomputes the page's combined context, which can pin or clear slot indices and decides
' which items get index -1. Cloning serialises the page, reads it back into a new page and
' reapplies the scope through the setters.
Imports System.ComponentModel
Imports calmeZo.Aegis.Base
Imports Ionic.Zlib
Imports UU_CAD
Imports UUBase.Common.DataStructures

Partial Public Class ReportPage
  Inherits ReportItemCollection

#Region "Constructors"

  ''' <summary>An empty page.</summary>
  Public Sub New()
    MyBase.New(New List(Of IReportItem))
  End Sub

  ''' <summary>The page read from the stream (its items, see ReportItemCollection.ReadFromStream).</summary>
  Public Sub New(inputStream As IO.Stream)
    ' The empty constructor runs first so the base collection exists before ReadFromStream fills
    ' it; the scope fields stay unset until a caller assigns them, as Clone does.
    Me.New()
    ReadFromStream(inputStream)
  End Sub

#End Region

#Region "I. Members and properties"

#Region "Listen for contents changed"

  ''' <summary>
  ''' Raised after any change to the item list and after any item property change, once the page has
  ''' updated item scope and its own context.
  ''' </summary>
  Public Event ContentsChanged(sender As Object, e As EventArgs)

#End Region

#Region "Total project, used if multi-page printing"

  Public Const PROJECT_PROPERTY_IDENTIFIER As String = "Project"
  Private _Project As Project
  ''' <summary>
  ''' The total project this page is based on. NOTE: setting project of page will automatically set project of all items
  ''' </summary>
  Public Property Project() As Project
    Set(ByVal value As Project)
      ' Reference comparison: assigning the same instance returns at once, so items are not
      ' touched, models are not refreshed and no change is raised.
      If Me._Project Is value Then Exit Property

      Me._Project = value
      ' Only items already on the page are updated here; items added later get the project in
      ' OnCollectionChanged.
      For Each item As IReportItem In Me
        item.Project = Me._Project
      Next
      ' Called after the field is set, because the CAD meshes and the ring list for new models are
      ' both read from the current scope fields.
      Me.AddMissingTotalMeshList()

      MyBase.OnPropertyChanged(PROJECT_PROPERTY_IDENTIFIER)
    End Set
    Get
      Return Me._Project
    End Get
  End Property

  ''' <summary>
  ''' Some reports (DX report for ) print multiple items, this is the index number
  ''' </summary>
  Public Const INDEX_PROPERTY_IDENTIFIER As String = "Index"
  Private _Index As Integer
  Public Property Index() As Integer
    Set(value As Integer)
      ' There is no equality check here, so assigning the same index still reapplies item indices,
      ' refreshes models and raises the change.
      Me._Index = value
      ' Item indices are set before the models are refreshed; SelectedRingEntity reads _Index to
      ' pick the ring whose model goes to ring view items.
      SetPageItemIndices()
      Me.AddMissingTotalMeshList()

      MyBase.OnPropertyChanged(INDEX_PROPERTY_IDENTIFIER)
    End Set
    Get
      Return Me._Index
    End Get
  End Property


#End Region

#Region "Scenario"
  Public Const SCENARIO_PROPERTY_IDENTIFIER As String = "Scenario"
  Private _Scenario As Scenario
  ''' <summary>
  ''' The (total) scenario this page is based on. An item can be based on a ring, (ring) slot, blast or ring set.
  ''' </summary>
  Public Property Scenario() As Scenario
    Set(ByVal value As Scenario)
      If Me._Scenario Is value Then Exit Property

      Me._Scenario = value
      For Each item As IReportItem In Me
        item.Scenario = Me._Scenario
      Next
      ' The scenario affects ring selection only when neither a ring set nor a blast is set, see
      ' TotalRingEntities.
      Me.AddMissingTotalMeshList()
      MyBase.OnPropertyChanged(SCENARIO_PROPERTY_IDENTIFIER)
    End Set
    Get
      Return Me._Scenario
    End Get
  End Property
#End Region

#Region "Ring Set"
  Public Const RING_SET_PROPERTY_IDENTIFIER As String = "RingSet"
  Private _RingSet As RingSet
  ''' <summary>
  ''' The RING SET this report page is based on.
  ''' </summary>
  Public Property RingSet() As RingSet
    Set(ByVal value As RingSet)
      If Me._RingSet Is value Then Exit Property

      Me._RingSet = value
      For Each item As IReportItem In Me
        item.RingSet = Me._RingSet
      Next
      Me.AddMissingTotalMeshList()
      MyBase.OnPropertyChanged(RING_SET_PROPERTY_IDENTIFIER)
    End Set
    Get
      Return Me._RingSet
    End Get
  End Property
#End Region

#Region "Master Blast"

  Public Const BLAST_PROPERTY_IDENTIFIER As String = "Blast"
  Private _Blast As Blast
  ''' <summary>
  ''' The BLAST this report page is based on.
  ''' </summary>
  Public Property Blast() As Blast
    Set(ByVal value As Blast)
      If Me._Blast Is value Then Exit Property

      Me._Blast = value
      For Each item As IReportItem In Me
        item.Blast = Me._Blast
      Next
      Me.AddMissingTotalMeshList()
      MyBase.OnPropertyChanged(BLAST_PROPERTY_IDENTIFIER)
    End Set
    Get
      Return Me._Blast
    End Get
  End Property

#End Region

#Region "Page (current program page)"

  Public Const PAGE_PROPERTY_IDENTIFIER As String = "Page"
  Private _Page As Integer
  ''' <summary>
  '''The current page. Used in Reporting when printing multiple pages.
  ''' </summary>
  Public Property Page() As Integer
    Set(ByVal value As Integer)
      ' Page and PageCount do not refresh drilling models, because ring selection depends only on
      ' the scope fields and Index.
      If Me._Page = value Then Return
      Me._Page = value

      For Each item As IReportItem In Me
        item.Page = Me._Page
        ' Each item also gets a back reference to this page, the same as in OnCollectionChanged.
        item.PageReference = Me
      Next

      MyBase.OnPropertyChanged(PAGE_PROPERTY_IDENTIFIER)
    End Set
    Get
      Return Me._Page
    End Get
  End Property

  Public Const PAGE_COUNT_PROPERTY_IDENTIFIER As String = "PageCount"
  Private _PageCount As Integer
  ''' <summary>
  ''' Total amount of pages. Used in Reporting when printing multiple pages.
  ''' </summary>
  Public Property PageCount() As Integer
    Set(value As Integer)
      If Me._PageCount = value Then Exit Property
      Me._PageCount = value

      For Each item As IReportItem In Me
        item.PageCount = Me._PageCount
        item.PageReference = Me
      Next

      MyBase.OnPropertyChanged(PAGE_COUNT_PROPERTY_IDENTIFIER)
    End Set
    Get
      Return Me._PageCount
    End Get
  End Property

#End Region

#Region "Designate if this report page should be considered as template or not"

  Public Const TEMPLATE_PROPERTY_IDENTIFIER As String = "Template"
  Private _Template As Boolean
  Public Property Template As Boolean
    Set(value As Boolean)
      ' Template is not pushed to items; it only decides in OnCollectionChanged whether newly
      ' added items take the page's Index.
      If Me._Template = value Then Exit Property

      Me._Template = value
      MyBase.OnPropertyChanged(TEMPLATE_PROPERTY_IDENTIFIER)
    End Set
    Get
      Return Me._Template
    End Get
  End Property

#End Region

#Region "Default Report Settings"

  Private _ReportSettings As ReportSettings

  ''' <summary>
  ''' The settings reach the items here, and their remote drilling part is used when
  ''' AddRemoteDrillingModels creates new models; models already in the dictionary keep the settings
  ''' they were built with.
  ''' </summary>
  Public WriteOnly Property ReportSettings As ReportSettings
    Set(value As ReportSettings)
      If Me._ReportSettings Is value Then Exit Property
      Me._ReportSettings = value

      For Each item As IReportItem In Me
        item.ReportSettings = Me._ReportSettings
      Next
    End Set
  End Property

#End Region


#End Region


#Region "Multiple page Object Models"

  ''' <summary>
  ''' The dictionary is stored by reference, not copied, so models created by this page are added to
  ''' the caller's dictionary and are seen by any other page given the same instance.
  ''' </summary>
  Public WriteOnly Property RemoteDrillingModels As Dictionary(Of RingEntity, RemoteDrillingModel)
    Set(value As Dictionary(Of RingEntity, RemoteDrillingModel))
      Me._RemoteDrillingModels = value
      Me.AddMissingTotalMeshList()
    End Set
  End Property
  Private _RemoteDrillingModels As Dictionary(Of RingEntity, RemoteDrillingModel)

  ''' <summary>
  ''' Add missing Total Mesh List to the New Items
  ''' </summary>
  Private Sub AddMissingTotalMeshList()
    ' New models get every CAD mesh of the project, or Nothing when no project is set.
    Dim _TotalCADMeshes As List(Of CADMesh)
    If Me._Project Is Nothing Then
      _TotalCADMeshes = Nothing
    Else
      _TotalCADMeshes = Me._Project.CADMeshes.ToList
    End If
    Me.AddRemoteDrillingModels(Me.TotalRingEntities, _TotalCADMeshes)

    ' Every item is revisited, not only new ones, so existing ring view and hole table items see
    ' models created just above.
    For Each _ReportItem As IReportItem In Me
      Me.SetItemMeshList(_ReportItem)
    Next
  End Sub

  ''' <summary>
  ''' Set item's Mesh List
  ''' </summary>
  Private Sub SetItemMeshList(ByVal ReportItem As IReportItem)
    Dim RingViewItem As RingViewItem

    ' Not the right type of item needing this Property: Abort mission...
    If Not TypeOf ReportItem Is RingViewItem Then
      ' Hole table items, plain or extended, receive the whole dictionary; ring view items receive
      ' only one model; any other item type is left untouched.
      If TypeOf ReportItem Is HoleTableItem Then
        Dim AsHoleTableItem As HoleTableItem = ReportItem
        AsHoleTableItem.RemoteDrillingModels = Me._RemoteDrillingModels
        Return
      End If

      If TypeOf ReportItem Is ExtendedHoleTableItem Then
        Dim AsExtendedHoleTableItem As ExtendedHoleTableItem = ReportItem
        AsExtendedHoleTableItem.RemoteDrillingModels = Me._RemoteDrillingModels
      End If
      Exit Sub
    End If

    RingViewItem = ReportItem
    Dim _SelectedRingEntity As RingEntity = Me.SelectedRingEntity
    If _SelectedRingEntity Is Nothing Then
      Exit Sub
    End If

    ' When there is no model for the ring, the item keeps whatever model it already had rather
    ' than being cleared.
    If Me._RemoteDrillingModels Is Nothing OrElse Not Me._RemoteDrillingModels.ContainsKey(_SelectedRingEntity) Then
      Exit Sub
    End If

    RingViewItem.RemoteDrillingModel = Me._RemoteDrillingModels(_SelectedRingEntity)
  End Sub

  ''' <summary>
  ''' Get selected ring entity
  ''' </summary>
  Private Function SelectedRingEntity() As RingEntity
    Dim TotalRingEntities As List(Of RingEntity)
    TotalRingEntities = Me.TotalRingEntities
    ' Index is zero-based into the ring list: with 3 rings, Index 2 gives the third ring and Index
    ' 3 gives Nothing.
    If TotalRingEntities Is Nothing OrElse TotalRingEntities.Count <= Me._Index Then Return Nothing

    Return TotalRingEntities(Me._Index)
  End Function

  ''' <summary>
  ''' Think RingViz...
  ''' NOTE: ONLY based on the CORRECT USAGE of Parent Properties. If there is a bug in code, we can't know what was intended...
  ''' </summary>
  Private Function TotalRingEntities() As List(Of RingEntity)
    Dim _RingEntities As List(Of RingEntity)

    ' The scope is checked in the order ring set, blast, scenario, project, and the first one that
    ' is set supplies the rings.
    If Me._RingSet IsNot Nothing Then
      _RingEntities = Me._RingSet.RingEntities.ToList

    ElseIf Me._Blast IsNot Nothing Then
      ' The blast's list is used directly, while the ring set's entities are copied into a new
      ' list with ToList.
      _RingEntities = Me._Blast.RingEntities

    ElseIf Me._Scenario IsNot Nothing Then
      ' Can't print entire Scenario?! Use RingSet or Blast instead...
      Dim _RingEntitiesInScenario As New List(Of RingEntity)
      ' Rings are concatenated in ring set order, so a ring's position in this list is what Index
      ' selects.
      For Each _loopRingSet As RingSet In Me._Scenario.RingSets
        _RingEntitiesInScenario.AddRange(_loopRingSet.RingEntities)
      Next
      _RingEntities = _RingEntitiesInScenario

    ElseIf Me._Project IsNot Nothing Then
      ' Can't print entire Project?! Use RingSet or Blast instead...
      Dim _RingEntitiesInProject As New List(Of RingEntity)
      For Each _loopScenario As Scenario In Me.Project.Scenarios
        For Each _loopRingSet As RingSet In _loopScenario.RingSets
          _RingEntitiesInProject.AddRange(_loopRingSet.RingEntities)
        Next
      Next
      _RingEntities = _RingEntitiesInProject

    Else
      _RingEntities = Nothing

    End If

    Return _RingEntities
  End Function

  ''' <summary>
  ''' Add missing values to Model list
  ''' </summary>
  Private Sub AddRemoteDrillingModels(ByVal RingEntities As IEnumerable(Of RingEntity), ByVal CADMeshes As IEnumerable(Of CADMesh))
    ' Existing entries are never replaced, so a ring keeps its first model even if meshes or
    ' settings change later.
    If RingEntities Is Nothing OrElse Me._RemoteDrillingModels Is Nothing Then Exit Sub

    For Each RingEntity As RingEntity In RingEntities
      ' Already added?! Skip this...
      If Me._RemoteDrillingModels.ContainsKey(RingEntity) Then Continue For
      ' With no report settings, the null-conditional passes Nothing as the remote drilling
      ' settings; each model gets its own AegisMeshList over the same meshes.
      Dim RemoteDrillingModel As New RemoteDrillingModel(RingEntity, New AegisMeshList(CADMeshes), Me._ReportSettings?.RemoteDrillingSettings)
      Me._RemoteDrillingModels(RingEntity) = RemoteDrillingModel
    Next
  End Sub

#End Region


  Public ReadOnly Property Context() As IReportItem.ItemContext
    Get
      Return _itemContext
    End Get
  End Property
  Public Const CONTEXT_PROPERTY_IDENTIFIER As String = "Context"
  ''' <summary>
  ''' The page's combined item context, kept current by CheckMasterCollectionContext; it holds the
  ''' enum's default value until the first check runs.
  ''' </summary>
  Private _itemContext As IReportItem.ItemContext


  ''' <summary>
  ''' On a Ring page, items whose own context is RingSet get index -1, while all other items follow
  ''' the page Index.
  ''' </summary>
  Public Sub SetPageItemIndices()
    For Each item As IReportItem In Me
      If Me.Context = IReportItem.ItemContext.Ring AndAlso item.Context = IReportItem.ItemContext.RingSet Then
        item.Index = -1
        Continue For
      End If

      item.Index = Me.Index
    Next
  End Sub

  Public Sub Measure(measurementGraphics As Graphics)
    For Each _item As IReportItem In Me
      _item.Measure(measurementGraphics)
    Next
  End Sub

  ''' <summary>
  ''' Unlike Measure, this skips items that do not report MeasureRequired.
  ''' </summary>
  Public Sub MeasureIfRequired(measurementGraphics As Graphics)
    For Each _item As IReportItem In Me
      If _item.MeasureRequired Then
        _item.Measure(measurementGraphics)
      End If
    Next
  End Sub

  Protected Overrides Sub OnCollectionChanged(e As Specialized.NotifyCollectionChangedEventArgs)
    MyBase.OnCollectionChanged(e)

    If e.NewItems IsNot Nothing Then
      For Each item As IReportItem In e.NewItems
        ' Only template pages stamp their Index on new items; on other pages an added item keeps
        ' its own index.
        If Me.Template Then
          item.Index = Me._Index
        End If
        item.ReportSettings = Me._ReportSettings
        item.Project = Me._Project
        item.Scenario = Me._Scenario
        item.RingSet = Me._RingSet
        item.Blast = Me._Blast
        item.Page = Me._Page
        item.PageCount = Me._PageCount
        item.PageReference = Me

        ' This compares against the page Context as it was before this change, since
        ' CheckMasterCollectionContext runs only after the loop.
        If item.Context = IReportItem.ItemContext.RingSet AndAlso Me.Context = IReportItem.ItemContext.Ring Then
          item.Index = -1
        End If

        Me.SetItemMeshList(item)
      Next
    End If

    ' Runs even when items were only removed, so removing the item that narrowed the context can
    ' widen it again.
    CheckMasterCollectionContext()

    RaiseEvent ContentsChanged(Me, New EventArgs())
  End Sub

  Private Sub CheckMasterCollectionContext()
    ' The context narrows item by item: the first item sets it, and a later item replaces it only
    ' by a permitted step (Project to anything but None, Scenario to anything but None or Project,
    ' RingSet or Blast to Ring or Slot, Slot to Ring). Example: items Project, RingSet, Slot, Ring
    ' end at Ring; items Ring then RingSet stay at Ring.
    Dim itemContext As IReportItem.ItemContext = IReportItem.ItemContext.None

    For Each item As IReportItem In Me
      If itemContext = IReportItem.ItemContext.None Then
        itemContext = item.Context
        Continue For
      End If

      If itemContext = IReportItem.ItemContext.Project AndAlso item.Context <> IReportItem.ItemContext.None Then
        'ok
        itemContext = item.Context
      ElseIf itemContext = IReportItem.ItemContext.Scenario AndAlso (item.Context <> IReportItem.ItemContext.None And item.Context <> IReportItem.ItemContext.Project) Then
        'ok
        itemContext = item.Context
      ElseIf itemContext = IReportItem.ItemContext.RingSet AndAlso (item.Context = IReportItem.ItemContext.Ring Or item.Context = IReportItem.ItemContext.Slot) Then
        'ok
        itemContext = item.Context
      ElseIf itemContext = IReportItem.ItemContext.Blast AndAlso (item.Context = IReportItem.ItemContext.Ring Or item.Context = IReportItem.ItemContext.Slot) Then
        'ok
        itemContext = item.Context
      ElseIf itemContext = IReportItem.ItemContext.Slot AndAlso item.Context = IReportItem.ItemContext.Ring Then
        'ok
        itemContext = item.Context
      End If
    Next

    ' A page whose combined context ends at Slot is recorded as None, and each slot view or slot
    ' table item without a specific slot index is pinned to slot 0.
    If itemContext = IReportItem.ItemContext.Slot Then
      itemContext = IReportItem.ItemContext.None
      For Each ringSlotTableItem As IReportItem In Me
        If ringSlotTableItem.Context = IReportItem.ItemContext.Slot Then
          Dim ringSlotViewItem As SlotViewItem = TryCast(ringSlotTableItem, SlotViewItem)
          If ringSlotViewItem IsNot Nothing Then
            If Not ringSlotViewItem.SpecificSlotIndex.HasValue Then ringSlotViewItem.SpecificSlotIndex = 0
          End If
          Dim ringSlotTable As SlotTableItem = TryCast(ringSlotTableItem, SlotTableItem)
          If ringSlotTable IsNot Nothing AndAlso Not ringSlotTable.SpecificSlotIndex.HasValue Then
            ringSlotTable.SpecificSlotIndex = 0
          End If
        End If
      Next
    End If

    ' On the change from None to Ring, slot items drop their specific slot index, and the drilling
    ' models are refreshed.
    If Me._itemContext = IReportItem.ItemContext.None AndAlso itemContext = IReportItem.ItemContext.Ring Then
      Dim lastSlotViewItem As SlotViewItem
      Dim lastSlotTableItem As SlotTableItem
      For Each item As IReportItem In Me
        lastSlotViewItem = TryCast(item, SlotViewItem)
        If lastSlotViewItem IsNot Nothing Then
          lastSlotViewItem.SpecificSlotIndex = Nothing
        End If

        lastSlotTableItem = TryCast(item, SlotTableItem)
        If lastSlotTableItem IsNot Nothing Then
          lastSlotTableItem.SpecificSlotIndex = Nothing
        End If
        Me.AddMissingTotalMeshList()
      Next
    End If

    ' The notification is raised only when the result differs, so repeated checks with the same
    ' items stay silent.
    If itemContext <> Me._itemContext Then
      Me._itemContext = itemContext
      MyBase.OnPropertyChanged(CONTEXT_PROPERTY_IDENTIFIER)
    End If
  End Sub

  Protected Overrides Sub OnElementPropertyChanged(e As ObservableCollectionWithElementPropertyChanged(Of IReportItem).ElementPropertyChangedEventArgs)
    MyBase.OnElementPropertyChanged(e)

    ' A PrintRingContext change on an item also triggers a recheck; property names are compared as
    ' plain strings.
    If e.PropertyName = CONTEXT_PROPERTY_IDENTIFIER OrElse e.PropertyName = "PrintRingContext" Then
      CheckMasterCollectionContext()
    End If

    RaiseEvent ContentsChanged(Me, New EventArgs())
  End Sub

#Region "Z Clone"
  ''' <summary>
  ''' Routes the base clone through the typed Clone: the items are rebuilt from serialised data,
  ''' while the scope objects are shared by reference.
  ''' </summary>
  Public Overrides Function CloneImplementation() As Object
    Return Me.Clone
  End Function

  Public Shadows Function Clone() As ReportPage
    Dim ms As New System.IO.MemoryStream()
    ' Always written in the most recent format, which the constructor then reads back.
    Me.WriteToStream(ms, calmeZo.Aegis.Base.Version.MostRecent)
    ' Rewinds so the constructor reads from the start. The drilling models dictionary is not
    ' carried over, so the clone's items get no models until one is assigned.
    ms.Position = 0
    ' Template, Project, Scenario, RingSet, Blast, settings, Index, Page and PageCount are copied
    ' onto the clone, and each setter pushes its value down to the deserialised items.
    Return New ReportPage(ms) With {.Template = Me.Template, .Project = Me.Project, .Scenario = Me.Scenario, .RingSet = Me.RingSet, .Blast = Me.Blast, .ReportSettings = Me._ReportSettings, .Index = Me.Index, .Page = Me.Page, .PageCount = Me.PageCount}
  End Function
#End Region

End Class
