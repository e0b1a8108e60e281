<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StopeItemAdjacentRingSettingsSection
    Inherits AdjacentRingSettingsSection

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmbAdjacentRingName As CalteNor.EnumerationComboBox
    Friend WithEvents lblHoles As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkShowHoles As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lblHoleLabels As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkShowHoleLabel As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lblHoleLabelStyle As DevComponents.DotNetBar.LabelX
    Friend WithEvents tsHoleLabelStyle As CalteNor.CustomTextStylePickerButton
    Friend WithEvents chkShowAdjacentRingName As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowReferenceLine As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkUseReferenceStyle As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lspReferenceStyle As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblAdjacentRingHole As DevComponents.DotNetBar.LabelX
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StopeItemAdjacentRingSettingsSection))
        Dim TextStyle1 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle
        Dim LineStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.cmbAdjacentRingName = New CalteNor.EnumerationComboBox
        Me.lblHoles = New DevComponents.DotNetBar.LabelX
        Me.chkShowHoles = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.lblHoleLabels = New DevComponents.DotNetBar.LabelX
        Me.chkShowHoleLabel = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.lblHoleLabelStyle = New DevComponents.DotNetBar.LabelX
        Me.tsHoleLabelStyle = New CalteNor.CustomTextStylePickerButton
        Me.chkShowAdjacentRingName = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.chkShowReferenceLine = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseReferenceStyle = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.lspReferenceStyle = New CalteNor.CustomLineStylePickerButton
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.lblAdjacentRingHole = New DevComponents.DotNetBar.LabelX
        Me.SuperTabControlPanel1.SuspendLayout()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHoleRingLineStyle
        '
        Me.lblHoleRingLineStyle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblHoleRingLineStyle, "lblHoleRingLineStyle")
        '
        'SuperTabControlPanel1
        '
        Me.SuperTabControlPanel1.Controls.Add(Me.tsHoleLabelStyle)
        Me.SuperTabControlPanel1.Controls.Add(Me.cmbAdjacentRingName)
        Me.SuperTabControlPanel1.Controls.Add(Me.lblAdjacentRingHole)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkUseReferenceStyle)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkShowReferenceLine)
        Me.SuperTabControlPanel1.Controls.Add(Me.lspReferenceStyle)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX7)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkShowAdjacentRingName)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel1.Controls.Add(Me.lblHoleLabelStyle)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkShowHoleLabel)
        Me.SuperTabControlPanel1.Controls.Add(Me.lblHoleLabels)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkShowHoles)
        Me.SuperTabControlPanel1.Controls.Add(Me.lblHoles)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.lblHoleRingLineStyle, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX6, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.lblHoles, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.chkShowHoles, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.lblHoleLabels, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.chkShowHoleLabel, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.lblHoleLabelStyle, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX4, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.chkShowAdjacentRingName, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX5, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX7, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.lspReferenceStyle, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.chkShowReferenceLine, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.chkUseReferenceStyle, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX2, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.lblAdjacentRingHole, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.cmbAdjacentRingName, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.tsHoleLabelStyle, 0)
        '
        'tabs
        '
        '
        '
        '
        Me.tabs.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.SetChildIndex(Me.SuperTabControlPanel1, 0)
        '
        'tree
        '
        '
        '
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'cmbAdjacentRingName
        '
        Me.cmbAdjacentRingName.DisplayMember = "Text"
        Me.cmbAdjacentRingName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAdjacentRingName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAdjacentRingName.ExcludedEnums = Nothing
        Me.cmbAdjacentRingName.FormattingEnabled = True
        resources.ApplyResources(Me.cmbAdjacentRingName, "cmbAdjacentRingName")
        Me.cmbAdjacentRingName.Name = "cmbAdjacentRingName"
        Me.cmbAdjacentRingName.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lblHoles
        '
        '
        '
        '
        Me.lblHoles.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblHoles, "lblHoles")
        Me.lblHoles.Name = "lblHoles"
        '
        'chkShowHoles
        '
        '
        '
        '
        Me.chkShowHoles.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkShowHoles, "chkShowHoles")
        Me.chkShowHoles.Name = "chkShowHoles"
        Me.chkShowHoles.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lblHoleLabels
        '
        '
        '
        '
        Me.lblHoleLabels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblHoleLabels, "lblHoleLabels")
        Me.lblHoleLabels.Name = "lblHoleLabels"
        '
        'chkShowHoleLabel
        '
        '
        '
        '
        Me.chkShowHoleLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkShowHoleLabel, "chkShowHoleLabel")
        Me.chkShowHoleLabel.Name = "chkShowHoleLabel"
        Me.chkShowHoleLabel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lblHoleLabelStyle
        '
        resources.ApplyResources(Me.lblHoleLabelStyle, "lblHoleLabelStyle")
        '
        '
        '
        Me.lblHoleLabelStyle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblHoleLabelStyle.Name = "lblHoleLabelStyle"
        '
        'tsHoleLabelStyle
        '
        Me.tsHoleLabelStyle.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.tsHoleLabelStyle.AutoExpandOnClick = True
        Me.tsHoleLabelStyle.ColorIndicatorPadding = 4
        Me.tsHoleLabelStyle.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.tsHoleLabelStyle.Image = CType(resources.GetObject("tsHoleLabelStyle.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.tsHoleLabelStyle, "tsHoleLabelStyle")
        Me.tsHoleLabelStyle.Name = "tsHoleLabelStyle"
        TextStyle1.FontSize = 12.0!
        TextStyle1.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle1.TextColor = System.Drawing.Color.Black
        TextStyle1.TextFont = New System.Drawing.Font("Arial", 12.0!)
        Me.tsHoleLabelStyle.SelectedTextStyle = TextStyle1
        Me.tsHoleLabelStyle.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chkShowAdjacentRingName
        '
        '
        '
        '
        Me.chkShowAdjacentRingName.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkShowAdjacentRingName, "chkShowAdjacentRingName")
        Me.chkShowAdjacentRingName.Name = "chkShowAdjacentRingName"
        Me.chkShowAdjacentRingName.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        '
        'chkShowReferenceLine
        '
        '
        '
        '
        Me.chkShowReferenceLine.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkShowReferenceLine, "chkShowReferenceLine")
        Me.chkShowReferenceLine.Name = "chkShowReferenceLine"
        Me.chkShowReferenceLine.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chkUseReferenceStyle
        '
        '
        '
        '
        Me.chkUseReferenceStyle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkUseReferenceStyle, "chkUseReferenceStyle")
        Me.chkUseReferenceStyle.Name = "chkUseReferenceStyle"
        Me.chkUseReferenceStyle.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lspReferenceStyle
        '
        Me.lspReferenceStyle.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.lspReferenceStyle.AllowNoColor = False
        Me.lspReferenceStyle.AutoExpandOnClick = True
        Me.lspReferenceStyle.ColorIndicatorPadding = 4
        Me.lspReferenceStyle.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.lspReferenceStyle.Image = CType(resources.GetObject("lspReferenceStyle.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.lspReferenceStyle, "lspReferenceStyle")
        Me.lspReferenceStyle.Name = "lspReferenceStyle"
        Me.lspReferenceStyle.NoColorText = "none"
        Me.lspReferenceStyle.SelectedColor = System.Drawing.Color.Blue
        Me.lspReferenceStyle.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Color = System.Drawing.Color.Blue
        LineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Thickness = 2.0!
        Me.lspReferenceStyle.SelectedLineStyle = LineStyle1
        Me.lspReferenceStyle.SelectedLineThickness = 2.0!
        Me.lspReferenceStyle.ShowColorOptions = True
        Me.lspReferenceStyle.ShowLineStyleOptions = True
        Me.lspReferenceStyle.ShowLineWidthOptions = True
        Me.lspReferenceStyle.ShowTransparencyOptions = True
        Me.lspReferenceStyle.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'lblAdjacentRingHole
        '
        '
        '
        '
        Me.lblAdjacentRingHole.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblAdjacentRingHole, "lblAdjacentRingHole")
        Me.lblAdjacentRingHole.Name = "lblAdjacentRingHole"
        '
        'StopeItemAdjacentRingSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "StopeItemAdjacentRingSettingsSection"
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.SuperTabControlPanel1.PerformLayout()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
