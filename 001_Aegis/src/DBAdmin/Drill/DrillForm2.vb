' Edits one drill rig. The constructor stores the rig, gives every length box a meter/foot
' converter set by the active project's Metric flag, and registers text, integer, dimension and
' angle fields with a RecursiveDataBindingController built over the rig. A few values are copied
' in directly rather than registered. The constructor also binds the form's tab name to the rig's
' name, fills and sorts the bit diameter grid, loads the convention combo boxes and fixed pivot,
' and attaches a validation check to the mast pivot offset box. Menu handlers add or remove bit
' diameters.
Imports System.ComponentModel
Imports calmeZo.UI.Controls
Imports UU_CAD
Imports CalteNor.Common.Databinding
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports CalteNor.Common

Namespace DBAdmin.Drill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DrillForm2
    Inherits ChildFormSuperClass
    Implements IBaseOrTargetUnit, ITabbedDocument, INotifyPropertyChanged

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer-created controls. The constructor gives the unit textboxes among them a length
    ''' converter.
    ''' </summary>
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RigPivotPointDistanceUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents NeutralPivotOffsetDistanceTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GridColumn1 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents GridColumn2 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents GridColumn3 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents PanelEx6 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx8 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx9 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents IDTextBox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RigNameTextbox As CalteNor.Common.BindingComponents.NullStringTextbox

#Region "Constants"
    ''' <summary>
    ''' DrillRig base object
    ''' </summary>
    Public Const PI_DRILLRIG = "DrillRig"
#End Region

#Region "Variables"
    ''' <summary>
    ''' Built over the rig in the constructor. It holds each control-to-property pairing registered
    ''' there.
    ''' </summary>
    Private mDataBindingController As RecursiveDataBindingController
    ''' <summary>
    ''' Refers to the same list as itBaseOrTargetColl, which holds every length box.
    ''' </summary>
    Private mBaseAndTargetUnits As List(Of IBaseOrTargetUnit)

#End Region

#Region "Properties"

    ''' <summary>
    ''' Drill Rig base object
    ''' </summary>
    Private mDrillRig As DrillRig

    Private mDocumentTabName As String
    ''' <summary>
    ''' Name of the form property that the constructor binds to the rig's Name.
    ''' </summary>
    Public Const PI_DOCUMENTTABNAME = "DocumentTabName"


    Private mDirty As Boolean


    Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"

#End Region


#Region "IbaseOrTargetUnits"

    ''' <summary>
    ''' Raised for INotifyPropertyChanged.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private mysheetViewSourceTypeName As Object
    Private mGrid As Stroma.Grid.GridControl
    Private mAddCommandBarItem As DevComponents.DotNetBar.ButtonItem
    Private mSuperGridContextMenuBar As DevComponents.DotNetBar.ContextMenuBar
