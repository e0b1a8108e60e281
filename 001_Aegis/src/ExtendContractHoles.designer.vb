<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExtendContractHoles
    Inherits ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExtendContractHoles))
        Me.main_panel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.tbLengthInput = New CalteNor.DoubleUnitInput3()
        Me.WireframeComboTree1 = New Aegis.WireframeComboTree()
        Me.cbo_from = New CalteNor.EnumerationComboBox()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.NotificationLabel = New Aegis.NotificationLabel()
        Me.main_panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'main_panel
        '
        Me.main_panel.CanvasColor = System.Drawing.SystemColors.Control
        Me.main_panel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.main_panel.Controls.Add(Me.LabelX4)
        Me.main_panel.Controls.Add(Me.LabelX3)
        Me.main_panel.Controls.Add(Me.tbLengthInput)
        Me.main_panel.Controls.Add(Me.WireframeComboTree1)
        Me.main_panel.Controls.Add(Me.cbo_from)
        Me.main_panel.Controls.Add(Me.btn_cancel)
        Me.main_panel.Controls.Add(Me.btn_ok)
        Me.main_panel.Controls.Add(Me.NotificationLabel)
        Me.main_panel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.main_panel, "main_panel")
        Me.main_panel.Name = "main_panel"
        Me.main_panel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.main_panel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.main_panel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.main_panel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.main_panel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.main_panel.Style.GradientAngle = 90
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'tbLengthInput
        '
        Me.tbLengthInput.BackColor = System.Drawing.Color.Transparent
        Me.tbLengthInput.isInfinityDisplayed = False
        Me.tbLengthInput.IsInputReadOnly = False
        Me.tbLengthInput.isNaNDisplayed = False
        Me.tbLengthInput.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.tbLengthInput, "tbLengthInput")
        Me.tbLengthInput.Name = "tbLengthInput"
        Me.tbLengthInput.PushButtonImage = Nothing
        Me.tbLengthInput.UnitSelectionEnabled = True
        Me.tbLengthInput.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.DisplayAsEmptyOnly
        '
        'WireframeComboTree1
        '
        Me.WireframeComboTree1.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.WireframeComboTree1.BackgroundStyle.Class = "TextBoxBorder"
        Me.WireframeComboTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WireframeComboTree1.ButtonDropDown.Visible = True
        Me.WireframeComboTree1.DropDownWidth = 350
        Me.WireframeComboTree1.IsDisplayEmptyCategory = True
        Me.WireframeComboTree1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAAAA1C0FF81"
        resources.ApplyResources(Me.WireframeComboTree1, "WireframeComboTree1")
        Me.WireframeComboTree1.Meshes = Nothing
        Me.WireframeComboTree1.Name = "WireframeComboTree1"
        Me.WireframeComboTree1.Polylines = Nothing
        Me.WireframeComboTree1.SelectedMesh = Nothing
        Me.WireframeComboTree1.SelectedPolyline = Nothing
        Me.WireframeComboTree1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cbo_from
        '
        Me.cbo_from.DisplayMember = "Text"
        Me.cbo_from.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_from.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_from.ExcludedEnums = Nothing
        Me.cbo_from.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_from, "cbo_from")
        Me.cbo_from.Name = "cbo_from"
        Me.cbo_from.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'NotificationLabel
        '
        resources.ApplyResources(Me.NotificationLabel, "NotificationLabel")
        Me.NotificationLabel.BackColor = System.Drawing.Color.Transparent
        Me.NotificationLabel.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.NotificationLabel.Image = Aegis.NotificationLabel.ImageType.Information
        Me.NotificationLabel.ImageSizing = Aegis.NotificationLabel.ImageSize.Medium
        Me.NotificationLabel.ImageTextSpacing = 20
        Me.NotificationLabel.Name = "NotificationLabel"
        '
        'ExtendContractHoles
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.main_panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExtendContractHoles"
        Me.main_panel.ResumeLayout(False)
        Me.main_panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents main_panel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents tbLengthInput As CalteNor.DoubleUnitInput3
    Friend WithEvents WireframeComboTree1 As Aegis.WireframeComboTree
    Friend WithEvents cbo_from As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NotificationLabel As NotificationLabel
End Class
