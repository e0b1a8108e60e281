<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LinearMassDensityUnitSelectorControl
    Inherits AbstractUnitSelectorControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LinearMassDensityUnitSelectorControl))
        Me.btn_gr = New DevComponents.DotNetBar.ButtonX()
        Me.btn_kg = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_g = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btn_gr
        '
        resources.ApplyResources(Me.btn_gr, "btn_gr")
        Me.btn_gr.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_gr.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_gr.Name = "btn_gr"
        Me.btn_gr.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_gr.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_kg
        '
        resources.ApplyResources(Me.btn_kg, "btn_kg")
        Me.btn_kg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kg.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_kg.Name = "btn_kg"
        Me.btn_kg.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_kg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBackground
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
        Me.btn_g.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_g.Name = "btn_g"
        Me.btn_g.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_g.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        '
        '
        '
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBackground
        Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_imperial.FontBold = True
        Me.lbl_imperial.Name = "lbl_imperial"
        Me.lbl_imperial.PaddingBottom = 5
        Me.lbl_imperial.PaddingLeft = 5
        Me.lbl_imperial.PaddingRight = 5
        Me.lbl_imperial.PaddingTop = 5
        '
        'LinearMassDensityUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_gr)
        Me.Controls.Add(Me.btn_kg)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_g)
        Me.Name = "LinearMassDensityUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_gr As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_kg As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_g As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX

End Class
