<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeUnitSelectorControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimeUnitSelectorControl))
        Me.btn_sec = New DevComponents.DotNetBar.ButtonX()
        Me.btn_ms = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btn_sec
        '
        resources.ApplyResources(Me.btn_sec, "btn_sec")
        Me.btn_sec.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_sec.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_sec.Name = "btn_sec"
        Me.btn_sec.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_sec.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_ms
        '
        resources.ApplyResources(Me.btn_ms, "btn_ms")
        Me.btn_ms.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ms.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ms.Name = "btn_ms"
        Me.btn_ms.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btn_ms.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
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
        'TimeUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_sec)
        Me.Controls.Add(Me.btn_ms)
        Me.Name = "TimeUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_sec As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ms As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX

End Class
