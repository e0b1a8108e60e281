Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SphericalScaledDistanceByEnergySelectorControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SphericalScaledDistanceByEnergySelectorControl))
        Me.btn_imperial = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_metric = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btn_imperial
        '
        resources.ApplyResources(Me.btn_imperial, "btn_imperial")
        Me.btn_imperial.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_imperial.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_imperial.Name = "btn_imperial"
        Me.btn_imperial.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_imperial.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = Global.System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        '
        'btn_metric
        '
        resources.ApplyResources(Me.btn_metric, "btn_metric")
        Me.btn_metric.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_metric.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_metric.Name = "btn_metric"
        Me.btn_metric.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_metric.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        '
        '
        '
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_imperial.BackgroundStyle.TextColor = Global.System.Drawing.SystemColors.ControlText
        Me.lbl_imperial.FontBold = True
        Me.lbl_imperial.Name = "lbl_imperial"
        Me.lbl_imperial.PaddingBottom = 5
        Me.lbl_imperial.PaddingLeft = 5
        Me.lbl_imperial.PaddingRight = 5
        Me.lbl_imperial.PaddingTop = 5
        '
        'SphericalScaledDistanceByEnergySelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_imperial)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_metric)
        Me.Name = "SphericalScaledDistanceByEnergySelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_imperial As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_metric As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX

End Class
