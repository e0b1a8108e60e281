' Designer half of DebugForm: it declares the toolbar and button controls as WithEvents fields and
' the private state the form keeps. Dispose first releases the designer component container and
' then hands off to the base form's disposal. The other fields hold the viewport, mesh and
' repository references, fixed attribute and extension names, and reflection handles for a loaded
' assembly.
Imports DevComponents.DotNetBar
Imports calmeZo.Mine.CAD.Extensions
Imports CalteNor.Common.Components
Imports Aegis.My.Resources
Imports calmeZo.Mine.SharedModel.Drill
Imports UU.CAD.Math
Imports UU_CAD.Utilities
Imports UUBase.Data.Core.Files
Imports DevComponents.Instrumentation
Imports System.Net.Mime.MediaTypeNames
Imports UU.CSV
Imports calmeZo.Mine.CAD
Imports calmeZo.Aegis.CAD
Imports calmeZo.Mine.Model3D
Imports Aegis.DebugDesignTypes
Imports calmeZo.Aegis.DataExchanges
Imports calmeZo.Mine.CAD.IComponents
Imports calmeZo.Mine.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure base disposal still runs if disposing the component
        ' container throws.
        Try
            ' Components are only released on an explicit Dispose (disposing True), not from a
            ' finalizer, and only when the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach through Handles clauses. ButtonItem entries sit
    ''' inside DotNetBar bars or menus, while ButtonX entries are standalone buttons.
    ''' </summary>
    Friend WithEvents btn_hole_angles As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_view_grid_settings As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ring_view_grid_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_plan_view_grid_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonX4 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_active_properties As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_auto_reload_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonRepairNormals As DevComponents.DotNetBar.ButtonX
    Friend WithEvents WeldMeshButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ReportSizesButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ReportPageSizesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ReportSizesFormButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BinaryReportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportIREDESButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_old_voxelize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_new_voxelize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonBulkOp As DevComponents.DotNetBar.ButtonItem

#Region "Properties"
    Private _state_manager As StateManager
    Private _viewport As UU_CAD.CADViewportControl
    Private _flat_file_repository As CompressedFlatFileRepositoryService
    Private _cad_mesh As UU_CAD.CADMesh
#Region "Pulled from UU Batch"
    ''' <summary>
    ''' Shared, so every DebugForm instance sees the same Random field.
    ''' </summary>
    Private Shared _random_number_generator As Random
    ''' <summary>
    ''' A Const with no access modifier in a VB class is Private, so these attribute-name strings
    ''' are visible only inside DebugForm.
    ''' </summary>
    Const RING_ID_ATTRIBUTE_NAME As String = "RINGID"
    Const HOLE_ID_ATTRIBUTE_NAME As String = "HOLEID"
    Const CHARGE_COLLAR_ATTRIBUTE_NAME As String = "CHARGE COLLAR"
    Const CHARGE_TOE_ATTRIBUTE_NAME As String = "CHARGE TOE"
    Const CHARGE_LENGTH_TOTAL_ATTRIBUTE_NAME As String = "CHARGE LENGTH TOTAL"
    Const EXPLOSIVE_NAME_ATTRIBUTE_NAME As String = "EXPLOSIVE NAME"
#End Region
#Region "Add-On Components"
    Const AEGIS_DESIGNER_EXTENSION_NAME As String = "EXT_AEGIS_DESIGNER"
    Const AEGIS_ANALYZER_EXTENSION_NAME As String = "EXT_AEGIS_ANALYZER"
    ''' <summary>
    ''' These are public fields, so code outside the form can read and set them directly.
    ''' </summary>
    Public IsValidDesigner As Boolean
    Public IsValidAnalzyer As Boolean
    ''' <summary>
    ''' These hold an assembly, an object instance and a MethodInfo. Calling a non-shared MethodInfo
    ''' through Invoke needs a target instance.
    ''' </summary>
    Private _assembly As Reflection.Assembly
    Private _formInst As Object
    Private _formMethod As Reflection.MethodInfo
#End Region

#End Region
End Class
