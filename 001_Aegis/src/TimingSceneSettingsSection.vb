' Declares the Windows Forms designer half of an options section that inherits
' AbstractTreeBasedOptionsSection, holding the controls for its settings pages: tree nodes, tab
' panels and tab items, labels, check boxes, enumeration combo boxes, unit and integer inputs, and
' line style and color pickers. It also keeps a private TimingViewSettings reference alongside the
' controls. Its Dispose override releases the components container before handing off to the base
' class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TimingSceneSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so handlers elsewhere in this partial class can
    ''' bind with Handles clauses, and assigning a new control to a field moves those handlers to
    ''' it.
    ''' </summary>
    Friend WithEvents LabelX30 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_labels As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents cbo_hole_label_position As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_timings As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_hole_ids As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbo_delay_label_position As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' The grid settings get a tree node, a tab panel and a tab item; the position mode settings
    ''' below use the same three kinds of control.
    ''' </summary>
    Friend WithEvents node_grid As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_Grid As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents chk_grid_visible As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_grid As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents panel_viewport_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_grid_information As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTabControlPanel_position_mode As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_hole_position_mode As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_position_mode As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_postion_mode As DevComponents.AdvTree.Node
    ''' <summary>
    ''' Slot holes and other holes each have their own DoubleUnitInput3, so their scales are set
    ''' independently.
    ''' </summary>
    Friend WithEvents dui_slot_hole_scale As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_hole_scale As CalteNor.DoubleUnitInput3
    Friend WithEvents lblPercentage As DevComponents.DotNetBar.LabelX
    Friend WithEvents spacing_ratio As DevComponents.Editors.IntegerInput
    Friend WithEvents lblSpacingRatio As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_uniform As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lblUniform As DevComponents.DotNetBar.LabelX
    Friend WithEvents grpLbl_RelativeHoles As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_mb_coloring_header As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' In-blast holes get only a line style picker, while unassigned and unavailable holes each get
    ''' both a line style picker and a color picker.
    ''' </summary>
    Friend WithEvents ls_mb_in_blast_holes As CalteNor.CustomLineStylePickerButton
    Friend WithEvents lbl_mb_in_blast_holes As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_mb_unassigned_holes As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_mb_unavailable_holes As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_mb_unassigned_holes As CalteNor.CustomLineStylePickerButton
    Friend WithEvents cp_mb_unassigned_holes As CalteNor.CustomColorPickerButton
    Friend WithEvents ls_mb_unavailable_holes As CalteNor.CustomLineStylePickerButton
    Friend WithEvents cp_mb_unavailable_holes As CalteNor.CustomColorPickerButton

    ''' <summary>
    ''' Private, so only code in this class, across its partial declarations, can read or replace
    ''' the settings object.
    ''' </summary>
    Private _section_data As TimingViewSettings

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose call and only if it was
            ' created; on the finalizer path the managed objects it holds are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
