Namespace Controls.PolylineStyle
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolylineOptionsEditorPanel
    Inherits System.Windows.Forms.UserControl

    'Control overrides dispose to clean up the component list.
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PolylineOptionsEditorPanel))
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.cb_display = New CalteNor.EnumerationComboBox()
        Me.panel_pe = New PolylineEditorPanel()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControl2
        '
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.LabelX1)
        Me.PanelControl2.Controls.Add(Me.LabelX6)
        Me.PanelControl2.Controls.Add(Me.LabelX4)
        Me.PanelControl2.Controls.Add(Me.cb_display)
        Me.PanelControl2.Name = "PanelControl2"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cb_display
        '
        resources.ApplyResources(Me.cb_display, "cb_display")
        Me.cb_display.DisplayMember = "Key"
        Me.cb_display.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cb_display.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_display.ExcludedEnums = Nothing
        Me.cb_display.FormattingEnabled = True
        Me.cb_display.Name = "cb_display"
        Me.cb_display.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'panel_pe
        '
        resources.ApplyResources(Me.panel_pe, "panel_pe")
        Me.panel_pe.Name = "panel_pe"
        '
        'PolylineOptionsEditorPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_pe)
        Me.Controls.Add(Me.PanelControl2)
        Me.Name = "PolylineOptionsEditorPanel"
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cb_display As CalteNor.EnumerationComboBox
    Friend WithEvents panel_pe As PolylineEditorPanel
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
End Namespace
