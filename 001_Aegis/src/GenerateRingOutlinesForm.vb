' Lets the user pick rings from a ring set and set the offset, mesh-tracing and colour options
' used to build ring outline paths, then adds the generated paths to the active project. The
' constructor creates a GenerateRingOutlineController, which holds every setting. Assigning it
' fills the ring tree and binds the controls to its properties. Settings are read from the global
' string map before the combo boxes are set up, because each combo is initialised from the
' controller's current value. OK generates the paths, adds them to the project's CAD paths and
' writes the settings back under keys prefixed with the form's Name; Cancel writes nothing.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports UU_CAD
Imports CalteNor
Imports DevComponents.DotNetBar.Controls
Imports calmeZo.Utilities.Helpers
Public Class GenerateRingOutlinesForm
    ''' <summary>
    ''' Backing field for Controller. The setter compares against it so that assigning the same
    ''' instance again does nothing.
    ''' </summary>
    Private _controller As GenerateRingOutlineController
    ''' <summary>
    ''' These fields hold string map keys, each built in the constructor as the form's Name, a dot,
    ''' and the matching controller property name.
    ''' </summary>
    Private collarOffsetParam As String
    Private toeOffsetParam As String
    Private leftoffsetParam As String
    Private rightOffsetParam As String
    Private reservedParam As String
    Private includeSlotParam As String
    Private extendtoMeshParam As String
    Private LimitToStope As String
    Private MeasureFromParam As String
    Private OffsetModeParam As String
    Private MeshTypeParam As String
    Private IntersectionLocationParam As String

    ''' <summary>
    ''' This reads the current values from Controller, so a controller must be assigned before it
    ''' runs.
    ''' </summary>
    ''' <summary>
    ''' Outlines of the ring set's rings, traced against the project's meshes; the settings last
    ''' kept with OK (in the settings' string map under this window's name) are restored.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' This runs after InitializeComponent because the keys use Name, which the designer code
        ' sets. If Name were "GenerateRingOutlinesForm", this key would be
        ' "GenerateRingOutlinesForm.CollarOffset".
        collarOffsetParam = Name & "." & NameOf(GenerateRingOutlineController.CollarOffset)
        toeOffsetParam = Name & "." & NameOf(GenerateRingOutlineController.ToeOffset)
        leftoffsetParam = Name & "." & NameOf(GenerateRingOutlineController.LeftOffset)
        rightOffsetParam = Name & "." & NameOf(GenerateRingOutlineController.RightOffset)
        includeSlotParam = Name & "." & NameOf(GenerateRingOutlineController.IncludeSlot)
        extendtoMeshParam = Name & "." & NameOf(GenerateRingOutlineController.ExtendToMesh)
        LimitToStope = Name & "." & NameOf(GenerateRingOutlineController.LimitToStopeLimit)
        MeasureFromParam = Name & "." & NameOf(GenerateRingOutlineController.MeasureFrom)
        OffsetModeParam = Name & "." & NameOf(GenerateRingOutlineController.LeftRightOffsetMode)
        MeshTypeParam = Name & "." & NameOf(GenerateRingOutlineController.MeshTypeToTrace)
        IntersectionLocationParam = Name & "." & NameOf(GenerateRingOutlineController.IntersectionLocation)
        ' Only the project meshes that are AegisMesh instances go into the list. Assigning
        ' Controller here also fills the ring tree and binds the controls, through the property
        ' setter.
        Controller = New GenerateRingOutlineController() With {
            .Ringset = ringSet,
            .Meshes = New AegisMeshList(globalSettings.ActiveProject.CADMeshes.OfType(Of AegisMesh)())}
        ' This must run before SetupComboboxes, which reads the restored enum values from the
        ' controller as each combo's initial selection.
        LoadValuesFromStringMap()
        SetupComboboxes()
        SetupDoubleInputs()
    End Sub

    Public Sub SetupComboboxes()
        ' Each combo is filled from an enum type, and the controller's current value is passed in
        ' as the starting selection.
        cbo_hole_charge.Initialize(GetType(RingOutlineGenerator.MeasureFrom), Controller.MeasureFrom, 0)
        cbo_offset_mode.Initialize(GetType(RingOutlineGenerator.OffsetMode), Controller.LeftRightOffsetMode, 0)
        ' The NotDirectlyReferenceable mesh type is excluded before Initialize, so it is never
        ' offered as a trace target.
        cbo_mesh_type.ExcludedEnums = New System.Enum() {AegisMesh.MeshType.NotDirectlyReferenceable}.ToList
        cbo_mesh_type.Initialize(GetType(AegisMesh.MeshType), Controller.MeshTypeToTrace, 0)
        cbo_intersection.Initialize(GetType(RingOutlineGenerator.IntersectionPoint), Controller.IntersectionLocation, 0)
    End Sub

    Public Sub SetupDoubleInputs()
        ' All four offset inputs share one length converter and follow the active project's Metric
        ' setting.
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_collar_offset, dui_toe_offset, dui_left_offset, dui_right_offset},
                          New UUBase.Common.Math.Units.LengthConverter(1), 1, 3, _global.ActiveProject.Metric, 3)
    End Sub
    ''' <summary>
    ''' This runs on every assignment of a new controller. Each binding collection is cleared before
    ''' Add because WinForms rejects a second binding to the same control property.
    ''' OnPropertyChanged pushes each edit into the controller immediately, not on validation.
    ''' </summary>
    Public Sub BindProperties()
        ' The colour picker is not data-bound. Its value is copied from the controller here, and
        ' later changes come back through the SelectedColorChanged handler.
        ccp_line_color.SelectedColor = Controller.OutlineColor
        ' Removing the handler before adding it keeps exactly one subscription however many times
        ' this method runs. RemoveHandler does nothing when the handler is not attached.
        RemoveHandler ccp_line_color.SelectedColorChanged, AddressOf ccp_line_color_SelectedColorChanged
        AddHandler ccp_line_color.SelectedColorChanged, AddressOf ccp_line_color_SelectedColorChanged

        cb_include_slot.DataBindings.Clear()
        cb_include_slot.DataBindings.Add(New Binding(NameOf(cb_include_slot.Checked), Me.Controller, NameOf(Controller.IncludeSlot), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_collar_offset.DataBindings.Clear()
        dui_collar_offset.DataBindings.Add(New Binding("Value", Me.Controller, NameOf(Controller.CollarOffset), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_toe_offset.DataBindings.Clear()
        dui_toe_offset.DataBindings.Add(New Binding(NameOf(dui_toe_offset.Value), Me.Controller, NameOf(Controller.ToeOffset), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_left_offset.DataBindings.Clear()
        dui_left_offset.DataBindings.Add(New Binding(NameOf(dui_left_offset.Value), Me.Controller, NameOf(Controller.LeftOffset), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_right_offset.DataBindings.Clear()
        dui_right_offset.DataBindings.Add(New Binding(NameOf(dui_right_offset.Value), Me.Controller, NameOf(Controller.RightOffset), True, DataSourceUpdateMode.OnPropertyChanged))

        textbox_name.DataBindings.Clear()
        textbox_name.DataBindings.Add(New Binding(NameOf(textbox_name.Text), Me.Controller, NameOf(Controller.GroupName), True, DataSourceUpdateMode.OnPropertyChanged))
        cb_wireframe_enable.DataBindings.Clear()
        cb_wireframe_enable.DataBindings.Add(New Binding(NameOf(cb_wireframe_enable.Checked), Me.Controller, NameOf(Controller.ExtendToMesh), True, DataSourceUpdateMode.OnPropertyChanged))
        cb_stope_limit.DataBindings.Clear()
        cb_stope_limit.DataBindings.Add(New Binding(NameOf(cb_stope_limit.Checked), Me.Controller, NameOf(Controller.LimitToStopeLimit), True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub
    ''' <summary>
    ''' Copies the picked colour into the controller, because the picker has no data binding.
    ''' </summary>
    Private Sub ccp_line_color_SelectedColorChanged(sender As Object, e As EventArgs)
        Me.Controller.OutlineColor = Me.ccp_line_color.SelectedColor
    End Sub

    ''' <summary>
    ''' The mesh type, stope limit and intersection controls, and their labels, apply only when
    ''' tracing to a mesh, so they are shown only while the extend-to-mesh box is checked.
    ''' </summary>
    Private Sub RefreshVisibility()
        Dim visible As Boolean
        visible = cb_wireframe_enable.Checked
        cbo_mesh_type.Visible = visible
        cb_stope_limit.Visible = visible
        cbo_intersection.Visible = visible
        lbl_mesh_type.Visible = visible
        lbl_stope_limit.Visible = visible
        lbl_intersection.Visible = visible
    End Sub

    ''' <summary>
    ''' Setting this to Nothing clears the field and skips the tree update and binding. A non-null
    ''' value rebuilds the tree from its ring set and rebinds every control to it.
    ''' </summary>
    Public Property Controller As GenerateRingOutlineController
        Get
            Return _controller
        End Get
        Set(value As GenerateRingOutlineController)
            If _controller Is value Then Exit Property
            _controller = value
            If _controller Is Nothing Then Exit Property
            DisplayRingsTree.UpdateTree(_controller.Ringset, False)
            BindProperties()
        End Set
    End Property

    Private Sub Bind_wireframe_checkbox_Checked(sender As Object, e As EventArgs) Handles cb_wireframe_enable.CheckedChanged
        RefreshVisibility()
    End Sub
    ''' <summary>
    ''' The combo handlers below unbox the selected enum value straight into the controller. They
    ''' are not data-bound like the check boxes and offset inputs.
    ''' </summary>
    Private Sub Bind_Measure_from_Values(sender As Object, e As EventArgs) Handles cbo_hole_charge.SelectedIndexChanged
        Controller.MeasureFrom = DirectCast(cbo_hole_charge.SelectedEnumValue, RingOutlineGenerator.MeasureFrom)
    End Sub
    Private Sub Bind_OffsetMode_Values(sender As Object, e As EventArgs) Handles cbo_offset_mode.SelectedIndexChanged
        Controller.LeftRightOffsetMode = DirectCast(cbo_offset_mode.SelectedEnumValue, RingOutlineGenerator.OffsetMode)
    End Sub

    Private Sub Bind_MeshTypeToTrace() Handles cbo_mesh_type.SelectedIndexChanged
        Controller.MeshTypeToTrace = DirectCast(cbo_mesh_type.SelectedEnumValue, AegisMesh.MeshType)
    End Sub
    Private Sub Bind_IntersectionLocation() Handles cbo_intersection.SelectedIndexChanged
        Controller.IntersectionLocation = DirectCast(cbo_intersection.SelectedEnumValue, RingOutlineGenerator.IntersectionPoint)
    End Sub


    ''' <summary>
    ''' After a check change spreads through the tree, the controller's selected rings are replaced
    ''' with the tree's current selection.
    ''' </summary>
    Private Sub DisplayRingsTree_AfterRecursiveCheck(sender As Object, e As AdvTreeCellEventArgs) Handles DisplayRingsTree.AfterRecursiveCheck
        _controller.SelectedRings = DisplayRingsTree.GetSelectedRings
    End Sub

#Region "HandleControlEvents"
    ''' <summary>
    ''' If GenerateRingOutlines throws, the later steps do not run, so no paths are added, no
    ''' settings are stored and the form stays open.
    ''' </summary>
    Private Sub HandleButtonOkEvent(sender As Object, e As EventArgs) Handles btn_ok.Click
        Dim paths As New List(Of CADLinearPath)
        paths.AddRange(_controller.GenerateRingOutlines())

        ' The generated paths are added to the active project's CAD paths, and only after that are
        ' the settings saved.
        _global.ActiveProject.CADPaths.AddRange(paths)
        StoreValuesInStringMap()

        Me.Close()
    End Sub
    ''' <summary>
    ''' Closing here skips StoreValuesInStringMap, so any edits made in this session are not
    ''' remembered.
    ''' </summary>
    Private Sub HandleButtonCancelEvent(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub handleTrailingZeroEvent(sender As Object, e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
    End Sub

    Private Sub HandleShowUnitSelectorsCheckedChangedEvent(sender As Object, e As EventArgs) Handles btn_options.ShowUnitSelectorsCheckedChanged
        ShowUnitSelectors(Me, btn_options.ShowUnitSelectorsChecked)

    End Sub

    ''' <summary>
    ''' The controller changes its digit count first. The new count is then applied to the numeric
    ''' controls across the whole form.
    ''' </summary>
    Private Sub HandleDecreaseDigitsEvent(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        Controller.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub HandleIncreaseDigitsEvent(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        Controller.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub ShowHelpEvent(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_GENERATE_RING_OUTLINES_WINDOW)
    End Sub

    ''' <summary>
    ''' The type of the third argument selects the kind of value asked for: CDbl(0) for the offsets,
    ''' False for the flags, and plain 0 for the enums, whose integer is then converted with CType.
    ''' </summary>
    Private Sub LoadValuesFromStringMap()
        Controller.CollarOffset = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, collarOffsetParam, CDbl(0))
        Controller.ToeOffset = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, toeOffsetParam, CDbl(0))
        Controller.LeftOffset = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, leftoffsetParam, CDbl(0))
        Controller.RightOffset = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, rightOffsetParam, CDbl(0))
        Controller.IncludeSlot = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, includeSlotParam, False)

        Controller.ExtendToMesh = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, extendtoMeshParam, False)
        Controller.LimitToStopeLimit = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, LimitToStope, False)
        ' An enum is restored from its stored integer. For example, a stored "2" becomes the
        ' member whose underlying value is 2, and 0 is used when the key is absent.
        Controller.MeasureFrom = CType(DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, MeasureFromParam, 0), RingOutlineGenerator.MeasureFrom)
        Controller.LeftRightOffsetMode = CType(DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, OffsetModeParam, 0), RingOutlineGenerator.OffsetMode)
        Controller.MeshTypeToTrace = CType(DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, MeshTypeParam, 0), AegisMesh.MeshType)
        Controller.IntersectionLocation = CType(DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, IntersectionLocationParam, 0), RingOutlineGenerator.IntersectionPoint)
    End Sub

    ''' <summary>
    ''' The values are written with the invariant culture so they read back the same under any
    ''' regional settings. For example, a left offset of 1.5 is stored as "1.5", never "1,5".
    ''' </summary>
    Private Sub StoreValuesInStringMap()
        _global.StringMap(collarOffsetParam) = Controller.CollarOffset.ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(toeOffsetParam) = Controller.ToeOffset.ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(leftoffsetParam) = Controller.LeftOffset.ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(rightOffsetParam) = Controller.RightOffset.ToString(System.Globalization.CultureInfo.InvariantCulture)
        ' Booleans are stored as their "True" or "False" text.
        _global.StringMap(includeSlotParam) = Controller.IncludeSlot.ToString(System.Globalization.CultureInfo.InvariantCulture)

        _global.StringMap(extendtoMeshParam) = Controller.ExtendToMesh.ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(LimitToStope) = Controller.LimitToStopeLimit.ToString(System.Globalization.CultureInfo.InvariantCulture)
        ' Enums are stored as their underlying integer, matching the integer read back in
        ' LoadValuesFromStringMap.
        _global.StringMap(MeasureFromParam) = Convert.ToInt32(Controller.MeasureFrom).ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(OffsetModeParam) = Convert.ToInt32(Controller.LeftRightOffsetMode).ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(MeshTypeParam) = Convert.ToInt32(Controller.MeshTypeToTrace).ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(IntersectionLocationParam) = Convert.ToInt32(Controller.IntersectionLocation).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Sub

#End Region
End Class
