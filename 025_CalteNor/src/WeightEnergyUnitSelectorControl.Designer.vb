<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WeightEnergyUnitSelectorControl
    Inherits AbstractUnitSelectorControl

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

    Private components As System.ComponentModel.IContainer

    'Der Designer benötigt diese Methode
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WeightEnergyUnitSelectorControl))
        Me.btn_kcalpton = New DevComponents.DotNetBar.ButtonX()
        Me.btn_mjpkg = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_calpg = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.btn_mjptonne = New DevComponents.DotNetBar.ButtonX()
        Me.btn_kcalplb = New DevComponents.DotNetBar.ButtonX()
        Me.btn_jpg = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'btn_kcalpton
        '
        resources.ApplyResources(Me.btn_kcalpton, "btn_kcalpton")
        Me.btn_kcalpton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kcalpton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_kcalpton.Name = "btn_kcalpton"
        Me.btn_kcalpton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_kcalpton.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_mjpkg
        '
        resources.ApplyResources(Me.btn_mjpkg, "btn_mjpkg")
        Me.btn_mjpkg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mjpkg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_mjpkg.Name = "btn_mjpkg"
        Me.btn_mjpkg.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_mjpkg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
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
        'btn_calpg
        '
        resources.ApplyResources(Me.btn_calpg, "btn_calpg")
        Me.btn_calpg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_calpg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_calpg.Name = "btn_calpg"
        Me.btn_calpg.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_calpg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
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
        'btn_mjptonne
        '
        resources.ApplyResources(Me.btn_mjptonne, "btn_mjptonne")
        Me.btn_mjptonne.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mjptonne.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_mjptonne.Name = "btn_mjptonne"
        Me.btn_mjptonne.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_mjptonne.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_kcalplb
        '
        resources.ApplyResources(Me.btn_kcalplb, "btn_kcalplb")
        Me.btn_kcalplb.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kcalplb.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_kcalplb.Name = "btn_kcalplb"
        Me.btn_kcalplb.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_kcalplb.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_jpg
        '
        resources.ApplyResources(Me.btn_jpg, "btn_jpg")
        Me.btn_jpg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_jpg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_jpg.Name = "btn_jpg"
        Me.btn_jpg.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_jpg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'WeightEnergyUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_kcalpton)
        Me.Controls.Add(Me.btn_kcalplb)
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_mjptonne)
        Me.Controls.Add(Me.btn_mjpkg)
        Me.Controls.Add(Me.btn_calpg)
        Me.Controls.Add(Me.btn_jpg)
        Me.Controls.Add(Me.lbl_metric)
        Me.Name = "WeightEnergyUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_kcalpton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_mjpkg As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_calpg As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_mjptonne As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_kcalplb As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_jpg As DevComponents.DotNetBar.ButtonX

End Class
