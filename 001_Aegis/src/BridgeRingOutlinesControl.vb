' A settings panel for generating ring outlines: the check boxes, the four length inputs and the
' group-name text box are two-way data-bound to the controller's GenerateOutlineController, while
' the four enum combo boxes are filled from its current values and write changes back through
' SelectedIndexChanged handlers. Initialize has to assign GlobalSettings and Controller first,
' because assigning Controller is what triggers BindProperties, and the setup steps and handlers
' that follow all read Controller.GenerateOutlineController. The visibility of the extend-to-mesh
' panel follows the wireframe check box.
Imports System.ComponentModel
Imports CalteNor

Public Class BridgeRingOutlinesControl
    Inherits BaseGlobalDisplayUnitsControl

    ''' <summary>
    ''' Starts as True to match the DefaultValue attribute on ShowGroupName, so the designer only
    ''' serializes the property when it is False.
    ''' </summary>
    Private m_showGroupName As Boolean = True

    Public Sub Initialize(controller As BridgeRingOutlinesController, global_settings As GlobalSettings)

        Me.GlobalSettings = global_settings
        Me.Controller = controller
        ' Applies the flag again here, since ShowGroupName may have been set before Initialize
        ' ran.
        panel_group_name.Visible = m_showGroupName

        SetupDoubleInputs()
        SetupComboboxes()
        ' Runs after the bindings exist, so the panel's visibility reflects the check box state
        ' that was just bound.
        SetWireframeMeshBasedOutline()

    End Sub

    <DefaultValue(True)>
    Public Property ShowGroupName As Boolean
        Get
            Return m_showGroupName
        End Get
        Set(value As Boolean)
            m_showGroupName = value
            panel_group_name.Visible = m_showGroupName
        End Set
    End Property

    Public Sub SetupComboboxes()

        cbo_hole_charge.Initialize(GetType(RingOutlineGenerator.MeasureFrom), Controller.GenerateOutlineController.MeasureFrom, 0)
        cbo_offset_mode.Initialize(GetType(RingOutlineGenerator.OffsetMode), Controller.GenerateOutlineController.LeftRightOffsetMode, 0)

        ' Removes NotDirectlyReferenceable from the mesh types offered; the exclusion list is
        ' assigned before Initialize builds the list.
        cbo_mesh_type.ExcludedEnums = (New System.Enum() {AegisMesh.MeshType.NotDirectlyReferenceable}).ToList
        cbo_mesh_type.Initialize(GetType(AegisMesh.MeshType), Controller.GenerateOutlineController.MeshTypeToTrace, 0)
        cbo_intersection.Initialize(GetType(RingOutlineGenerator.IntersectionPoint), Controller.GenerateOutlineController.IntersectionLocation, 0)

    End Sub

    Public Sub SetupDoubleInputs()

        ' The four offset inputs share one length converter and the control's DisplayBaseUnits.
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_collar_offset, dui_toe_offset, dui_left_offset, dui_right_offset}, New UUBase.Common.Math.Units.LengthConverter(1), 1, 3, DisplayBaseUnits, 3)

    End Sub

    ''' <summary>
    ''' Runs each time a different non-null Controller is assigned.
    ''' </summary>
    Public Sub BindProperties()

        ' Clearing first matters because WinForms throws if two bindings in the collection target
        ' the same property, which would happen on the second call.
        cb_include_slot.DataBindings.Clear()
        ' OnPropertyChanged pushes each change to the controller immediately, rather than waiting
        ' for the control to be validated.
        cb_include_slot.DataBindings.Add("Checked", Controller.GenerateOutlineController, GenerateRingOutlineController.PI_INCLUDE_SLOT, True, DataSourceUpdateMode.OnPropertyChanged)

        dui_collar_offset.DataBindings.Clear()
        dui_collar_offset.DataBindings.Add("Value", Controller.GenerateOutlineController, GenerateRingOutlineController.PI_COLLAR_OFFSET, True, DataSourceUpdateMode.OnPropertyChanged)


        dui_toe_offset.DataBindings.Clear()
        dui_toe_offset.DataBindings.Add("Value", Controller.GenerateOutlineController, GenerateRingOutlineController.PI_TOE_OFFSET, True, DataSourceUpdateMode.OnPropertyChanged)

        dui_left_offset.DataBindings.Clear()
        dui_left_offset.DataBindings.Add("Value", Controller.GenerateOutlineController, GenerateRingOutlineController.PI_LEFT_OFFSET, True, DataSourceUpdateMode.OnPropertyChanged)

        dui_right_offset.DataBindings.Clear()
        dui_right_offset.DataBindings.Add("Value", Controller.GenerateOutlineController, GenerateRingOutlineController.PI_RIGHT_OFFSET, True, DataSourceUpdateMode.OnPropertyChanged)

        textbox_name.DataBindings.Clear()
        textbox_name.DataBindings.Add("Text", Controller.GenerateOutlineController, GenerateRingOutlineController.PI_GROUP_NAME, True, DataSourceUpdateMode.OnPropertyChanged)

        cb_wireframe_enable.DataBindings.Clear()
        cb_wireframe_enable.DataBindings.Add("Checked", Controller.GenerateOutlineController, GenerateRingOutlineController.PI_EXTEND_TO_MESH, True, DataSourceUpdateMode.OnPropertyChanged)

        cb_stope_limit.DataBindings.Clear()
        cb_stope_limit.DataBindings.Add("Checked", Controller.GenerateOutlineController, GenerateRingOutlineController.PI_LIMIT_TO_STOPE_LIMIT, True, DataSourceUpdateMode.OnPropertyChanged)

    End Sub

    ''' <summary>
    ''' The extend-to-mesh options are shown only while wireframe extension is enabled.
    ''' </summary>
    Private Sub SetWireframeMeshBasedOutline()

        Dim enableWireFrame As Boolean = cb_wireframe_enable.Checked
        panel_extend.Visible = enableWireFrame

    End Sub

    Public Property Controller As BridgeRingOutlinesController
        Set(value As BridgeRingOutlinesController)
            ' Skips rebinding when the same instance is assigned again; assigning Nothing leaves
            ' the existing bindings in place.
            If _m_controller Is value Then Return
            _m_controller = value

            If _m_controller IsNot Nothing Then BindProperties()
        End Set
        Get
            Return _m_controller
        End Get
    End Property

    Private _m_controller As BridgeRingOutlinesController

    ''' <summary>
    ''' Fires both for user clicks and for changes pushed by the PI_EXTEND_TO_MESH binding, keeping
    ''' the panel in sync.
    ''' </summary>
    Private Sub Enable_Wireframe_CheckedChanged(sender As Object, e As EventArgs) Handles cb_wireframe_enable.CheckedChanged

        SetWireframeMeshBasedOutline()

    End Sub

    Private Sub cbo_Hole_charge_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_hole_charge.SelectedIndexChanged

        ' The combo boxes are not data-bound, so each handler casts SelectedEnumValue back to its
        ' enum and assigns it, which requires Controller to be set.
        Controller.GenerateOutlineController.MeasureFrom = CType(cbo_hole_charge.SelectedEnumValue, RingOutlineGenerator.MeasureFrom)

    End Sub

    Private Sub cbo_left_right_mode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_offset_mode.SelectedIndexChanged

        Controller.GenerateOutlineController.LeftRightOffsetMode = CType(cbo_offset_mode.SelectedEnumValue, RingOutlineGenerator.OffsetMode)


    End Sub

    Private Sub cbo_mesh_type_SelectedIndexChanged() Handles cbo_mesh_type.SelectedIndexChanged


        Controller.GenerateOutlineController.MeshTypeToTrace = CType(cbo_mesh_type.SelectedEnumValue, AegisMesh.MeshType)

    End Sub


    Private Sub cbo_intersection_SelectedIndexChanged() Handles cbo_intersection.SelectedIndexChanged

        Controller.GenerateOutlineController.IntersectionLocation = CType(cbo_intersection.SelectedEnumValue, RingOutlineGenerator.IntersectionPoint)


    End Sub

End Class
