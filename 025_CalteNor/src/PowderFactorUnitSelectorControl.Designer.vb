<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PowderFactorUnitSelectorControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PowderFactorUnitSelectorControl))
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_1 = New DevComponents.DotNetBar.ButtonX()
        Me.btn_2 = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        '
        'btn_1
        '
        resources.ApplyResources(Me.btn_1, "btn_1")
        Me.btn_1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_1.Name = "btn_1"
        Me.btn_1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_1.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_2
        '
        resources.ApplyResources(Me.btn_2, "btn_2")
        Me.btn_2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_2.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_2.Name = "btn_2"
        Me.btn_2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_2.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        '
        '
        '
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_imperial.FontBold = True
        Me.lbl_imperial.Name = "lbl_imperial"
        Me.lbl_imperial.PaddingBottom = 5
        Me.lbl_imperial.PaddingLeft = 5
        Me.lbl_imperial.PaddingRight = 5
        Me.lbl_imperial.PaddingTop = 5
        '
        'PowderFactorUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_2)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_1)
        Me.Name = "PowderFactorUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX

End Class