#End Region

    ''' <summary>
    ''' Shows the drill rig for editing. Its fields write to the rig as they are validated; its
    ''' conventions and diameters as they are changed.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal rig As DrillRig)
        InitializeComponent()
        ' The same rig instance goes into each of these members, so code reading any of them sees
        ' the rig being edited.
        _global = globalSettings
        DrillRig = rig
        m_DrillRig = rig
        mDrillRig = rig
        DisplayItem = rig
        ' Needs an active project. Its Metric flag decides which side of each length converter is
        ' shown.
        _displayBaseUnits = _global.ActiveProject.Metric

        ' Fourteen boxes that hold lengths. The angle and dump limit boxes are left out, so they
        ' get no length converter.
        Dim lengthBoxes = {RigHeightTextbox, RigWidthTextbox, RigLengthTextBox, RigLeftWallOffsetTextbox, RigRightWallOffsetTextbox,
                           RigPivotPointHeightTextbox, RigPivotPointDistanceUnitNumericDisplayTextbox, MaximumHoleLengthTextbox, MastLengthTextbox,
                           MastWidthTextbox, MastPivotOffsetTextbox, MastRockDrillLengthTextbox, RodLengthTextbox, NeutralPivotOffsetDistanceTextbox}
        itBaseOrTargetColl = New List(Of IBaseOrTargetUnit)
        For Each box In lengthBoxes
            ' Base units are switched on while Units is assigned, and the project's choice is
            ' applied afterwards.
            box.DisplayBaseUnits = True
            box.Units = New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
            box.DisplayBaseUnits = _displayBaseUnits
            itBaseOrTargetColl.Add(box)
        Next
        ' Keeps the collection of unit boxes for the base-or-target unit handling.
        mBaseAndTargetUnits = itBaseOrTargetColl

        ' Every add below pairs a control property with a property name on this rig.
        mDataBindingController = New RecursiveDataBindingController(rig)
        mDataBindingController.add(RigNameTextbox, "Text", NameOf(rig.Name))
        mDataBindingController.add(RigManufacturerTextbox, "Text", NameOf(rig.Manufacturer))
        mDataBindingController.add(CommentsTextbox, "Text", NameOf(rig.Comments))
        ' The capacity is bound through the box's IntegerValue, not its Text.
        mDataBindingController.add(RodCarouselCapacityTextbox, "IntegerValue", NameOf(rig.RodCarouselCapacity))
        ' Each tuple pairs a length box with the rig property it edits. MaximumHoleLengthTextbox
        ' and NeutralPivotOffsetDistanceTextbox have converters but are not registered here.
        For Each field In {Tuple.Create(RigHeightTextbox, NameOf(rig.Height)), Tuple.Create(RigWidthTextbox, NameOf(rig.Width)),
                           Tuple.Create(RigLengthTextBox, NameOf(rig.Length)), Tuple.Create(RigLeftWallOffsetTextbox, NameOf(rig.LeftWallOffset)),
                           Tuple.Create(RigRightWallOffsetTextbox, NameOf(rig.RightWallOffset)), Tuple.Create(RigPivotPointHeightTextbox, NameOf(rig.PivotPointHeight)),
                           Tuple.Create(RigPivotPointDistanceUnitNumericDisplayTextbox, NameOf(rig.PivotPlaneDistance)), Tuple.Create(MastLengthTextbox, NameOf(rig.MastLength)),
                           Tuple.Create(MastWidthTextbox, NameOf(rig.MastWidth)), Tuple.Create(MastPivotOffsetTextbox, NameOf(rig.MastPivotOffset)),
                           Tuple.Create(MastRockDrillLengthTextbox, NameOf(rig.MastRockDrillLength)), Tuple.Create(RodLengthTextbox, NameOf(rig.RodLength))}
            mDataBindingController.add(field.Item1, "Value", field.Item2)
        Next
        ' The angle and dump limits are bound the same way, without unit conversion.
        For Each field In {Tuple.Create(RotationLeftAngleLimitTextbox, NameOf(rig.LeftRotationAngleLimit)), Tuple.Create(RotationRightAngleLimitTextbox, NameOf(rig.RightRotationAngleLimit)),
                           Tuple.Create(DumpForwardLimitTextbox, NameOf(rig.DumpForwardLimit)), Tuple.Create(DumpBackwardLimitTextbox, NameOf(rig.DumpBackLimit))}
            mDataBindingController.add(field.Item1, "Value", field.Item2)
        Next
        ' The ID and maximum hole length are copied once from the rig and are not registered with
        ' the binding controller.
        IDTextBox.IntegerValue = rig.DrillRigID
        MaximumHoleLengthTextbox.Value = rig.MaximumHoleLength
        ' The checkbox is the inverse of the flag. For example, IgnoreRotationLimit True leaves
        ' the group unchecked.
        ApplyRotationLimitsGroupbox.Checked = Not rig.IgnoreRotationLimit
        ' Formatting is on and updates on property change, so the tab name follows the rig's Name
        ' each time it changes.
        DataBindings.Add(PI_DOCUMENTTABNAME, rig, NameOf(rig.Name), True, DataSourceUpdateMode.OnPropertyChanged)

        ' The grid is set up first, then filled with the rig's available hole diameters, then
        ' sorted.
        InitializeGridControl()
        Common.EnumerableEx.Grid_Refill(BitDiameterGridControl, rig.AvailableHoleDiameters)
        SortGridByDiameter()
        LoadDumpConventionComboBox()
        LoadRotationConventionComboBox()
        LoadFixedPivot()

        ' The mast pivot offset may not pass half the mast's width.
        Dim offsetCheck As New MastPivotOffsetCheck With {.OwnerForm = Me, .OffsetRounding = UUBase.Common.Math.Rounding.GetRoundingToNearestTenth()}
        ' The delegate keeps offsetCheck alive for as long as the textbox holds the handler.
        AddHandler MastPivotOffsetTextbox.Validating, AddressOf offsetCheck.ValidateOffset
    End Sub

    Private Sub SortGridByDiameter()
        ' Sorts on the grid's first column.
        BitDiameterGridControl.ActualGridControl.PrimaryGrid.SetSort(BitDiameterGridControl.Columns(0))
    End Sub

    ''' <summary>
    ''' The fixed pivots are shown converted by the form's unit system, so they are shown again.
    ''' </summary>
    Private Sub UpdateFormPropertiesForSystemUnit()
        LoadFixedPivots()
    End Sub

    ''' <summary>
    ''' Delegates to AddNewBitDiameter.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        AddNewBitDiameter()
    End Sub

    ''' <summary>
    ''' Delegates to RemovedSelectedBitDiameters, which acts on the grid's selected rows.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        RemovedSelectedBitDiameters()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only disposes the designer container when called from Dispose and after components
            ' were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally, so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
