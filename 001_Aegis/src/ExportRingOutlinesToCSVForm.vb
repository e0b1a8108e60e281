' Lets the user tick rings in a ring/stope tree and export their outlines to a CSV file, with
' collar, toe, left and right offsets and options for tracing to a mesh. The form keeps the
' working values in a controller: combos, checkboxes and offset inputs write into the controller's
' RingOutlineDisplaySettings through data bindings or change handlers, and check events in the
' tree refresh the controller's selected-ring list. Stored values are read from StringMap when the
' form opens and written back only after an export runs, with the param_* keys shared by both
' directions. Export asks for a file name, stops while the controller reports an error message,
' and otherwise hands rings, settings and file name to ExportRingOutlinesToCSV.
Option Strict On

Imports System.ComponentModel
Imports Aegis.My.Resources
Imports calmeZo.Utilities.Helpers

Public Class ExportRingOutlinesToCSVForm
    Private DiscardChanges As Boolean = True
    Private _controller As ExportRingOutlineToCSVFormController

    ''' <summary>
    ''' Keys for the values kept in StringMap. RestoreSettings reads and SaveControlChanges writes
    ''' under these same names, so renaming one of them loses the value already stored under the old
    ''' key.
    ''' </summary>
    Private param_collarOffset As String = "collarOffset"
    Private param_toeOffset As String = "toeOffset"
    Private param_leftOffset As String = "leftOffset"
    Private param_rightOffset As String = "rightOffset"
    Private param_decimalDigits As String
    Private param_includeSlot As String = "includeSlot"
    Private param_extendToMesh As String = "extendToMesh"
    Private param_limitToStopeLimit As String = "limitToStopeLimit"
    Private param_measureFrom As String = "measureFrom"
    Private param_offsetMode As String = "offsetMode"
    Private param_meshTypeToTrace As String = "meshTypeToTrace"
    Private param_intersectionPoint As String = "intersectionPoint"
    Private param_filePath As String = "filePath"

    ''' <summary>The outlines of the ring set's rings (all of them checked in the tree).</summary>
    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet)
        ' VB requires the chained Me.New call first. The private constructor fills the tree, so
        ' the ring set's stope node can be found and checked only afterwards.
        Me.New(globalSettings, ringSet.Scenario, ringSet.RingEntities.ToList())
        SelectRing(ringSet, SelectableRingsStopesTree2.Nodes)
    End Sub

    ''' <summary>The outline of one ring (checked in the tree).</summary>
    Public Sub New(globalSettings As GlobalSettings, ring As RingEntity)
        ' The ring list holds only this ring. Its scenario is reached through ring.RingSet, so the
        ' ring must belong to a ring set.
        Me.New(globalSettings, ring.RingSet.Scenario, New List(Of RingEntity) From {ring})
        SelectRing(ring, SelectableRingsStopesTree2.Nodes)
    End Sub

    ''' <summary>
    ''' Shared setup for both public constructors. The order matters: the controller must exist
    ''' before RestoreSettings writes into it, and restored values must be in place before the
    ''' combos are initialised and the bindings read them.
    ''' </summary>
    Private Sub New(globalSettings As GlobalSettings, scenario As Scenario, rings As List(Of RingEntity))
        MyBase.New(globalSettings)
        InitializeComponent()
        param_decimalDigits = "decimalDigits"
        ' Imperial units are chosen only when an active project exists and is not metric. With no
        ' active project, or a metric one, the controller works in metric.
        _controller = New ExportRingOutlineToCSVFormController(scenario,
            If(globalSettings.ActiveProject IsNot Nothing AndAlso Not globalSettings.ActiveProject.Metric,
               UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Imperial,
               UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Metric))
        RestoreSettings()
        ' Fills the tree for the scenario. The ticking in the public constructors depends on these
        ' nodes.
        SelectableRingsStopesTree2.UpdateTree(scenario, Nothing)
        ' Each combo starts at the value RestoreSettings just loaded. Its SelectedIndexChanged
        ' handler then writes any later choice back into the settings.
        cbo_hole_charge.Initialize(GetType(RingOutlineGenerator.MeasureFrom), Controller.RingOutlineDisplaySettings.MeasureFrom, 0)
        cbo_offset_mode.Initialize(GetType(RingOutlineGenerator.OffsetMode), Controller.RingOutlineDisplaySettings.LeftRightOffsetMode, 0)
        cbo_mesh_type.Initialize(GetType(AegisMesh.MeshType), Controller.RingOutlineDisplaySettings.MeshTypeToTrace, 0)
        cbo_intersection.Initialize(GetType(RingOutlineGenerator.IntersectionPoint), Controller.RingOutlineDisplaySettings.IntersectionLocation, 0)
        SetupDoubleInputs()
        BindProperties()
        ' Runs after BindProperties so the mesh-related controls start with the visibility that
        ' matches the restored ExtendToMesh checkbox.
        UpdateNotificationError()
        ' The handler is attached last, so setup done here, including this ring update, does not
        ' go through the Metric handler.
        Controller.UpdateSelectedRings(rings)
        AddHandler Controller.PropertyChanged, AddressOf ExportRingOutlinesToCSVForm_PropertyChanged
    End Sub

    ''' <summary>
    ''' Configures the four offset inputs for length values in the controller's unit system. It is
    ''' called again whenever the controller raises a change to Metric.
    ''' </summary>
    Public Sub SetupDoubleInputs()
        Dim _inputs = {Me.dui_collar_offset, Me.dui_toe_offset, Me.dui_left_offset, Me.dui_right_offset}
        ControlExtensions.Initialize(_inputs, New UUBase.Common.Math.Units.LengthConverter(1), 1, 3, Controller.Metric, 3)
    End Sub


    ''' <summary>
    ''' Binds the checkboxes and offset inputs directly to the settings object. Because the mode is
    ''' OnPropertyChanged, each edit reaches the settings at once rather than when the control loses
    ''' focus.
    ''' </summary>
    Public Sub BindProperties()

        ' Clear comes before each Add because WinForms rejects a second binding to the same
        ' control property. This lets BindProperties be called more than once.
        Me.cb_include_slot.DataBindings.Clear()
        Me.cb_include_slot.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller.RingOutlineDisplaySettings, "IncludeSlot", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Me.dui_collar_offset.DataBindings.Clear()
        Me.dui_collar_offset.DataBindings.Add(New System.Windows.Forms.Binding("Value", Controller.RingOutlineDisplaySettings, "CollarOffset", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Me.dui_toe_offset.DataBindings.Clear()
        Me.dui_toe_offset.DataBindings.Add(New System.Windows.Forms.Binding("Value", Controller.RingOutlineDisplaySettings, "ToeOffset", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Me.dui_left_offset.DataBindings.Clear()
        Me.dui_left_offset.DataBindings.Add(New System.Windows.Forms.Binding("Value", Controller.RingOutlineDisplaySettings, "LeftOffset", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Me.dui_right_offset.DataBindings.Clear()
        Me.dui_right_offset.DataBindings.Add(New System.Windows.Forms.Binding("Value", Controller.RingOutlineDisplaySettings, "RightOffset", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Me.cb_wireframe_enable.DataBindings.Clear()
        Me.cb_wireframe_enable.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller.RingOutlineDisplaySettings, "ExtendToMesh", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Me.cb_stope_limit.DataBindings.Clear()
        Me.cb_stope_limit.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller.RingOutlineDisplaySettings, "LimitToStopeLimit", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

    End Sub

    Public ReadOnly Property Controller As ExportRingOutlineToCSVFormController
        Get
            Return _controller
        End Get
    End Property

    ''' <summary>
    ''' Shows or hides the mesh-related controls whenever the ExtendToMesh checkbox changes.
    ''' </summary>
    Private Sub intersectionFallLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cb_wireframe_enable.CheckedChanged
        UpdateNotificationError()
    End Sub

    Private Sub cbo_hole_charge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_hole_charge.SelectedIndexChanged

        Controller.RingOutlineDisplaySettings.MeasureFrom = DirectCast(Me.cbo_hole_charge.SelectedEnumValue, RingOutlineGenerator.MeasureFrom)

    End Sub

    Private Sub cbo_offset_mode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_offset_mode.SelectedIndexChanged

        Controller.RingOutlineDisplaySettings.LeftRightOffsetMode = DirectCast(Me.cbo_offset_mode.SelectedEnumValue, RingOutlineGenerator.OffsetMode)

    End Sub

    ''' <summary>
    ''' VB lets a handler omit the sender and event arguments when it does not use them.
    ''' </summary>
    Private Sub cbo_mesh_type_SelectedIndexChanged() Handles cbo_mesh_type.SelectedIndexChanged
        Controller.RingOutlineDisplaySettings.MeshTypeToTrace = DirectCast(Me.cbo_mesh_type.SelectedEnumValue, AegisMesh.MeshType)
    End Sub

    Private Sub cbo_intersection_SelectedIndexChanged() Handles cbo_intersection.SelectedIndexChanged
        Controller.RingOutlineDisplaySettings.IntersectionLocation = DirectCast(Me.cbo_intersection.SelectedEnumValue, RingOutlineGenerator.IntersectionPoint)
    End Sub

    Private Sub SelectableRingsStopesTree2_AfterRecursiveCheck(ByVal sender As Object, ByVal e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles SelectableRingsStopesTree2.AfterRecursiveCheck
        ' _controller is Nothing until the private constructor assigns it after
        ' InitializeComponent. A check event raised before that point is therefore ignored.
        If _controller IsNot Nothing Then
            _controller.UpdateSelectedRings(SelectableRingsStopesTree2.GetSelectedRings())
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the dialog, or returning a blank name, leaves the form open with nothing exported
    ''' or saved.
    ''' </summary>
    Private Sub btn_export_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_export.Click

        Dim fileType As String

        fileType = UI_Strings.str_Comma_Separated_Values_csv_csv
        ' The remembered FilePath is passed to the dialog, so it reopens where the last export was
        ' written.
        Controller.FileName = Common.UserPrompts.SaveFileDialogPrompt(Me, UI_Strings.str_Select_Surveyed_Holes_File, fileType, String.Empty, Controller.FilePath)

        If String.IsNullOrWhiteSpace(Controller.FileName) = False Then

            ' Only the folder is kept, and it is stored later by SaveControlChanges.
            Controller.FilePath = System.IO.Path.GetDirectoryName(Controller.FileName)

            Dim rings As List(Of RingEntity) = Controller.SelectedRings

            Dim settings As RingOutlineOverlayDisplaySettings = Controller.RingOutlineDisplaySettings

            ' The error label is refreshed on each attempt, so an earlier message disappears once
            ' the controller no longer reports one.
            Me.lbl_error_set_parameters.Message = Controller.CurrentErrorMessage
            Me.lbl_error_set_parameters.Visible = Not String.IsNullOrWhiteSpace(Controller.CurrentErrorMessage)

            If Not (String.IsNullOrWhiteSpace(Controller.CurrentErrorMessage)) Then
                Exit Sub
            End If
            ' Settings are saved and the form closes only after Export returns. If Export throws,
            ' nothing is written to StringMap.
            Dim export As New ExportRingOutlinesToCSV(rings, settings, Controller.FileName)

            export.Export(Controller.Metric)

            SaveControlChanges()

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Only stores the chosen name. The dialog gets no starting folder here, and FilePath is left
    ''' unchanged.
    ''' </summary>
    Private Sub btn_export_browse_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fileType As String = UI_Strings.str_Comma_Separated_Values_csv_csv
        Controller.FileName = Common.UserPrompts.SaveFileDialogPrompt(Me, UI_Strings.str_Select_Surveyed_Holes_File, fileType, String.Empty)
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Click
        DiscardChanges = False
        Me.Close()
    End Sub

    Private Sub ExportRingOutlinesToCSVForm_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Only a change to Metric is acted on. The offset inputs are reconfigured for the new unit
        ' system, while other controller property changes are ignored here.
        Select Case e.PropertyName
            Case "Metric"
                SetupDoubleInputs()
        End Select
    End Sub

    ''' <summary>
    ''' Decrements the decimal digits.
    ''' </summary>
    Private Sub DecrementDecimalDigits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The controller changes its own digit count first, and the form then applies the new
        ' NumDecimalDigits to its controls.
        Controller.DecreaseDecimalDigits()
        ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    ''' <summary>
    ''' Increments the decimal digits.
    ''' </summary>
    Private Sub IncrementDecimalDigits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Controller.IncreaseDecimalDigits()
        ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    ''' <summary>
    ''' Depth-first search for the RingNode that holds this exact ring object (reference
    ''' comparison). It ticks that node and returns True, and the True return stops every level of
    ''' the recursion. Null or empty input returns False.
    ''' </summary>
    Private Function SelectRing(ByVal ring As RingEntity, ByVal trvRingNodes As DevComponents.AdvTree.NodeCollection) As Boolean

        If ring Is Nothing Then Return False
        If trvRingNodes Is Nothing Then Return False
        If trvRingNodes.Count = 0 Then Return False

        For Each node As DevComponents.AdvTree.Node In trvRingNodes
            ' Select Case on GetType matches only the exact RingNode type, not a type derived from
            ' it.
            Select Case node.GetType()
                Case GetType(Global.Aegis.SelectableRingsStopesTree.RingNode)
                    Dim trv_ringnode As SelectableRingsStopesTree.RingNode = CType(node, SelectableRingsStopesTree.RingNode)
                    If ring Is trv_ringnode.Ring Then
                        Me.SelectableRingsStopesTree2.SetNodeCheckbox(trv_ringnode, True)
                        Return True
                    End If
                    ' A ring node whose ring does not match still has its children searched below.
                    Exit Select
            End Select

            ' Recurses into child nodes. For example, a ring under a stope under a level is found
            ' two levels down, and the True result passes straight back up.
            If node.Nodes IsNot Nothing AndAlso node.Nodes.Count > 0 Then
                If SelectRing(ring, node.Nodes) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Same depth-first search for the ring-set overload, except the match is a StopeNode whose
    ''' Stope is this ring set. Only the first match is ticked.
    ''' </summary>
    Private Function SelectRing(ByVal rs As RingSet, ByVal nodes As DevComponents.AdvTree.NodeCollection) As Boolean
        If rs Is Nothing Then Return False
        If nodes Is Nothing Then Return False
        If nodes.Count = 0 Then Return False

        For Each node As DevComponents.AdvTree.Node In nodes
            If node.GetType() = GetType(Global.Aegis.SelectableRingsStopesTree.StopeNode) Then
                Dim trv_rsnode As SelectableRingsStopesTree.StopeNode = CType(node, SelectableRingsStopesTree.StopeNode)
                If rs Is trv_rsnode.Stope Then
                    Me.SelectableRingsStopesTree2.SetNodeCheckbox(trv_rsnode, True)
                    Return True
                End If

            End If

            If node.Nodes IsNot Nothing AndAlso node.Nodes.Count > 0 Then
                If SelectRing(rs, node.Nodes) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Despite its name, this only sets the visibility of the six mesh-related controls from the
    ''' ExtendToMesh checkbox. No error message is touched.
    ''' </summary>
    Private Sub UpdateNotificationError()

        Me.cb_stope_limit.Visible = cb_wireframe_enable.Checked
        Me.cbo_intersection.Visible = cb_wireframe_enable.Checked
        Me.lbl_mesh_type.Visible = cb_wireframe_enable.Checked
        Me.lbl_stope_limit.Visible = cb_wireframe_enable.Checked
        Me.lbl_intersection.Visible = cb_wireframe_enable.Checked
        Me.cbo_mesh_type.Visible = cb_wireframe_enable.Checked
    End Sub

    ''' <summary>
    ''' Values come back in the form SaveControlChanges wrote them: offsets and flags as
    ''' invariant-culture text, and enums as integers turned back into their enum type with CType.
    ''' The typed third argument fixes the result type (Double, Boolean, Integer or String).
    ''' </summary>
    Private Sub RestoreSettings()

        ''collar offset from settings
        Controller.RingOutlineDisplaySettings.CollarOffset = DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_collarOffset, 0.0#)

        ''toe offset from settings
        Controller.RingOutlineDisplaySettings.ToeOffset = DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_toeOffset, 0.0#)

        ''left offset from settings
        Controller.RingOutlineDisplaySettings.LeftOffset = DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_leftOffset, 0.0#)

        ''Right offset from settings
        Controller.RingOutlineDisplaySettings.RightOffset = DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_rightOffset, 0.0#)

        ''Slot information
        Controller.RingOutlineDisplaySettings.IncludeSlot = DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_includeSlot, False)

        ''ExtendToMesh information
        Controller.RingOutlineDisplaySettings.ExtendToMesh = DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_extendToMesh, False)

        ''LimitToStopeLimit information
        Controller.RingOutlineDisplaySettings.LimitToStopeLimit = DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_limitToStopeLimit, False)

        ''MeasureFrom information
        Controller.RingOutlineDisplaySettings.MeasureFrom = CType(DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_measureFrom, 0), RingOutlineGenerator.MeasureFrom)

        ''LeftRightOffsetMode information
        Controller.RingOutlineDisplaySettings.LeftRightOffsetMode = CType(DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_offsetMode, 0), RingOutlineGenerator.OffsetMode)

        ''MeshTypeToTrace information
        Controller.RingOutlineDisplaySettings.MeshTypeToTrace = CType(DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_meshTypeToTrace, 0), AegisMesh.MeshType)

        ''IntersectionLocation information
        Controller.RingOutlineDisplaySettings.IntersectionLocation = CType(DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_intersectionPoint, 0), RingOutlineGenerator.IntersectionPoint)
        Controller.RingOutlineDisplaySettings.IntersectionLocation = CType(DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_intersectionPoint, 0), RingOutlineGenerator.IntersectionPoint)

        ''FilePath from Settings
        Controller.FilePath = DictionaryHelpers.RetrieveValueFromDictionary(StringMap, param_filePath, String.Empty)

    End Sub

    ''' <summary>
    ''' Called only from a completed export, so changes made before Cancel or before an error stop
    ''' are not stored. Invariant culture keeps the decimal separator fixed, so the values read back
    ''' the same under any regional setting.
    ''' </summary>
    Private Sub SaveControlChanges()

        'collar offset
        StringMap(param_collarOffset) = Controller.RingOutlineDisplaySettings.CollarOffset.ToString(Globalization.CultureInfo.InvariantCulture)

        'toe offset
        StringMap(param_toeOffset) = Controller.RingOutlineDisplaySettings.ToeOffset.ToString(Globalization.CultureInfo.InvariantCulture)

        'left offset
        StringMap(param_leftOffset) = Controller.RingOutlineDisplaySettings.LeftOffset.ToString(Globalization.CultureInfo.InvariantCulture)

        'Right offset
        StringMap(param_rightOffset) = Controller.RingOutlineDisplaySettings.RightOffset.ToString(Globalization.CultureInfo.InvariantCulture)

        'Slot information 
        StringMap(param_includeSlot) = Controller.RingOutlineDisplaySettings.IncludeSlot.ToString(Globalization.CultureInfo.InvariantCulture)

        'ExtendtoMesh information
        StringMap(param_extendToMesh) = Controller.RingOutlineDisplaySettings.ExtendToMesh.ToString(Globalization.CultureInfo.InvariantCulture)

        'LimitToStopeLimit information
        StringMap(param_limitToStopeLimit) = Controller.RingOutlineDisplaySettings.LimitToStopeLimit.ToString(Globalization.CultureInfo.InvariantCulture)

        ''MeasureFrom information
        StringMap(param_measureFrom) = Convert.ToInt32(Controller.RingOutlineDisplaySettings.MeasureFrom).ToString(Globalization.CultureInfo.InvariantCulture)

        'LeftRightOffsetMode information
        StringMap(param_offsetMode) = Convert.ToInt32(Controller.RingOutlineDisplaySettings.LeftRightOffsetMode).ToString(Globalization.CultureInfo.InvariantCulture)

        ''MeshTypeToTrace information
        StringMap(param_meshTypeToTrace) = Convert.ToInt32(Controller.RingOutlineDisplaySettings.MeshTypeToTrace).ToString(Globalization.CultureInfo.InvariantCulture)

        ''IntersectionLocation information
        StringMap(param_intersectionPoint) = Convert.ToInt32(Controller.RingOutlineDisplaySettings.IntersectionLocation).ToString(Globalization.CultureInfo.InvariantCulture)

        'Filepath to settings
        StringMap(param_filePath) = Controller.FilePath


    End Sub

    ''' <summary>
    ''' Opens the help topic for ring-outline export when the title-bar help button is clicked.
    ''' </summary>
    Private Sub ExportRingOutlinesToCSVForm_HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_CONTROL_EXPORT_RING_OUTLINES_1)
    End Sub


End Class
