<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AngleConventionUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AngleConventionUnitSelectorControl))
        Me.btn_rad = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_deg = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        'btn_rad
        Me.btn_rad.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_rad, "btn_rad")
        Me.btn_rad.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.btn_rad.Name = "btn_rad"
        Me.btn_rad.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_rad.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        'lbl_metric
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.Window
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        'btn_deg
        Me.btn_deg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_deg, "btn_deg")
        Me.btn_deg.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.btn_deg.Name = "btn_deg"
        Me.btn_deg.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_deg.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        'AngleConventionUnitSelectorControl
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_rad)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_deg)
        Me.Name = "AngleConventionUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_rad As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_deg As DevComponents.DotNetBar.ButtonX

End Class
