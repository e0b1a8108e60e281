<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PercentUnitSelectorControl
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PercentUnitSelectorControl))
        Me.btn_r = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_p = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'btn_r
        '
        resources.ApplyResources(Me.btn_r, "btn_r")
        Me.btn_r.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_r.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_r.Name = "btn_r"
        Me.btn_r.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_r.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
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
        'btn_p
        '
        resources.ApplyResources(Me.btn_p, "btn_p")
        Me.btn_p.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_p.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_p.Name = "btn_p"
        Me.btn_p.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_p.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'PercentUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_r)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_p)
        Me.Name = "PercentUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_r As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_p As DevComponents.DotNetBar.ButtonX

End Class
