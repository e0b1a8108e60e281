<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnotatedPointOptionsEditorPanel
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnotatedPointOptionsEditorPanel))
        Me.cb_display = New CalteNor.EnumerationComboBox()
        Me.lbl_header = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.panel_pe = New Aegis.Controls.AnnotatedPointStyle.AnnotatedPointEditorPanel()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cb_display
        '
        resources.ApplyResources(Me.cb_display, "cb_display")
        Me.cb_display.DisplayMember = "Text"
        Me.cb_display.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cb_display.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_display.ExcludedEnums = Nothing
        Me.cb_display.FormattingEnabled = True
        Me.cb_display.Name = "cb_display"
        Me.cb_display.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'lbl_header
        '
        resources.ApplyResources(Me.lbl_header, "lbl_header")
        '
        '
        '
        Me.lbl_header.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_header.Name = "lbl_header"
        Me.lbl_header.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'PanelControl2
        '
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.LabelX1)
        Me.PanelControl2.Controls.Add(Me.LabelX6)
        Me.PanelControl2.Controls.Add(Me.lbl_header)
        Me.PanelControl2.Controls.Add(Me.cb_display)
        Me.PanelControl2.Name = "PanelControl2"
        '
        'panel_pe
        '
        resources.ApplyResources(Me.panel_pe, "panel_pe")
        Me.panel_pe.Name = "panel_pe"
        '
        'AnnotatedPointOptionsEditorPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_pe)
        Me.Controls.Add(Me.PanelControl2)
        Me.Name = "AnnotatedPointOptionsEditorPanel"
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cb_display As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_header As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panel_pe As Aegis.Controls.AnnotatedPointStyle.AnnotatedPointEditorPanel
End Class
