<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SqrtWeightUnitSelectorControl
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

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SqrtWeightUnitSelectorControl))
        Me.btn_gr = New DevComponents.DotNetBar.ButtonX()
        Me.btn_kg = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_g = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.btn_t = New DevComponents.DotNetBar.ButtonX()
        Me.btn_lb = New DevComponents.DotNetBar.ButtonX()
        Me.btn_us_tons = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'btn_gr
        '
        resources.ApplyResources(Me.btn_gr, "btn_gr")
        Me.btn_gr.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_gr.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
        Me.btn_gr.Name = "btn_gr"
        Me.btn_gr.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btn_gr.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_kg
        '
        resources.ApplyResources(Me.btn_kg, "btn_kg")
        Me.btn_kg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kg.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
        Me.btn_kg.Name = "btn_kg"
        Me.btn_kg.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btn_kg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = CType(52, DevComponents.DotNetBar.eColorSchemePart)
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        '
        'btn_g
        '
        resources.ApplyResources(Me.btn_g, "btn_g")
        Me.btn_g.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_g.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
        Me.btn_g.Name = "btn_g"
        Me.btn_g.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btn_g.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        '
        '
        '
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = CType(52, DevComponents.DotNetBar.eColorSchemePart)
        Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_imperial.FontBold = True
        Me.lbl_imperial.Name = "lbl_imperial"
        Me.lbl_imperial.PaddingBottom = 5
        Me.lbl_imperial.PaddingLeft = 5
        Me.lbl_imperial.PaddingRight = 5
        Me.lbl_imperial.PaddingTop = 5
        '
        'btn_t
        '
        resources.ApplyResources(Me.btn_t, "btn_t")
        Me.btn_t.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_t.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
        Me.btn_t.Name = "btn_t"
        Me.btn_t.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btn_t.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_lb
        '
        resources.ApplyResources(Me.btn_lb, "btn_lb")
        Me.btn_lb.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_lb.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
        Me.btn_lb.Name = "btn_lb"
        Me.btn_lb.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btn_lb.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_us_tons
        '
        resources.ApplyResources(Me.btn_us_tons, "btn_us_tons")
        Me.btn_us_tons.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_us_tons.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
        Me.btn_us_tons.Name = "btn_us_tons"
        Me.btn_us_tons.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btn_us_tons.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'SqrtWeightUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_us_tons)
        Me.Controls.Add(Me.btn_lb)
        Me.Controls.Add(Me.btn_t)
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_gr)
        Me.Controls.Add(Me.btn_kg)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_g)
        Me.Name = "SqrtWeightUnitSelectorControl"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents btn_gr As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_kg As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_g As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_t As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_lb As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_us_tons As DevComponents.DotNetBar.ButtonX

End Class
