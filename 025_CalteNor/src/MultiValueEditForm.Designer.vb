<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiValueEditForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MultiValueEditForm))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.MultiValueEditGrid = New CalteNor.AwesomeSupergrid()
        Me.btn_entry_down = New DevComponents.DotNetBar.ButtonX()
        Me.btn_entry_up = New DevComponents.DotNetBar.ButtonX()
        Me.btn_remove_entry = New DevComponents.DotNetBar.ButtonX()
        Me.btn_new_entry = New DevComponents.DotNetBar.ButtonX()
        Me.btnOk = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.MultiValueEditGrid)
        Me.PanelEx1.Controls.Add(Me.btn_entry_down)
        Me.PanelEx1.Controls.Add(Me.btn_entry_up)
        Me.PanelEx1.Controls.Add(Me.btn_remove_entry)
        Me.PanelEx1.Controls.Add(Me.btn_new_entry)
        Me.PanelEx1.Controls.Add(Me.btnOk)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'MultiValueEditGrid
        '
        resources.ApplyResources(Me.MultiValueEditGrid, "MultiValueEditGrid")
        Me.MultiValueEditGrid.DisplayedDigits = 2
        Me.MultiValueEditGrid.DisplayTrailingZeros = True
        Me.MultiValueEditGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.MultiValueEditGrid.isProjectMetric = True
        Me.MultiValueEditGrid.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1A"
        Me.MultiValueEditGrid.Name = "MultiValueEditGrid"
        Me.MultiValueEditGrid.PrimaryGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.None
        Me.MultiValueEditGrid.PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None
        Me.MultiValueEditGrid.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.MultiValueEditGrid.PrimaryGrid.ShowRowHeaders = False
        Me.MultiValueEditGrid.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        '
        'btn_entry_down
        '
        Me.btn_entry_down.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_entry_down, "btn_entry_down")
        Me.btn_entry_down.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_entry_down.Name = "btn_entry_down"
        Me.btn_entry_down.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btn_entry_up
        '
        Me.btn_entry_up.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_entry_up, "btn_entry_up")
        Me.btn_entry_up.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_entry_up.Name = "btn_entry_up"
        Me.btn_entry_up.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btn_remove_entry
        '
        Me.btn_remove_entry.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_remove_entry, "btn_remove_entry")
        Me.btn_remove_entry.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_remove_entry.Name = "btn_remove_entry"
        Me.btn_remove_entry.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btn_new_entry
        '
        Me.btn_new_entry.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_new_entry, "btn_new_entry")
        Me.btn_new_entry.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_new_entry.Name = "btn_new_entry"
        Me.btn_new_entry.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btnOk
        '
        Me.btnOk.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'MultiValueEditForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MultiValueEditForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents MultiValueEditGrid As CalteNor.AwesomeSupergrid
    Friend WithEvents btn_entry_down As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_entry_up As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_remove_entry As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_new_entry As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOk As DevComponents.DotNetBar.ButtonX
End Class
