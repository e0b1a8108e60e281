<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CostVariableItemUnitSelectorControl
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CostVariableItemUnitSelectorControl))
		Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
		Me.btn_hole = New DevComponents.DotNetBar.ButtonX()
		Me.btn_ringset = New DevComponents.DotNetBar.ButtonX()
		Me.btn_ring = New DevComponents.DotNetBar.ButtonX()
		Me.btn_ft = New DevComponents.DotNetBar.ButtonX()
		Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
		Me.btn_m = New DevComponents.DotNetBar.ButtonX()
		Me.SuspendLayout()
		'
		'lbl_metric
		'
		resources.ApplyResources(Me.lbl_metric, "lbl_metric")
		'
		'
		'
		Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
		Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
		Me.lbl_metric.FontBold = True
		Me.lbl_metric.Name = "lbl_metric"
		Me.lbl_metric.PaddingBottom = 5
		Me.lbl_metric.PaddingLeft = 5
		Me.lbl_metric.PaddingRight = 5
		Me.lbl_metric.PaddingTop = 5
		'
		'btn_hole
		'
		resources.ApplyResources(Me.btn_hole, "btn_hole")
		Me.btn_hole.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btn_hole.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
		Me.btn_hole.Name = "btn_hole"
		Me.btn_hole.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		Me.btn_hole.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
		'
		'btn_ringset
		'
		resources.ApplyResources(Me.btn_ringset, "btn_ringset")
		Me.btn_ringset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btn_ringset.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
		Me.btn_ringset.Name = "btn_ringset"
		Me.btn_ringset.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		Me.btn_ringset.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
		'
		'btn_ring
		'
		resources.ApplyResources(Me.btn_ring, "btn_ring")
		Me.btn_ring.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btn_ring.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
		Me.btn_ring.Name = "btn_ring"
		Me.btn_ring.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		Me.btn_ring.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
		'
		'btn_ft
		'
		resources.ApplyResources(Me.btn_ft, "btn_ft")
		Me.btn_ft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btn_ft.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
		Me.btn_ft.Name = "btn_ft"
		Me.btn_ft.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		Me.btn_ft.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
		'
		'lbl_imperial
		'
		resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
		'
		'
		'
		Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
		Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
		Me.lbl_imperial.FontBold = True
		Me.lbl_imperial.Name = "lbl_imperial"
		Me.lbl_imperial.PaddingBottom = 5
		Me.lbl_imperial.PaddingLeft = 5
		Me.lbl_imperial.PaddingRight = 5
		Me.lbl_imperial.PaddingTop = 5
		'
		'btn_m
		'
		resources.ApplyResources(Me.btn_m, "btn_m")
		Me.btn_m.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btn_m.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
		Me.btn_m.Name = "btn_m"
		Me.btn_m.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		Me.btn_m.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
		'
		'CostVariableItemUnitSelectorControl
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.btn_ft)
		Me.Controls.Add(Me.lbl_imperial)
		Me.Controls.Add(Me.btn_m)
		Me.Controls.Add(Me.btn_ring)
		Me.Controls.Add(Me.btn_ringset)
		Me.Controls.Add(Me.lbl_metric)
		Me.Controls.Add(Me.btn_hole)
		Me.Name = "CostVariableItemUnitSelectorControl"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
	Friend WithEvents btn_hole As DevComponents.DotNetBar.ButtonX
	Friend WithEvents btn_ringset As DevComponents.DotNetBar.ButtonX
	Friend WithEvents btn_ring As DevComponents.DotNetBar.ButtonX
	Friend WithEvents btn_ft As DevComponents.DotNetBar.ButtonX
	Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
	Friend WithEvents btn_m As DevComponents.DotNetBar.ButtonX

End Class
