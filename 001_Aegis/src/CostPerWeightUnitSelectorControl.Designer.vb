<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CostPerWeightUnitSelectorControl
    Inherits CalteNor.AbstractUnitSelectorControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CostPerWeightUnitSelectorControl))
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_kg = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.btn_lb = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        '
        'btn_kg
        '
        resources.ApplyResources(Me.btn_kg, "btn_kg")
        Me.btn_kg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_kg.Name = "btn_kg"
        Me.btn_kg.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btn_kg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        '
        '
        '
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_imperial.FontBold = True
        Me.lbl_imperial.Name = "lbl_imperial"
        Me.lbl_imperial.PaddingBottom = 5
        Me.lbl_imperial.PaddingLeft = 5
        Me.lbl_imperial.PaddingRight = 5
        Me.lbl_imperial.PaddingTop = 5
        '
        'btn_lb
        '
        resources.ApplyResources(Me.btn_lb, "btn_lb")
        Me.btn_lb.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_lb.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_lb.Name = "btn_lb"
        Me.btn_lb.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btn_lb.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'CostPerWeightUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_lb)
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_kg)
        Me.Name = "CostPerWeightUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_kg As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_lb As DevComponents.DotNetBar.ButtonX
End Class
