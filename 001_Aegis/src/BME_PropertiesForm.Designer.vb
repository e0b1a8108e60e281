<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BME_PropertiesForm
    Inherits Aegis.ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BME_PropertiesForm))
        Me.panel_all = New DevComponents.DotNetBar.PanelEx()
        Me.ViewportWithOptions1 = New Aegis.ViewportWithOptions()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.LayoutControl1 = New DevComponents.DotNetBar.Layout.LayoutControl()
        Me.DisplayRingsTree = New Aegis.BlockModelEvaluationTree()
        Me.EvaluationResultsGrid = New Aegis.BME_ResultsGrid()
        Me.LayoutControlItem1 = New DevComponents.DotNetBar.Layout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevComponents.DotNetBar.Layout.LayoutControlItem()
        Me.lbl_bme = New DevComponents.DotNetBar.LabelX()
        Me.panel_all.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.LayoutControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_all
        '
        Me.panel_all.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_all.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_all.Controls.Add(Me.ViewportWithOptions1)
        Me.panel_all.Controls.Add(Me.PanelEx1)
        Me.panel_all.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_all, "panel_all")
        Me.panel_all.Name = "panel_all"
        Me.panel_all.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_all.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_all.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_all.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_all.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.panel_all.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_all.Style.GradientAngle = 90
        '
        'ViewportWithOptions1
        '
        resources.ApplyResources(Me.ViewportWithOptions1, "ViewportWithOptions1")
        Me.ViewportWithOptions1.Name = "ViewportWithOptions1"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.LayoutControl1)
        Me.PanelEx1.Controls.Add(Me.lbl_bme)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.DisplayRingsTree)
        Me.LayoutControl1.Controls.Add(Me.EvaluationResultsGrid)
        resources.ApplyResources(Me.LayoutControl1, "LayoutControl1")
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.RootGroup.Items.AddRange(New DevComponents.DotNetBar.Layout.LayoutItemBase() {Me.LayoutControlItem1, Me.LayoutControlItem2})
        '
        'DisplayRingsTree
        '
        resources.ApplyResources(Me.DisplayRingsTree, "DisplayRingsTree")
        Me.DisplayRingsTree.Name = "DisplayRingsTree"
        '
        'EvaluationResultsGrid
        '
        resources.ApplyResources(Me.EvaluationResultsGrid, "EvaluationResultsGrid")
        Me.EvaluationResultsGrid.DisplayBaseUnits = True
        Me.EvaluationResultsGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.EvaluationResultsGrid.LicenseKey = "<GRID_LICENSE_KEY>"
        Me.EvaluationResultsGrid.Name = "EvaluationResultsGrid"
        Me.EvaluationResultsGrid.PrimaryGrid.AllowEdit = False
        Me.EvaluationResultsGrid.PrimaryGrid.ShowRowHeaders = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.DisplayRingsTree
        Me.LayoutControlItem1.Height = 50
        Me.LayoutControlItem1.HeightType = DevComponents.DotNetBar.Layout.eLayoutSizeType.Percentage
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(64, 18)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Width = 100
        Me.LayoutControlItem1.WidthType = DevComponents.DotNetBar.Layout.eLayoutSizeType.Percentage
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.EvaluationResultsGrid
        Me.LayoutControlItem2.Height = 50
        Me.LayoutControlItem2.HeightType = DevComponents.DotNetBar.Layout.eLayoutSizeType.Percentage
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(64, 18)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Width = 100
        Me.LayoutControlItem2.WidthType = DevComponents.DotNetBar.Layout.eLayoutSizeType.Percentage
        '
        'lbl_bme
        '
        resources.ApplyResources(Me.lbl_bme, "lbl_bme")
        '
        '
        '
        Me.lbl_bme.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_bme.Name = "lbl_bme"
        Me.lbl_bme.PaddingBottom = 5
        Me.lbl_bme.PaddingLeft = 18
        Me.lbl_bme.PaddingRight = 20
        Me.lbl_bme.PaddingTop = 15
        Me.lbl_bme.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'BME_PropertiesForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_all)
        Me.Name = "BME_PropertiesForm"
        Me.panel_all.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.LayoutControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panel_all As DevComponents.DotNetBar.PanelEx
    Friend WithEvents EvaluationResultsGrid As BME_ResultsGrid
    Friend WithEvents DisplayRingsTree As BlockModelEvaluationTree
    Friend WithEvents LayoutControl1 As DevComponents.DotNetBar.Layout.LayoutControl
    Friend WithEvents LayoutControlItem1 As DevComponents.DotNetBar.Layout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevComponents.DotNetBar.Layout.LayoutControlItem
    Friend WithEvents ViewportWithOptions1 As Aegis.ViewportWithOptions
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_bme As DevComponents.DotNetBar.LabelX
End Class
