<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BulkEnergyUnitSelectorControl
    Inherits CalteNor.AbstractUnitSelectorControl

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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BulkEnergyUnitSelectorControl))
        Me.btn_ft = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_m = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btn_ft
        '
        resources.ApplyResources(Me.btn_ft, "btn_ft")
        Me.btn_ft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ft.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ft.Name = "btn_ft"
        Me.btn_ft.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_ft.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Center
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
        Me.btn_m.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_m.Name = "btn_m"
        Me.btn_m.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_m.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Center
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
        'BulkEnergyUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_ft)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_m)
        Me.Name = "BulkEnergyUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ft As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_m As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
End Class
