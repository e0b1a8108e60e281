<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomVariablesControl
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomVariablesControl))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.MainContextMenuBar = New DevComponents.DotNetBar.ContextMenuBar()
        Me.VariablesGrid = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.AddRowButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteRowButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyAllToClipboardButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyAllToClipboardExcelButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyAllToClipboardCsvButton = New DevComponents.DotNetBar.ButtonItem()
        Me.NotificationLabel1 = New Aegis.NotificationLabel()
        Me.GridCell1 = New DevComponents.DotNetBar.SuperGrid.GridCell()
        Me.GridCell2 = New DevComponents.DotNetBar.SuperGrid.GridCell()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PanelEx5)
        Me.PanelEx1.Controls.Add(Me.NotificationLabel1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PanelEx5
        '
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx5.Controls.Add(Me.MainContextMenuBar)
        Me.PanelEx5.Controls.Add(Me.VariablesGrid)
        Me.PanelEx5.Controls.Add(Me.Bar1)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx5.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        '
        'MainContextMenuBar
        '
        Me.MainContextMenuBar.AntiAlias = True
        resources.ApplyResources(Me.MainContextMenuBar, "MainContextMenuBar")
        Me.MainContextMenuBar.IsMaximized = False
        Me.MainContextMenuBar.Name = "MainContextMenuBar"
        Me.MainContextMenuBar.Stretch = True
        Me.MainContextMenuBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MainContextMenuBar.TabStop = False
        '
        'VariablesGrid
        '
        resources.ApplyResources(Me.VariablesGrid, "VariablesGrid")
        Me.VariablesGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.VariablesGrid.LicenseKey = "YOUR-SUPERGRID-LICENSE-KEY"
        Me.VariablesGrid.Name = "VariablesGrid"
        '
        'VariablesGrid.PrimaryGrid
        '
        Me.VariablesGrid.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddRowButton, Me.DeleteRowButton, Me.CopyAllToClipboardButton})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'AddRowButton
        '
        Me.AddRowButton.Image = My.Resources.Resources.cells_row_add_16x16
        Me.AddRowButton.Name = "AddRowButton"
        resources.ApplyResources(Me.AddRowButton, "AddRowButton")
        '
        'DeleteRowButton
        '
        Me.DeleteRowButton.Enabled = False
        Me.DeleteRowButton.Image = My.Resources.Resources.cells_row_delete_16x16
        Me.DeleteRowButton.Name = "DeleteRowButton"
        resources.ApplyResources(Me.DeleteRowButton, "DeleteRowButton")
        '
        'CopyAllToClipboardButton
        '
        Me.CopyAllToClipboardButton.Image = My.Resources.Resources.clipboard_copy
        Me.CopyAllToClipboardButton.Name = "CopyAllToClipboardButton"
        Me.CopyAllToClipboardButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CopyAllToClipboardExcelButton, Me.CopyAllToClipboardCsvButton})
        resources.ApplyResources(Me.CopyAllToClipboardButton, "CopyAllToClipboardButton")
        '
        'CopyAllToClipboardExcelButton
        '
        Me.CopyAllToClipboardExcelButton.Image = My.Resources.Resources.clipboard_copy_tsv_16x16
        Me.CopyAllToClipboardExcelButton.Name = "CopyAllToClipboardExcelButton"
        resources.ApplyResources(Me.CopyAllToClipboardExcelButton, "CopyAllToClipboardExcelButton")
        '
        'CopyAllToClipboardCsvButton
        '
        Me.CopyAllToClipboardCsvButton.Image = My.Resources.Resources.clipboard_copy_csv_16x16
        Me.CopyAllToClipboardCsvButton.Name = "CopyAllToClipboardCsvButton"
        resources.ApplyResources(Me.CopyAllToClipboardCsvButton, "CopyAllToClipboardCsvButton")
        '
        'NotificationLabel1
        '
        resources.ApplyResources(Me.NotificationLabel1, "NotificationLabel1")
        Me.NotificationLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NotificationLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.NotificationLabel1.Image = Aegis.NotificationLabel.ImageType.Information
        Me.NotificationLabel1.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.NotificationLabel1.ImageTextSpacing = 15
        Me.NotificationLabel1.Name = "NotificationLabel1"
        '
        'CustomVariablesControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "CustomVariablesControl"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx5.ResumeLayout(False)
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents VariablesGrid As DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Friend WithEvents GridCell1 As DevComponents.DotNetBar.SuperGrid.GridCell
    Friend WithEvents GridCell2 As DevComponents.DotNetBar.SuperGrid.GridCell
    Friend WithEvents NotificationLabel1 As Aegis.NotificationLabel
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents AddRowButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteRowButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CopyAllToClipboardButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CopyAllToClipboardExcelButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CopyAllToClipboardCsvButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MainContextMenuBar As DevComponents.DotNetBar.ContextMenuBar
End Class
