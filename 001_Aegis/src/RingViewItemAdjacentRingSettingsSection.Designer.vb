Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.UI.Tree
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RingViewItemAdjacentRingSettingsSection
	Inherits AdjacentRingSettingsSection

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingViewItemAdjacentRingSettingsSection))
        Dim TextStyle2 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Me.tsHoleLabelStyle = New CalteNor.CustomTextStylePickerButton()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.chkShowHoleLabel = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.inpRingTolerance = New CalteNor.DoubleUnitInput3()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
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
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel1.Controls.Add(Me.inpRingTolerance)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkShowHoleLabel)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX9)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.lblHoleRingLineStyle, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX9, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX8, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.chkShowHoleLabel, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX6, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.inpRingTolerance, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.LabelX2, 0)
        Me.SuperTabControlPanel1.Controls.SetChildIndex(Me.tsHoleLabelStyle, 0)
        '
        'tabs
        '
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.SetChildIndex(Me.SuperTabControlPanel1, 0)
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = ""
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        TextStyle2.FontSize = 12.0!
        TextStyle2.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle2.TextColor = System.Drawing.Color.Black
        TextStyle2.TextFont = New System.Drawing.Font("Arial", 12.0!)
        Me.tsHoleLabelStyle.SelectedTextStyle = TextStyle2
        Me.tsHoleLabelStyle.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX9
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        '
        'LabelX8
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        '
        'chkShowHoleLabel
        '
        Me.chkShowHoleLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkShowHoleLabel, "chkShowHoleLabel")
        Me.chkShowHoleLabel.Name = "chkShowHoleLabel"
        Me.chkShowHoleLabel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'inpRingTolerance
        '
        Me.inpRingTolerance.BackColor = System.Drawing.Color.Transparent
        Me.inpRingTolerance.isInfinityDisplayed = False
        Me.inpRingTolerance.IsInputReadOnly = False
        Me.inpRingTolerance.isNaNDisplayed = False
        Me.inpRingTolerance.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.inpRingTolerance, "inpRingTolerance")
        Me.inpRingTolerance.MinBaseValue = 0R
        Me.inpRingTolerance.Name = "inpRingTolerance"
        Me.inpRingTolerance.NumberOfSignificantDigits = 0
        Me.inpRingTolerance.PushButtonImage = CType(resources.GetObject("inpRingTolerance.PushButtonImage"), System.Drawing.Image)
        Me.inpRingTolerance.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Cancel
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'RingViewItemAdjacentRingSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "RingViewItemAdjacentRingSettingsSection"
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.SuperTabControlPanel1.PerformLayout()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkShowHoleLabel As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tsHoleLabelStyle As CalteNor.CustomTextStylePickerButton
    Friend WithEvents inpRingTolerance As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX

End Class
