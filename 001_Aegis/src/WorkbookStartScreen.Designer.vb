Imports System.ComponentModel
Imports calmeZo.Aegis.Base
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkbookStartScreen
    Inherits BaseGlobalUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbookStartScreen))
        Me.panel_entire = New DevComponents.DotNetBar.PanelEx()
        Me.RecentlyOpenedWorkbookGrid1 = New RecentlyOpenedWorkbookGrid()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_advanced = New DevComponents.DotNetBar.PanelEx()
        Me.btn_knowledge_base = New DevComponents.DotNetBar.ButtonX()
        Me.btn_unit_charge = New DevComponents.DotNetBar.ButtonX()
        Me.btn_overlap = New DevComponents.DotNetBar.ButtonX()
        Me.Line2 = New DevComponents.DotNetBar.Controls.Line()
        Me.btn_attenuation = New DevComponents.DotNetBar.ButtonX()
        Me.btn_reflection = New DevComponents.DotNetBar.ButtonX()
        Me.btn_radial_break = New DevComponents.DotNetBar.ButtonX()
        Me.btn_blast_design = New DevComponents.DotNetBar.ButtonX()
        Me.panel_entire.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.panel_advanced.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_entire
        '
        resources.ApplyResources(Me.panel_entire, "panel_entire")
        Me.panel_entire.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_entire.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_entire.Controls.Add(Me.RecentlyOpenedWorkbookGrid1)
        Me.panel_entire.Controls.Add(Me.LabelX3)
        Me.panel_entire.Controls.Add(Me.PanelEx1)
        Me.panel_entire.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_entire.Name = "panel_entire"
        Me.panel_entire.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_entire.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_entire.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_entire.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_entire.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_entire.Style.GradientAngle = 90
        '
        'RecentlyOpenedWorkbookGrid1
        '
        resources.ApplyResources(Me.RecentlyOpenedWorkbookGrid1, "RecentlyOpenedWorkbookGrid1")
        Me.RecentlyOpenedWorkbookGrid1.GlobalSettings = Nothing
        Me.RecentlyOpenedWorkbookGrid1.Name = "RecentlyOpenedWorkbookGrid1"
        Me.RecentlyOpenedWorkbookGrid1.RecentWorkbooks = Nothing
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingBottom = 5
        Me.LabelX3.PaddingTop = 15
        Me.LabelX3.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.PanelEx1.Controls.Add(Me.panel_advanced)
        Me.PanelEx1.Controls.Add(Me.btn_blast_design)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'panel_advanced
        '
        resources.ApplyResources(Me.panel_advanced, "panel_advanced")
        Me.panel_advanced.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_advanced.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_advanced.Controls.Add(Me.btn_knowledge_base)
        Me.panel_advanced.Controls.Add(Me.btn_unit_charge)
        Me.panel_advanced.Controls.Add(Me.btn_overlap)
        Me.panel_advanced.Controls.Add(Me.Line2)
        Me.panel_advanced.Controls.Add(Me.btn_attenuation)
        Me.panel_advanced.Controls.Add(Me.btn_reflection)
        Me.panel_advanced.Controls.Add(Me.btn_radial_break)
        Me.panel_advanced.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_advanced.Name = "panel_advanced"
        Me.panel_advanced.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_advanced.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_advanced.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_advanced.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_advanced.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_advanced.Style.GradientAngle = 90
        '
        'btn_knowledge_base
        '
        resources.ApplyResources(Me.btn_knowledge_base, "btn_knowledge_base")
        Me.btn_knowledge_base.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_knowledge_base.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_knowledge_base.Image = My.Resources.Resources.Knowledgebase_48x48
        Me.btn_knowledge_base.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_knowledge_base.ImageTextSpacing = 5
        Me.btn_knowledge_base.Name = "btn_knowledge_base"
        Me.btn_knowledge_base.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btn_knowledge_base.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'btn_unit_charge
        '
        resources.ApplyResources(Me.btn_unit_charge, "btn_unit_charge")
        Me.btn_unit_charge.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_unit_charge.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_unit_charge.Image = My.Resources.Resources.UnitCharge_48x48
        Me.btn_unit_charge.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_unit_charge.ImageTextSpacing = 5
        Me.btn_unit_charge.Name = "btn_unit_charge"
        Me.btn_unit_charge.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btn_unit_charge.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'btn_overlap
        '
        resources.ApplyResources(Me.btn_overlap, "btn_overlap")
        Me.btn_overlap.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_overlap.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_overlap.Image = My.Resources.Resources.Overlap_48x48
        Me.btn_overlap.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_overlap.ImageTextSpacing = 5
        Me.btn_overlap.Name = "btn_overlap"
        Me.btn_overlap.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btn_overlap.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'Line2
        '
        resources.ApplyResources(Me.Line2, "Line2")
        Me.Line2.Name = "Line2"
        Me.Line2.VerticalLine = True
        '
        'btn_attenuation
        '
        resources.ApplyResources(Me.btn_attenuation, "btn_attenuation")
        Me.btn_attenuation.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_attenuation.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_attenuation.Image = My.Resources.Resources.Seismic_48x48
        Me.btn_attenuation.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_attenuation.ImageTextSpacing = 5
        Me.btn_attenuation.Name = "btn_attenuation"
        Me.btn_attenuation.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btn_attenuation.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'btn_reflection
        '
        resources.ApplyResources(Me.btn_reflection, "btn_reflection")
        Me.btn_reflection.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_reflection.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_reflection.Image = My.Resources.Resources.Stress_48x48
        Me.btn_reflection.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_reflection.ImageTextSpacing = 5
        Me.btn_reflection.Name = "btn_reflection"
        Me.btn_reflection.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btn_reflection.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'btn_radial_break
        '
        resources.ApplyResources(Me.btn_radial_break, "btn_radial_break")
        Me.btn_radial_break.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_radial_break.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_radial_break.Image = My.Resources.Resources.Break_48x48
        Me.btn_radial_break.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_radial_break.ImageTextSpacing = 5
        Me.btn_radial_break.Name = "btn_radial_break"
        Me.btn_radial_break.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btn_radial_break.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'btn_blast_design
        '
        resources.ApplyResources(Me.btn_blast_design, "btn_blast_design")
        Me.btn_blast_design.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_blast_design.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_blast_design.Image = My.Resources.Resources.Workflow_48x48
        Me.btn_blast_design.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_blast_design.ImageTextSpacing = 5
        Me.btn_blast_design.Name = "btn_blast_design"
        Me.btn_blast_design.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btn_blast_design.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'WorkbookStartScreen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_entire)
        Me.Name = "WorkbookStartScreen"
        Me.panel_entire.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_advanced.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panel_entire As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_blast_design As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RecentlyOpenedWorkbookGrid1 As RecentlyOpenedWorkbookGrid
    Friend WithEvents panel_advanced As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Line2 As DevComponents.DotNetBar.Controls.Line
    Friend WithEvents btn_attenuation As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_reflection As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_radial_break As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_knowledge_base As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_unit_charge As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_overlap As DevComponents.DotNetBar.ButtonX
End Class
