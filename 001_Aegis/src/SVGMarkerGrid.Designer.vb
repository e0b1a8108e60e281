<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SVGMarkerGrid
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SVGMarkerGrid))
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_addRow = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_removeRow = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_add_explosives = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperGridControl1 = New CalteNor.AwesomeSupergrid()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_addRow, Me.btn_removeRow, Me.btn_add_explosives})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.Bar1.TabStop = False
        '
        'btn_addRow
        '
        Me.btn_addRow.Image = My.Resources.cells_row_add_16x16
        Me.btn_addRow.Name = "btn_addRow"
        resources.ApplyResources(Me.btn_addRow, "btn_addRow")
        '
        'btn_removeRow
        '
        Me.btn_removeRow.Enabled = False
        Me.btn_removeRow.Image = My.Resources.cells_row_delete_16x16
        Me.btn_removeRow.Name = "btn_removeRow"
        resources.ApplyResources(Me.btn_removeRow, "btn_removeRow")
        '
        'btn_add_explosives
        '
        Me.btn_add_explosives.Image = My.Resources.explosive_add_16x16
        Me.btn_add_explosives.Name = "btn_add_explosives"
        resources.ApplyResources(Me.btn_add_explosives, "btn_add_explosives")
        '
        'SuperGridControl1
        '
        Me.SuperGridControl1.DisplayedDigits = 2
        Me.SuperGridControl1.DisplayTrailingZeros = True
        resources.ApplyResources(Me.SuperGridControl1, "SuperGridControl1")
        Me.SuperGridControl1.isProjectMetric = True
        Me.SuperGridControl1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SuperGridControl1.Name = "SuperGridControl1"
        Me.SuperGridControl1.PrimaryGrid.NullString = resources.GetString("SuperGridControl1.Grid.NullString")
        Me.SuperGridControl1.TabSelection = DevComponents.DotNetBar.SuperGrid.TabSelection.Controls
        Me.SuperGridControl1.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        '
        'SVGMarkerGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SuperGridControl1)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "SVGMarkerGrid"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SuperGridControl1 As CalteNor.AwesomeSupergrid
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_addRow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_removeRow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_add_explosives As DevComponents.DotNetBar.ButtonItem
End Class
