<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DensityUnitSelectorControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DensityUnitSelectorControl))
        Me.btn_tft3 = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.btn_lbsft3 = New DevComponents.DotNetBar.ButtonX()
        Me.btn_kgcm = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_gcc = New DevComponents.DotNetBar.ButtonX()
        Me.btn_tm3 = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_other = New DevComponents.DotNetBar.LabelX()
        Me.btn_sg = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'btn_tft3
        '
        Me.btn_tft3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_tft3, "btn_tft3")
        Me.btn_tft3.ColorTable = DevComponents.DotNetBar.eButtonColor.BlackWithAlpha
        Me.btn_tft3.Name = "btn_tft3"
        Me.btn_tft3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_tft3.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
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
        Me.btn_lbsft3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_lbsft3, "btn_lbsft3")
        Me.btn_lbsft3.ColorTable = DevComponents.DotNetBar.eButtonColor.BlackWithAlpha
        Me.btn_lbsft3.Name = "btn_lbsft3"
        Me.btn_lbsft3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_lbsft3.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_kgcm
        '
        Me.btn_kgcm.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_kgcm, "btn_kgcm")
        Me.btn_kgcm.ColorTable = DevComponents.DotNetBar.eButtonColor.BlackWithAlpha
        Me.btn_kgcm.Name = "btn_kgcm"
        Me.btn_kgcm.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_kgcm.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        '
        'btn_gcc
        '
        Me.btn_gcc.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_gcc, "btn_gcc")
        Me.btn_gcc.ColorTable = DevComponents.DotNetBar.eButtonColor.BlackWithAlpha
        Me.btn_gcc.Name = "btn_gcc"
        Me.btn_gcc.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_gcc.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_tm3
        '
        Me.btn_tm3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_tm3, "btn_tm3")
        Me.btn_tm3.ColorTable = DevComponents.DotNetBar.eButtonColor.BlackWithAlpha
        Me.btn_tm3.Name = "btn_tm3"
        Me.btn_tm3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_tm3.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_other
        '
        resources.ApplyResources(Me.lbl_other, "lbl_other")
        Me.lbl_other.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.lbl_other.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_other.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_other.FontBold = True
        Me.lbl_other.Name = "lbl_other"
        Me.lbl_other.PaddingBottom = 5
        Me.lbl_other.PaddingLeft = 5
        Me.lbl_other.PaddingRight = 5
        Me.lbl_other.PaddingTop = 5
        '
        'btn_sg
        '
        Me.btn_sg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_sg, "btn_sg")
        Me.btn_sg.ColorTable = DevComponents.DotNetBar.eButtonColor.BlackWithAlpha
        Me.btn_sg.Name = "btn_sg"
        Me.btn_sg.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_sg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'DensityUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_sg)
        Me.Controls.Add(Me.lbl_other)
        Me.Controls.Add(Me.btn_tm3)
        Me.Controls.Add(Me.btn_tft3)
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_lbsft3)
        Me.Controls.Add(Me.btn_kgcm)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_gcc)
        Me.Name = "DensityUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_tft3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_lbsft3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_kgcm As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_gcc As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_tm3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_other As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_sg As DevComponents.DotNetBar.ButtonX

End Class
