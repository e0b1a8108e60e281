<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsGrid))
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_addRow = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_removeRow = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperGridControl1 = New CalteNor.AwesomeSupergrid()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_addRow, Me.btn_removeRow})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.Bar1.TabStop = False
        '
        'btn_addRow
        '
        Me.btn_addRow.Image = Global.Aegis.My.Resources.Resources.cells_row_add_16x16
        Me.btn_addRow.Name = "btn_addRow"
        resources.ApplyResources(Me.btn_addRow, "btn_addRow")
        '
        'btn_removeRow
        '
        Me.btn_removeRow.Image = Global.Aegis.My.Resources.Resources.cells_row_delete_16x16
        Me.btn_removeRow.Name = "btn_removeRow"
        resources.ApplyResources(Me.btn_removeRow, "btn_removeRow")
        '
        'SuperGridControl1
        '
        Me.SuperGridControl1.DisplayedDigits = 2
        Me.SuperGridControl1.DisplayTrailingZeros = True
        resources.ApplyResources(Me.SuperGridControl1, "SuperGridControl1")
        Me.SuperGridControl1.isProjectMetric = True
        '
        '
        '
        Me.SuperGridControl1.LicenseKey = "YOUR-LICENSE-KEY"
        Me.SuperGridControl1.Name = "SuperGridControl1"
        Me.SuperGridControl1.PrimaryGrid.NullString = resources.GetString("SuperGridControl1.PrimaryGrid.NullString")
        Me.SuperGridControl1.TabSelection = CType(2, DevComponents.DotNetBar.SuperGrid.TabSelection)
        Me.SuperGridControl1.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        '
        'SettingsGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SuperGridControl1)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "SettingsGrid"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SuperGridControl1 As CalteNor.AwesomeSupergrid
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_addRow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_removeRow As DevComponents.DotNetBar.ButtonItem

End Class
