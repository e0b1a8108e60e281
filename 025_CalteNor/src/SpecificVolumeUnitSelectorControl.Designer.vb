<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpecificVolumeUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    'Control overrides dispose to clean up the component list.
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpecificVolumeUnitSelectorControl))
        Me.btn_ft3lb = New DevComponents.DotNetBar.ButtonX
        Me.btn_m3kg = New DevComponents.DotNetBar.ButtonX
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX
        Me.btn_ccg = New DevComponents.DotNetBar.ButtonX
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX
        Me.btn_m3t = New DevComponents.DotNetBar.ButtonX
        Me.btn_ft3t = New DevComponents.DotNetBar.ButtonX
        Me.btn_sv = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'btn_ft3lb
        '
        resources.ApplyResources(Me.btn_ft3lb, "btn_ft3lb")
        Me.btn_ft3lb.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ft3lb.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ft3lb.Name = "btn_ft3lb"
        Me.btn_ft3lb.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_ft3lb.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_m3kg
        '
        resources.ApplyResources(Me.btn_m3kg, "btn_m3kg")
        Me.btn_m3kg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_m3kg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_m3kg.Name = "btn_m3kg"
        Me.btn_m3kg.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_m3kg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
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
        'btn_ccg
        '
        resources.ApplyResources(Me.btn_ccg, "btn_ccg")
        Me.btn_ccg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ccg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ccg.Name = "btn_ccg"
        Me.btn_ccg.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_ccg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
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
        'btn_m3t
        '
        resources.ApplyResources(Me.btn_m3t, "btn_m3t")
        Me.btn_m3t.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_m3t.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_m3t.Name = "btn_m3t"
        Me.btn_m3t.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_m3t.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_ft3t
        '
        resources.ApplyResources(Me.btn_ft3t, "btn_ft3t")
        Me.btn_ft3t.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ft3t.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ft3t.Name = "btn_ft3t"
        Me.btn_ft3t.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_ft3t.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_sv
        '
        resources.ApplyResources(Me.btn_sv, "btn_sv")
        Me.btn_sv.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_sv.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_sv.Name = "btn_sv"
        Me.btn_sv.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_sv.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'SpecificVolumeUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_sv)
        Me.Controls.Add(Me.btn_ft3t)
        Me.Controls.Add(Me.btn_m3t)
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_ft3lb)
        Me.Controls.Add(Me.btn_m3kg)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_ccg)
        Me.Name = "SpecificVolumeUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ft3lb As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_m3kg As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_ccg As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_m3t As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ft3t As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_sv As DevComponents.DotNetBar.ButtonX

End Class
