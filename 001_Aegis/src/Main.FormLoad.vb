' Sets up the main ribbon window when it loads and provides a few helpers that run beside it. The
' Load handler runs a long fixed sequence. It restores the saved window size and position, then
' binds ribbon properties to the active project through a recursive binding controller. It pairs
' interaction states with their buttons and menu items, builds the docked views and grids,
' attaches galleries and combo providers, and adjusts the layout for the interface language. The
' default project is installed last, so the bindings, ring handlers and combo providers are
' already in place when it arrives. The helpers pass activity messages to the UI thread and test a
' site folder for an alert file.
Imports System.ComponentModel
Imports System.IO
Imports Aegis.Licensing.EventArguments
Imports DevComponents.DotNetBar

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Report galleries for ring sets, blasts and scenarios. Each is created once in the Load
    ''' handler and attached to its own ribbon button with the font of that button's ribbon bar. All
    ''' three send selections and new/edit requests to the same two handlers, which the project
    ''' report gallery also uses.
    ''' </summary>
    Private ringSetReportGallery As ReportGalleryBuilder2
    Private blastReportGallery As ReportGalleryBuilder2
    Private scenarioReportGallery As ReportGalleryBuilder2

    ''' <summary>
    ''' Runs once when the form loads. Steps that hand an object to a later step come first: the
    ''' repository before the rock combo providers read its Rocks, and the StateManager before the
    ''' layout controls that receive it.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AssignDefaultRepository()
        InitializeMenus()
        DotNetBarManager1.RegisterProjectDockContainer(ProjectDockableWindow, Bar1)

        'get settings from My.Settings
        If myu.SizeMap.ContainsKey(String.Format(MAIN_FORM_SIZE_KEY, Name)) Then

            With myu.SizeMap(String.Format(MAIN_FORM_SIZE_KEY, Name))
                Size = .Item1
                WindowState = .Item2
                Location = .Item3
                ' A saved location that IsFormVisible rejects is replaced by one centred on the
                ' primary screen, so the window cannot open out of sight.
                If Not FormCommonMethods.IsFormVisible(Me) Then Location = FormCommonMethods.DetermineScreenCenterRelativeToWindow(Screen.PrimaryScreen, Me)
            End With

        End If

        ' The ribbon follows the active project through its properties: the scenario, ring set and
        ' ring combo boxes, the blast, ore, host rock, legend and block model items. Picking in a
        ' combo box sets the property here, which the binding writes back to the project.
        RecursiveDataBindingController = New CalteNor.Common.Databinding.RecursiveDataBindingController(myu)

        ' Each add pairs a target object and one of its properties (second argument) with a
        ' property of the bound source (third argument). The names can differ, as with ActiveOre
        ' and Ore.
        With RecursiveDataBindingController.BindingProperty("ActiveProject")
            .add(Me, "Scenarios", "Scenarios")
            .add(Me, "ActiveScenario", "ActiveScenario")
            .add(Me, "IsDirty", "IsDirty")
            .add(Me, "ActiveOre", "Ore")
            .add(Me, "ActiveHostRock", "HostRock")
            .add(Me, "ActiveLegend", "Legend")
            .add(Me, "BlockModel", "BlockModel")
            .add(Me, SHOW_BLOCK_MODEL_AS_GRADE_FIELD_PROPERTY_IDENTIFIER, Project.SHOW_BLOCK_MODEL_AS_GRADE_FIELD_PROPERTY_IDENTIFIER)
            .add(ProjectTreeControl, "ProjectTree", "ProjectTree")
            ' The 3-D view shows the project's wireframes, lines, planes and rings.
            .add(CadViewport, "CADMeshes", "CADMeshes")
            .add(CadViewport, "CADPaths", "CADPaths")
            .add(CadViewport, "CADPlanes", "CADPlanes")
            .add(CadViewport, "CADEntities", "CADEntities")
            ' Nested BindingProperty calls follow a chain of properties. When the project's
            ' ActiveScenario changes, the ring set and blast bindings move to the new scenario. A
            ' change of that scenario's ActiveRingSet moves SelectedRing in the same way.
            With .BindingProperty("ActiveScenario")
                .add(Me, "RingSets", "RingSets")
                .add(Me, "SelectedRingSet", "ActiveRingSet")
                .add(Me, "Blasts", "Blasts")
                .add(Me, "ActiveBlast", "ActiveBlast")
                .BindingProperty("ActiveRingSet").add(Me, "SelectedRing", "SelectedRing")
            End With
            ' The opacity and field bindings follow the project's BlockModelDisplayParameters
            ' object rather than the project itself.
            With .BindingProperty("BlockModelDisplayParameters")
                .add(Me, "BlockModelValueIndex", "BlockModelField")
                .add(Me, "BlockModelFillOpacity", "FillOpacity")
                .add(Me, "BlockModelLineOpacity", "LineOpacity")
            End With
        End With

        ' One theme flag drives two menu items, checked opposite to each other, so exactly one of
        ' clockwise and counter-clockwise shows as chosen.
        mi_sort_hole_list_ccw.Checked = Not myu.Theme.SortHoleListingsTableCW
        mi_sort_hole_list_cw.Checked = myu.Theme.SortHoleListingsTableCW

        AddHandler myu.Theme.PropertyChanged, AddressOf _theme_PropertyChanged

        AddHandler MeshSelectionState.getInstance().MeshSelected, AddressOf ShowMeshProperties

        ' The StateManager ties each interaction state to the control that turns it on. Some
        ' states, such as reference line, target line and polyline from elevation, are registered
        ' with both a ribbon button and a menu item through the same getInstance call.
        StateManager = New StateManager(Me.CadViewport, myu, Me)

        With StateManager
            .AddState(MeshSelectionState.getInstance, Me.WireframePropertiesButton)
            .AddState(TransparencyToggleState.getInstance(), ToggleTransparencyButton)
            ' SpecifyMeshState is fetched once per mesh type, so void, stope outline and ore
            ' contact selection each get their own entry and button.
            .AddState(SpecifyMeshState.getInstance(AegisMesh.MeshType.Void), SelectVoidsButton)
            .AddState(SpecifyMeshState.getInstance(AegisMesh.MeshType.StopeOutline), SelectStopeOutlineButton)
            .AddState(SpecifyMeshState.getInstance(AegisMesh.MeshType.Contact), SelectOreContactButton)
            .AddState(NewReferenceLineFromElevationState.getInstance(), PlaceReferenceLineButton)
            .AddMenuItemState(NewReferenceLineFromElevationState.getInstance(), ElevationRefLineMenuItem)
            .AddMenuItemState(NewReferenceLineFromTopViewState.getInstance(), TopViewRefLineMenuItem)
            .AddState(NewTargetLineFromElevationState.getInstance(), targetLineButton)
            .AddMenuItemState(NewTargetLineFromElevationState.getInstance(), DrillDirection_FromElevationMenuItem)
            .AddMenuItemState(NewTargetLineFromTopViewState.getInstance(), DrillDirection_FromTopVIewMenuItem)
            .AddState(NewPolylineFromElevationState.getInstance(), newPolylineButton)
            .AddMenuItemState(NewPolylineFromElevationState.getInstance(), Polyline_FromElevationMenuItem)
            .AddMenuItemState(NewPolylineFromTopViewState.getInstance(), Polyline_FromTopViewMenuItem)
            .AddMenuItemState(ExtrudeMeshState.getInstance(), VerticalPlaneExtrudeMenuItem)

            .AddState(DeleteMeshState.getInstance(), DeleteWireframesButton)
            .AddState(ExportMeshState.getInstance(), ExportWireframesButton)
            .AddState(MeshColorState.getInstance, WireframeColorButton)

            .AddState(AssignMeshToBlastState.getInstance, assignMeshToBlastButton)
            .AddState(MeshCleanState.getInstance, MeshWeldButton)
            .AddMenuItemState(MeshVoxelizeState.getInstance, btn_voxelize)
            .AddState(NewPlaneFromTopViewState.getInstance(), VerticalPlaneButton)
            .AddState(NewPlaneFromElevationState.getInstance(), HorizontalPlaneButton)
            ' Unlike the other states, the split state is given this form.
            .AddState(SplitMeshByPlaneState.getInstance(Me), bi_split_single_plane)
        End With

        ' Sorting compares file names without folder or extension. For example, a file named
        ' "alpha.aeg" in any folder sorts before "zeta.aeg" in any other. The BindingList wraps
        ' the sorted list rather than copying it, so list changes made through ProjectHeaders land
        ' in myu.RecentDocuments.
        myu.RecentDocuments.Sort(Function(a, b) Path.GetFileNameWithoutExtension(a.FilePath).CompareTo(Path.GetFileNameWithoutExtension(b.FilePath)))
        ProjectHeaders = New BindingList(Of ProjectHeader)(myu.RecentDocuments)

        UpdateRecentDocuments()
        ' Attached only after InitializeRecentFilesList has run, so that call never reaches
        ' ProjectListChanged.
        AddHandler ProjectHeaders.ListChanged, AddressOf ProjectListChanged

        ' The two stope layout controls share the settings and StateManager and differ only in
        ' view type: long section or plan view.
        StopeLayoutControl = New StopeLayoutControl(myu, Me, StateManager, StopeLayoutControl.ViewType.LongSection)
        StopeLayoutControl_other = New StopeLayoutControl(myu, Me, StateManager, StopeLayoutControl.ViewType.PlanView)
        StopeLayoutGridControl = New StopeLayoutGrid(myu, Me)

        holeLayoutControl = New HoleLayoutControl(myu, Me, StateManager)

        holeGridControl = New HoleGridControl(myu, Me)

        chargeGrid = New ChargeGrid(myu, Me)
        primingPointGrid = New PrimingPointGrid(myu, Me)

        ' The viewport is taken off the form before it goes into a dock container, so the dock
        ' site becomes its only parent. It alone is opened here, in the document area. The other
        ' dock items are only created.
        Me.Controls.Remove(CadViewport)
        myViewportDockItem = Me.DotNetBarManager1.CreateDockContainerItem(CadViewport, My.Resources.UI_Strings.str_View, My.Resources.mesh_16x16_blue)
        DotNetBarManager1.OpenDockContainerDockSite(myViewportDockItem, DevComponents.DotNetBar.eDockSide.Document, Nothing)

        myLongSectionDockItem = Me.DotNetBarManager1.CreateDockContainerItem(StopeLayoutControl, My.Resources.UI_Strings.str_Long_Section_View, Nothing)
        myPlanViewDockItem = Me.DotNetBarManager1.CreateDockContainerItem(StopeLayoutControl_other, My.Resources.UI_Strings.str_Plan_View, Nothing)
        myStopeLayoutTableDockItem = Me.DotNetBarManager1.CreateDockContainerItem(StopeLayoutGridControl, My.Resources.UI_Strings.str_Stope_Layout_Table, Nothing)

        myHoleLayoutDockItem = Me.DotNetBarManager1.CreateDockContainerItem(holeLayoutControl, My.Resources.UI_Strings.str_Hole_Layout_View, Nothing)
        myHoleGridDockItem = Me.DotNetBarManager1.CreateDockContainerItem(holeGridControl, My.Resources.UI_Strings.str_Holes2, Nothing)
        myChargeGridDockItem = Me.DotNetBarManager1.CreateDockContainerItem(chargeGrid, My.Resources.UI_Strings.str_Charges2, Nothing)
        myPrimingPointGridDockItem = Me.DotNetBarManager1.CreateDockContainerItem(primingPointGrid, My.Resources.UI_Strings.str_Priming_Points1, Nothing)

        ' The form and the four graphic views accept drops, each checking the data on DragEnter
        ' and processing it on DragDrop. The grid controls get no drop handlers.
        Me.AllowDrop = True
        CadViewport.AllowDrop = True
        AddHandler CadViewport.DragEnter, AddressOf CheckforCivilProject
        AddHandler CadViewport.DragDrop, AddressOf ProcessCivilProjectData

        holeLayoutControl.AllowDrop = True
        AddHandler holeLayoutControl.DragEnter, AddressOf CheckforCivilProject
        AddHandler holeLayoutControl.DragDrop, AddressOf ProcessCivilProjectData

        StopeLayoutControl.AllowDrop = True
        AddHandler StopeLayoutControl.DragEnter, AddressOf CheckforCivilProject
        AddHandler StopeLayoutControl.DragDrop, AddressOf ProcessCivilProjectData

        StopeLayoutControl_other.AllowDrop = True
        AddHandler StopeLayoutControl_other.DragEnter, AddressOf CheckforCivilProject
        AddHandler StopeLayoutControl_other.DragDrop, AddressOf ProcessCivilProjectData

        InitializeViewCombobox()

        RibbonMinimized = myu.RibbonMinimized

        CadViewport.WorkingPlaneLocked = False

        ' A change to the planned hole overlay settings reruns the document-activated handler.
        AddHandler myu.Theme.PlannedHoleOverlaySettings.PropertyChanged, AddressOf Main_DocumentActivated

        ' GetInstance can return a gallery that already carries these handlers. Removing them
        ' first keeps each one attached only once. Removing a delegate that is not attached does
        ' nothing, and a new delegate to the same method on the same form counts as equal for
        ' removal.
        mySlotGallery = SlotGalleryBuilder2.GetInstance()
        mySlotGallery.AttachToButtonSpecial(slotPatternButton, ringRibbonChunk.Font)

        RemoveHandler mySlotGallery.ItemSelected, (New GalleryBuilder2(Of UUBase.Common.Core.SlotPattern).ItemSelectedEventHandler(AddressOf OnSetActiveSlotPattern))
        RemoveHandler mySlotGallery.ItemNewOrEditInvoked, AddressOf OnItemNewOrEditInvoked

        AddHandler mySlotGallery.ItemSelected, (New GalleryBuilder2(Of UUBase.Common.Core.SlotPattern).ItemSelectedEventHandler(AddressOf OnSetActiveSlotPattern))
        AddHandler mySlotGallery.ItemNewOrEditInvoked, AddressOf OnItemNewOrEditInvoked

        ringSetReportGallery = New ReportGalleryBuilder2(Report.ReportType.RingSetReport)

        ringSetReportGallery.AttachToButtonSpecial(addRingSetReportButton, ringSetRibbonChunk.Font)
        AddHandler ringSetReportGallery.ItemSelected, AddressOf On_ReportGallery_ItemSelected
        AddHandler ringSetReportGallery.ReportNewOrEditInvoked, AddressOf On_ReportNewOrEditInvoked

        blastReportGallery = New ReportGalleryBuilder2(Report.ReportType.BlastReport)
        blastReportGallery.AttachToButtonSpecial(Blast_AddReportActiveButton, BlastRibbonChunk.Font)
        AddHandler blastReportGallery.ItemSelected, AddressOf On_ReportGallery_ItemSelected
        AddHandler blastReportGallery.ReportNewOrEditInvoked, AddressOf On_ReportNewOrEditInvoked

        scenarioReportGallery = New ReportGalleryBuilder2(Report.ReportType.ScenarioReport)
        scenarioReportGallery.AttachToButtonSpecial(addScenarioReportButton, scenarioRibbonChunk.Font)
        AddHandler scenarioReportGallery.ItemSelected, AddressOf On_ReportGallery_ItemSelected
        AddHandler scenarioReportGallery.ReportNewOrEditInvoked, AddressOf On_ReportNewOrEditInvoked

        ' The project report gallery gets the shared handlers but is not attached to a button
        ' here.
        myReportGallery = New ReportGalleryBuilder2(Report.ReportType.ProjectReport)
        AddHandler myReportGallery.ItemSelected, AddressOf On_ReportGallery_ItemSelected
        AddHandler myReportGallery.ReportNewOrEditInvoked, AddressOf On_ReportNewOrEditInvoked

        ' The legend gallery lists myu.Legends in the legend combo box. LegendComboOptions
        ' controls whether it offers a new legend, which it does only outside read-only mode.
        myLegendGallery = New GalleryBuilder2(Of UUBase.Common.Core.Legend)(myu.Legends, My.Resources.UI_Strings.str_Legend, My.Resources.UI_Strings.str_calmeZo_Aegis_Legend_Legend_Legend) With {.HeaderText = My.Resources.UI_Strings.str_Legends}
        myLegendGallery.AttachToCombo(legendComboBox, LegendComboOptions)
        AddHandler myLegendGallery.ItemNewOrEditInvoked, AddressOf LegendGallery_PropertiesClicked
        AddHandler myLegendGallery.ItemSelected, AddressOf LegendGallery_ItemClicked

        ' The ore and host rock combo boxes draw from the same rock list of the active repository
        ' but report selections to separate handlers.
        myOreComboProvider = New ComboBoxProviderManager2(Of UUBase.Common.Core.Rock)(ActiveOreComboBox, myu.ActiveRepository.Rocks)
        AddHandler myOreComboProvider.ItemSelected, AddressOf _AegisProjectTreeControl_OreChanged
        myHostRockComboProvider = New ComboBoxProviderManager2(Of UUBase.Common.Core.Rock)(ActiveHostRockComboBox, myu.ActiveRepository.Rocks)
        AddHandler myHostRockComboProvider.ItemSelected, AddressOf _AegisProjectTreeControl_HostRockChanged

        InitializeBackstageView()

        ' Custom views live in a CustomViews folder under the default root. Load runs after the
        ' handler is attached, so any selection it raises reaches CustomViewProviderSelected.
        customViewProvider = New CustomViewProvider2(Path.Combine(ProjectConstants.DefaultRootFolder, "CustomViews"), CustomViewsComboBox)
        AddHandler customViewProvider.ItemSelected, AddressOf CustomViewProviderSelected
        customViewProvider.Load()

        ' The quality is stored as text. A missing key or a value that does not parse as an
        ' integer leaves the viewport's quality unchanged.
        If myu.StringMap.ContainsKey("Graphics/RenderingQuality") Then
            Dim checkValue As Integer
            If Integer.TryParse(myu.StringMap("Graphics/RenderingQuality"), checkValue) Then
                CadViewport.RenderingQuality = CType(checkValue, UU_CAD.CADViewportControl.CADRenderingQuality)
            End If
        End If

        ' Spacing is adjusted to the interface language. For English, the ribbon grows 21 pixels
        ' and each rock label widens by 23 while its combo box narrows by 23, so a label and its
        ' combo keep the same total width. Chinese uses 5 and 25.
        Select Case My.Resources.UI_Strings.Culture.TwoLetterISOLanguageName
            Case "en"
                Ribbon1.Height = Ribbon1.Height + 21
                Label2.Width += 23
                Label3.Width += 23
                ActiveOreComboBox.ComboWidth -= 23
                ActiveHostRockComboBox.ComboWidth -= 23

            Case "zh"
                Ribbon1.Height = Ribbon1.Height + 5
                Label2.Width += 25
                Label3.Width += 25
                ActiveOreComboBox.ComboWidth -= 25
                ActiveHostRockComboBox.ComboWidth -= 25

            Case Else
                ' A substring test against the list picks out Russian, Ukrainian and Bulgarian by
                ' their two-letter codes.
                If "ru,uk,bg".Contains(My.Resources.UI_Strings.Culture.TwoLetterISOLanguageName) Then

                    'backstage change
                    For Each ctrl As Control In Ribbon1.Controls
                        ' Only two levels are searched: panels directly on the ribbon, then ribbon
                        ' bars directly in those panels. Each bar found gets the same dialog
                        ' launcher image.
                        Dim panel As RibbonPanel = TryCast(ctrl, RibbonPanel)
                        If panel IsNot Nothing Then
                            For Each innerCtrl As Control In panel.Controls
                                Dim bar As RibbonBar = TryCast(innerCtrl, RibbonBar)
                                If bar IsNot Nothing Then
                                    bar.DialogLauncherButton = My.Resources.ribbon_title_for_chinese16
                                End If
                            Next
                        End If
                    Next

                    ' Negative right padding pulls the rock labels closer to their combo boxes,
                    ' and the opacity slider's label widens by 12 pixels.
                    Label2.PaddingRight = -5
                    Label3.PaddingRight = -5

                    With blockModelOpacitySlider
                        .LabelWidth += 12
                    End With

                End If
        End Select

        ' These toggle buttons start from the saved theme settings. Nothing in this handler keeps
        ' them in step later.
        Me.LightTableButton.Checked = myu.Theme.LightTableProperties.ShowLightTableHoles
        Me.ShowPlannedHoleOverlayButton.Checked = myu.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay
        Me.DisplayAdjacentRingsButton.Checked = myu.Theme.AdjacentRingSettings.ShowAdjacentRings

        ' Both the changing and the changed events mark the active ring's entity as invalidated,
        ' so the ring being left and the ring taking its place are both marked.
        AddHandler myu.InteractionObject.ActiveRingChanging, AddressOf On_ActiveRingChanging_OrEdit
        AddHandler myu.InteractionObject.ActiveRingChanged, AddressOf On_ActiveRingChanging_OrEdit

        ' The default project gets an empty location, and its dirty flag is cleared after setup,
        ' so it starts out unmodified.
        myu.ActiveProject = myu.CreateDefaultProject()
        myu.ActiveProject.Header.Location = String.Empty
        myu.ActiveProject.IsDirty = False
    End Sub

    ''' <summary>
    ''' Does nothing unless the sender is a ProjectInteractionObject that has an active ring entity
    ''' at the moment of the event.
    ''' </summary>
    Private Sub On_ActiveRingChanging_OrEdit(ByVal sender As Object)
        If TypeOf sender Is ProjectInteractionObject AndAlso DirectCast(sender, ProjectInteractionObject).ActiveRingEntity IsNot Nothing Then
            DirectCast(sender, ProjectInteractionObject).ActiveRingEntity.Invalidated = True
        End If
    End Sub

    ''' <summary>
    ''' Helps resolve unhandled exceptions associated with cross-threading.
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Private Sub SubInvoker(ByVal message As String)
        ' Invoke runs the update on the thread that owns the form's handle and waits until it
        ' finishes, so a background caller never touches the label itself.
        Me.Invoke(New MethodInvoker(Sub() WriteActivityMessage(message)))
    End Sub

    Private Sub PassiveSubInvoker(ByVal sender As Object, ByVal m As SimpleMessageEventArgs)
        ' Fits SubInvoker to the event signature that carries a SimpleMessageEventArgs and passes
        ' on only its Message.
        SubInvoker(m.Message)
    End Sub

    ''' <summary>The main window works on the repository the settings hold.</summary>
    Private Sub AssignDefaultRepository()
        FlatFileRepository = myu.ActiveRepository
    End Sub

    ''' <summary>The hover help of the ribbon's commands and menu items, as the read-only state gives it.</summary>
    Private Sub InitializeMenus()
        changeToolTips()
    End Sub

    ''' <summary>The texts and hover help of the log commands on the help tab.</summary>
    Private Sub InitializeBackstageView()
        LocalizeLogButtons()
    End Sub

    ''' <summary>The custom view combo box starts empty, with nothing to delete until a view is picked.</summary>
    Private Sub InitializeViewCombobox()
        ' Clearing the selection and disabling delete go together, because delete applies only to
        ' a picked view.
        CustomViewsComboBox.SelectedItem = Nothing
        CustomViewDeleteButton.Enabled = False
    End Sub

    ''' <summary>Whether the legend combo box offers a new legend: not in read-only mode.</summary>
    Private ReadOnly Property LegendComboOptions As Boolean
        Get
            Return Not myu.ReadOnlyMode
        End Get
    End Property

    ''' <summary>Shows a message of the work under way on the status label.</summary>
    Private Sub WriteActivityMessage(ByVal message As String)
        ' Must run on the UI thread. Background callers reach it through SubInvoker.
        editState2Label.Text = message
    End Sub

    ''' <summary>Name of the file whose presence in a site folder marks an alert for that site.</summary>
    Private Const ALERT As String = "ALERT"

    ''' <summary>
    ''' Returns True only when the folder exists and a file named ALERT sits directly in it. The
    ''' file's contents are not read. For a folder "sites\north", the check is for
    ''' "sites\north\ALERT". A subfolder named ALERT does not count, because File.Exists is false
    ''' for a directory.
    ''' </summary>
    Private Function OptionSiteCall(ByVal sitecall As String) As Boolean
        Return Directory.Exists(sitecall) AndAlso File.Exists(Path.Combine(sitecall, ALERT))
    End Function

End Class
