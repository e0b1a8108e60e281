<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportWireframes
    Inherits Aegis.ChildFormSuperClass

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportWireframes))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.wireframesGrid = New Stroma.Grid.GridControl()
        Me.abortButton = New System.Windows.Forms.Button()
        Me.okButton = New System.Windows.Forms.Button()
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.AddFolderButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddFileButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RemoveFileButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.GroupBox1.SuspendLayout()
        Me.GradientPanel1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.wireframesGrid)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'wireframesGrid
        '
        Me.wireframesGrid.AllowEdit = True
        Me.wireframesGrid.AllowMultipleSelection = True
        resources.ApplyResources(Me.wireframesGrid, "wireframesGrid")
        Me.wireframesGrid.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
        Me.wireframesGrid.DataSource = Nothing
        Me.wireframesGrid.DefaultRowHeight = 0
        Me.wireframesGrid.DisplayBaseUnits = False
        Me.wireframesGrid.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.None
        Me.wireframesGrid.GridTitle = Nothing
        Me.wireframesGrid.HScrollOffset = 0
        Me.wireframesGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.wireframesGrid.Name = "wireframesGrid"
        Me.wireframesGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.wireframesGrid.ShowCheckBoxes = False
        Me.wireframesGrid.ShowColumnHeaders = True
        Me.wireframesGrid.ShowRowHeaders = False
        Me.wireframesGrid.VScrollOffset = 0
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abortButton.Name = "abortButton"
        Me.abortButton.UseVisualStyleBackColor = True
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.Name = "okButton"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Controls.Add(Me.Bar1)
        Me.GradientPanel1.Controls.Add(Me.abortButton)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddFolderButton, Me.AddFileButton, Me.RemoveFileButton})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'AddFolderButton
        '
        Me.AddFolderButton.Image = My.Resources.Resources.folder_add_32x32
        Me.AddFolderButton.Name = "AddFolderButton"
        resources.ApplyResources(Me.AddFolderButton, "AddFolderButton")
        '
        'AddFileButton
        '
        Me.AddFileButton.BeginGroup = True
        Me.AddFileButton.Image = My.Resources.Resources.document_add_32x32
        Me.AddFileButton.Name = "AddFileButton"
        resources.ApplyResources(Me.AddFileButton, "AddFileButton")
        '
        'RemoveFileButton
        '
        Me.RemoveFileButton.BeginGroup = True
        Me.RemoveFileButton.Image = My.Resources.Resources.delete_32x32
        Me.RemoveFileButton.Name = "RemoveFileButton"
        resources.ApplyResources(Me.RemoveFileButton, "RemoveFileButton")
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'ImportWireframes
        '
        Me.AcceptButton = Me.okButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abortButton
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportWireframes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GradientPanel1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents abortButton As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents wireframesGrid As Stroma.Grid.GridControl
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents AddFolderButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddFileButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RemoveFileButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

End Class
