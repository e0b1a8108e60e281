<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LengthUnitSelectorControl
    Inherits CalteNor.AbstractUnitSelectorControl

    'UserControl1 overrides dispose to clean up the component list.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LengthUnitSelectorControl))
        Me.btn_inch = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.btn_ft = New DevComponents.DotNetBar.ButtonX()
        Me.btn_mm = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_m = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'btn_inch
        '
        resources.ApplyResources(Me.btn_inch, "btn_inch")
        Me.btn_inch.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_inch.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_inch.Name = "btn_inch"
        Me.btn_inch.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_inch.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Center
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        '
        '
        '
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_imperial.FontBold = True
        Me.lbl_imperial.Name = "lbl_imperial"
        Me.lbl_imperial.PaddingBottom = 5
        Me.lbl_imperial.PaddingLeft = 5
        Me.lbl_imperial.PaddingRight = 5
        Me.lbl_imperial.PaddingTop = 5
        '
        'btn_ft
        '
        resources.ApplyResources(Me.btn_ft, "btn_ft")
        Me.btn_ft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ft.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_ft.Name = "btn_ft"
        Me.btn_ft.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_ft.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Center
        '
        'btn_mm
        '
        resources.ApplyResources(Me.btn_mm, "btn_mm")
        Me.btn_mm.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mm.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_mm.Name = "btn_mm"
        Me.btn_mm.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_mm.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Center
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        '
        'btn_m
        '
        resources.ApplyResources(Me.btn_m, "btn_m")
        Me.btn_m.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_m.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_m.Name = "btn_m"
        Me.btn_m.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_m.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Center
        '
        'LengthUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_inch)
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_ft)
        Me.Controls.Add(Me.btn_mm)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_m)
        Me.Name = "LengthUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_inch As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_ft As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_mm As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_m As DevComponents.DotNetBar.ButtonX

End Class
