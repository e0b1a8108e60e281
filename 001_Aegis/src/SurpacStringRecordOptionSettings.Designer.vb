<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SurpacStringRecordOptionSettings
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SurpacStringRecordOptionSettings))
        Me.ButtonsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.StringRecordDescriptionsGrid = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.RemoveDescriptionButton = New DevComponents.DotNetBar.ButtonX()
        Me.AddDescriptionButton = New DevComponents.DotNetBar.ButtonX()
        Me.AddStopeNameKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddRingNameKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddRingNumberKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddHoleNumberKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddHoleDiameterButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.AddPointNumberKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddUniquePointNumberKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddSegmentLengthKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddCumulativeSegmentLengthKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddSegmentAzimuthKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddSegmentDumpKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddReferencelineHorizontalOffsetKeywordButton = New DevComponents.DotNetBar.ButtonItem()
        Me.StartEndPointMarkerButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DelayButton = New DevComponents.DotNetBar.ButtonItem()
        Me.StringNumberTextbox = New DevComponents.Editors.IntegerInput()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.GridCell2 = New DevComponents.DotNetBar.SuperGrid.GridCell()
        Me.GridCell1 = New DevComponents.DotNetBar.SuperGrid.GridCell()
        Me.SuperTabStrip1 = New DevComponents.DotNetBar.SuperTabStrip()
        Me.HoleCollarsTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.HoleToesTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.HolePivotsTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.HolesTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.RingMarkersTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.LaserLinesTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.ReferenceLineTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.CollarCentroidTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.ButtonsPanel.SuspendLayout()
        CType(Me.StringNumberTextbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SuperTabStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ButtonsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ButtonsPanel.Controls.Add(Me.StringRecordDescriptionsGrid)
        Me.ButtonsPanel.Controls.Add(Me.RemoveDescriptionButton)
        Me.ButtonsPanel.Controls.Add(Me.AddDescriptionButton)
        Me.ButtonsPanel.Controls.Add(Me.StringNumberTextbox)
        Me.ButtonsPanel.Controls.Add(Me.LabelX1)
        Me.ButtonsPanel.Controls.Add(Me.OKButton)
        Me.ButtonsPanel.Controls.Add(Me.Cancel_Button)
        Me.ButtonsPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.ButtonsPanel, "ButtonsPanel")
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ButtonsPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ButtonsPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ButtonsPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ButtonsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ButtonsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ButtonsPanel.Style.GradientAngle = 90
        '
        'StringRecordDescriptionsGrid
        '
        Me.StringRecordDescriptionsGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.StringRecordDescriptionsGrid.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.StringRecordDescriptionsGrid, "StringRecordDescriptionsGrid")
        Me.StringRecordDescriptionsGrid.Name = "StringRecordDescriptionsGrid"
        Me.StringRecordDescriptionsGrid.PrimaryGrid.AllowRowDelete = True
        Me.StringRecordDescriptionsGrid.PrimaryGrid.AllowRowInsert = True
        Me.StringRecordDescriptionsGrid.PrimaryGrid.MultiSelect = False
        Me.StringRecordDescriptionsGrid.PrimaryGrid.RowHeaderWidth = 5
        Me.StringRecordDescriptionsGrid.PrimaryGrid.UseAlternateRowStyle = True
        '
        'RemoveDescriptionButton
        '
        Me.RemoveDescriptionButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.RemoveDescriptionButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.RemoveDescriptionButton.Image = Global.Aegis.My.Resources.Resources.cells_row_delete_16x16
        resources.ApplyResources(Me.RemoveDescriptionButton, "RemoveDescriptionButton")
        Me.RemoveDescriptionButton.Name = "RemoveDescriptionButton"
        Me.RemoveDescriptionButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'AddDescriptionButton
        '
        Me.AddDescriptionButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AddDescriptionButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.AddDescriptionButton.Image = Global.Aegis.My.Resources.Resources.cells_row_add_16x16
        resources.ApplyResources(Me.AddDescriptionButton, "AddDescriptionButton")
        Me.AddDescriptionButton.Name = "AddDescriptionButton"
        Me.AddDescriptionButton.SplitButton = True
        Me.AddDescriptionButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.AddDescriptionButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddStopeNameKeywordButton, Me.AddRingNameKeywordButton, Me.AddRingNumberKeywordButton, Me.AddHoleNumberKeywordButton, Me.AddHoleDiameterButtonItem, Me.AddPointNumberKeywordButton, Me.AddUniquePointNumberKeywordButton, Me.AddSegmentLengthKeywordButton, Me.AddCumulativeSegmentLengthKeywordButton, Me.AddSegmentAzimuthKeywordButton, Me.AddSegmentDumpKeywordButton, Me.AddReferencelineHorizontalOffsetKeywordButton, Me.StartEndPointMarkerButton, Me.DelayButton})
        '
        'AddStopeNameKeywordButton
        '
        Me.AddStopeNameKeywordButton.GlobalItem = False
        Me.AddStopeNameKeywordButton.Name = "AddStopeNameKeywordButton"
        resources.ApplyResources(Me.AddStopeNameKeywordButton, "AddStopeNameKeywordButton")
        '
        'AddRingNameKeywordButton
        '
        Me.AddRingNameKeywordButton.GlobalItem = False
        Me.AddRingNameKeywordButton.Name = "AddRingNameKeywordButton"
        resources.ApplyResources(Me.AddRingNameKeywordButton, "AddRingNameKeywordButton")
        '
        'AddRingNumberKeywordButton
        '
        Me.AddRingNumberKeywordButton.GlobalItem = False
        Me.AddRingNumberKeywordButton.Name = "AddRingNumberKeywordButton"
        resources.ApplyResources(Me.AddRingNumberKeywordButton, "AddRingNumberKeywordButton")
        '
        'AddHoleNumberKeywordButton
        '
        Me.AddHoleNumberKeywordButton.GlobalItem = False
        Me.AddHoleNumberKeywordButton.Name = "AddHoleNumberKeywordButton"
        resources.ApplyResources(Me.AddHoleNumberKeywordButton, "AddHoleNumberKeywordButton")
        '
        'AddHoleDiameterButtonItem
        '
        Me.AddHoleDiameterButtonItem.GlobalItem = False
        Me.AddHoleDiameterButtonItem.Name = "AddHoleDiameterButtonItem"
        resources.ApplyResources(Me.AddHoleDiameterButtonItem, "AddHoleDiameterButtonItem")
        '
        'AddPointNumberKeywordButton
        '
        Me.AddPointNumberKeywordButton.GlobalItem = False
        Me.AddPointNumberKeywordButton.Name = "AddPointNumberKeywordButton"
        resources.ApplyResources(Me.AddPointNumberKeywordButton, "AddPointNumberKeywordButton")
        '
        'AddUniquePointNumberKeywordButton
        '
        Me.AddUniquePointNumberKeywordButton.GlobalItem = False
        Me.AddUniquePointNumberKeywordButton.Name = "AddUniquePointNumberKeywordButton"
        resources.ApplyResources(Me.AddUniquePointNumberKeywordButton, "AddUniquePointNumberKeywordButton")
        '
        'AddSegmentLengthKeywordButton
        '
        Me.AddSegmentLengthKeywordButton.GlobalItem = False
        Me.AddSegmentLengthKeywordButton.Name = "AddSegmentLengthKeywordButton"
        resources.ApplyResources(Me.AddSegmentLengthKeywordButton, "AddSegmentLengthKeywordButton")
        '
        'AddCumulativeSegmentLengthKeywordButton
        '
        Me.AddCumulativeSegmentLengthKeywordButton.GlobalItem = False
        Me.AddCumulativeSegmentLengthKeywordButton.Name = "AddCumulativeSegmentLengthKeywordButton"
        resources.ApplyResources(Me.AddCumulativeSegmentLengthKeywordButton, "AddCumulativeSegmentLengthKeywordButton")
        '
        'AddSegmentAzimuthKeywordButton
        '
        Me.AddSegmentAzimuthKeywordButton.GlobalItem = False
        Me.AddSegmentAzimuthKeywordButton.Name = "AddSegmentAzimuthKeywordButton"
        resources.ApplyResources(Me.AddSegmentAzimuthKeywordButton, "AddSegmentAzimuthKeywordButton")
        '
        'AddSegmentDumpKeywordButton
        '
        Me.AddSegmentDumpKeywordButton.GlobalItem = False
        Me.AddSegmentDumpKeywordButton.Name = "AddSegmentDumpKeywordButton"
        resources.ApplyResources(Me.AddSegmentDumpKeywordButton, "AddSegmentDumpKeywordButton")
        '
        'AddReferencelineHorizontalOffsetKeywordButton
        '
        Me.AddReferencelineHorizontalOffsetKeywordButton.GlobalItem = False
        Me.AddReferencelineHorizontalOffsetKeywordButton.Name = "AddReferencelineHorizontalOffsetKeywordButton"
        resources.ApplyResources(Me.AddReferencelineHorizontalOffsetKeywordButton, "AddReferencelineHorizontalOffsetKeywordButton")
        '
        'StartEndPointMarkerButton
        '
        Me.StartEndPointMarkerButton.GlobalItem = False
        Me.StartEndPointMarkerButton.Name = "StartEndPointMarkerButton"
        resources.ApplyResources(Me.StartEndPointMarkerButton, "StartEndPointMarkerButton")
        '
        'DelayButton
        '
        Me.DelayButton.GlobalItem = False
        Me.DelayButton.Name = "DelayButton"
        resources.ApplyResources(Me.DelayButton, "DelayButton")
        '
        'StringNumberTextbox
        '
        Me.StringNumberTextbox.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.StringNumberTextbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StringNumberTextbox.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.StringNumberTextbox, "StringNumberTextbox")
        Me.StringNumberTextbox.MinValue = 1
        Me.StringNumberTextbox.Name = "StringNumberTextbox"
        Me.StringNumberTextbox.ShowUpDown = True
        Me.StringNumberTextbox.Value = 1
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'SuperTabStrip1
        '
        Me.SuperTabStrip1.AutoSelectAttachedControl = False
        Me.SuperTabStrip1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTabStrip1.ContainerControlProcessDialogKey = True
        Me.SuperTabStrip1.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.SuperTabStrip1.ControlBox.MenuBox.Name = ""
        Me.SuperTabStrip1.ControlBox.Name = ""
        Me.SuperTabStrip1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabStrip1.ControlBox.MenuBox, Me.SuperTabStrip1.ControlBox.CloseBox})
        Me.SuperTabStrip1.ControlBox.Visible = False
        resources.ApplyResources(Me.SuperTabStrip1, "SuperTabStrip1")
        Me.SuperTabStrip1.Name = "SuperTabStrip1"
        Me.SuperTabStrip1.ReorderTabsEnabled = False
        Me.SuperTabStrip1.SelectedTabIndex = 0
        Me.SuperTabStrip1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Top
        Me.SuperTabStrip1.TabCloseButtonHot = Nothing
        Me.SuperTabStrip1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.HoleCollarsTab, Me.HoleToesTab, Me.HolePivotsTab, Me.HolesTab, Me.RingMarkersTab, Me.LaserLinesTab, Me.ReferenceLineTab, Me.CollarCentroidTab})
        '
        'HoleCollarsTab
        '
        Me.HoleCollarsTab.GlobalItem = False
        Me.HoleCollarsTab.Name = "HoleCollarsTab"
        resources.ApplyResources(Me.HoleCollarsTab, "HoleCollarsTab")
        '
        'HoleToesTab
        '
        Me.HoleToesTab.GlobalItem = False
        Me.HoleToesTab.Name = "HoleToesTab"
        resources.ApplyResources(Me.HoleToesTab, "HoleToesTab")
        '
        'HolePivotsTab
        '
        Me.HolePivotsTab.GlobalItem = False
        Me.HolePivotsTab.Name = "HolePivotsTab"
        resources.ApplyResources(Me.HolePivotsTab, "HolePivotsTab")
        '
        'HolesTab
        '
        Me.HolesTab.GlobalItem = False
        Me.HolesTab.Name = "HolesTab"
        resources.ApplyResources(Me.HolesTab, "HolesTab")
        '
        'RingMarkersTab
        '
        Me.RingMarkersTab.GlobalItem = False
        Me.RingMarkersTab.Name = "RingMarkersTab"
        resources.ApplyResources(Me.RingMarkersTab, "RingMarkersTab")
        '
        'LaserLinesTab
        '
        Me.LaserLinesTab.GlobalItem = False
        Me.LaserLinesTab.Name = "LaserLinesTab"
        resources.ApplyResources(Me.LaserLinesTab, "LaserLinesTab")
        '
        'ReferenceLineTab
        '
        Me.ReferenceLineTab.GlobalItem = False
        Me.ReferenceLineTab.Name = "ReferenceLineTab"
        resources.ApplyResources(Me.ReferenceLineTab, "ReferenceLineTab")
        '
        'CollarCentroidTab
        '
        Me.CollarCentroidTab.GlobalItem = False
        Me.CollarCentroidTab.Name = "CollarCentroidTab"
        resources.ApplyResources(Me.CollarCentroidTab, "CollarCentroidTab")
        '
        'SurpacStringRecordOptionSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonsPanel)
        Me.Controls.Add(Me.SuperTabStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SurpacStringRecordOptionSettings"
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ButtonsPanel.PerformLayout()
        CType(Me.StringNumberTextbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SuperTabStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonsPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTabStrip1 As DevComponents.DotNetBar.SuperTabStrip
    Friend WithEvents HoleToesTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents HolePivotsTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents HolesTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents RingMarkersTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LaserLinesTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents HoleCollarsTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents RemoveDescriptionButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AddDescriptionButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents StringNumberTextbox As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents StringRecordDescriptionsGrid As DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Friend WithEvents GridCell2 As DevComponents.DotNetBar.SuperGrid.GridCell
    Friend WithEvents GridCell1 As DevComponents.DotNetBar.SuperGrid.GridCell
    Friend WithEvents AddStopeNameKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddRingNameKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddRingNumberKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddHoleNumberKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddPointNumberKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddUniquePointNumberKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddSegmentLengthKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddCumulativeSegmentLengthKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddSegmentAzimuthKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddSegmentDumpKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ReferenceLineTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents AddReferencelineHorizontalOffsetKeywordButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents StartEndPointMarkerButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CollarCentroidTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents AddHoleDiameterButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DelayButton As DevComponents.DotNetBar.ButtonItem
End Class
