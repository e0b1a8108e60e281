<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), Global.System.ComponentModel.LicenseProvider(GetType(AutoCADLicenser))> _
Partial Class HyperbolicPowerFactorByVolumeUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    'Component overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HyperbolicPowerFactorByVolumeUnitSelectorControl))
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.btn_lbsft3 = New DevComponents.DotNetBar.ButtonX()
        Me.btn_kgcm = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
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
        'btn_lbsft3
        '
        resources.ApplyResources(Me.btn_lbsft3, "btn_lbsft3")
        Me.btn_lbsft3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_lbsft3.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_lbsft3.Name = "btn_lbsft3"
        Me.btn_lbsft3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_lbsft3.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_kgcm
        '
        resources.ApplyResources(Me.btn_kgcm, "btn_kgcm")
        Me.btn_kgcm.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kgcm.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_kgcm.Name = "btn_kgcm"
        Me.btn_kgcm.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_kgcm.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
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
        'HyperbolicPowerFactorByVolumeUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_lbsft3)
        Me.Controls.Add(Me.btn_kgcm)
        Me.Controls.Add(Me.lbl_metric)
        Me.Name = "HyperbolicPowerFactorByVolumeUnitSelectorControl"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_lbsft3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_kgcm As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX

End Class
