<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeHoleDrillingParameters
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeHoleDrillingParameters))
		Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
		Dim DoubleMinMaxComparer6 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
		Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
		Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
		Me.CmbHoleDiameter = New DevComponents.DotNetBar.Controls.ComboBoxEx()
		Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
		Me.UnitTxtMaxHoleLength = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
		Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
		Me.UnitTxt_CoreConactOffset = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
		Me.Chk_ExtendToBreakthrough = New DevComponents.DotNetBar.Controls.CheckBoxX()
		Me.Chk_IgnoreContacts = New DevComponents.DotNetBar.Controls.CheckBoxX()
		Me.Lbl_OffsetToContact = New DevComponents.DotNetBar.LabelX()
		Me.abortButton = New DevComponents.DotNetBar.ButtonX()
		Me.okButton = New DevComponents.DotNetBar.ButtonX()
		Me.PanelEx1.SuspendLayout()
		Me.GroupPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanelEx1
		'
		resources.ApplyResources(Me.PanelEx1, "PanelEx1")
		Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
		Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		Me.PanelEx1.Controls.Add(Me.GroupPanel1)
		Me.PanelEx1.Controls.Add(Me.abortButton)
		Me.PanelEx1.Controls.Add(Me.okButton)
		Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
		Me.PanelEx1.Name = "PanelEx1"
		Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
		Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
		Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
		Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
		Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
		Me.PanelEx1.Style.GradientAngle = 90
		'
		'GroupPanel1
		'
		resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
		Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
		Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		Me.GroupPanel1.Controls.Add(Me.CmbHoleDiameter)
		Me.GroupPanel1.Controls.Add(Me.LabelX2)
		Me.GroupPanel1.Controls.Add(Me.UnitTxtMaxHoleLength)
		Me.GroupPanel1.Controls.Add(Me.LabelX1)
		Me.GroupPanel1.Controls.Add(Me.UnitTxt_CoreConactOffset)
		Me.GroupPanel1.Controls.Add(Me.Chk_ExtendToBreakthrough)
		Me.GroupPanel1.Controls.Add(Me.Chk_IgnoreContacts)
		Me.GroupPanel1.Controls.Add(Me.Lbl_OffsetToContact)
		Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
		Me.GroupPanel1.DrawTitleBox = False
		Me.GroupPanel1.Name = "GroupPanel1"
		'
		'
		'
		Me.GroupPanel1.Style.BackColor = System.Drawing.Color.Transparent
		Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.Transparent
		Me.GroupPanel1.Style.BackColorGradientAngle = 90
		Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.[Single]
		Me.GroupPanel1.Style.BorderBottomWidth = 1
		Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
		Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.[Single]
		Me.GroupPanel1.Style.BorderLeftWidth = 1
		Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.[Single]
		Me.GroupPanel1.Style.BorderRightWidth = 1
		Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.[Single]
		Me.GroupPanel1.Style.BorderTopWidth = 1
		Me.GroupPanel1.Style.CornerDiameter = 4
		Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
		Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
		Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
		Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
		'
		'CmbHoleDiameter
		'
		resources.ApplyResources(Me.CmbHoleDiameter, "CmbHoleDiameter")
		Me.CmbHoleDiameter.DisplayMember = "Text"
		Me.CmbHoleDiameter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.CmbHoleDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CmbHoleDiameter.FormattingEnabled = True
		Me.CmbHoleDiameter.Name = "CmbHoleDiameter"
		Me.CmbHoleDiameter.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		'
		'LabelX2
		'
		resources.ApplyResources(Me.LabelX2, "LabelX2")
		'
		'
		'
		Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.LabelX2.Name = "LabelX2"
		Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		'
		'UnitTxtMaxHoleLength
		'
		resources.ApplyResources(Me.UnitTxtMaxHoleLength, "UnitTxtMaxHoleLength")
		Me.UnitTxtMaxHoleLength.DefaultUnit = "mm"
		Me.UnitTxtMaxHoleLength.DisplayBaseUnits = True
		Me.UnitTxtMaxHoleLength.IsEditable = True
		DoubleMinMaxComparer5.MaximumValue = 100.0R
		DoubleMinMaxComparer5.MinimumValue = -100.0R
		Me.UnitTxtMaxHoleLength.MinMaxCompare = DoubleMinMaxComparer5
		Me.UnitTxtMaxHoleLength.Name = "UnitTxtMaxHoleLength"
		Me.UnitTxtMaxHoleLength.NumericTextBoxWidth = 55
		Me.UnitTxtMaxHoleLength.RoundingProvider = Nothing
		Me.UnitTxtMaxHoleLength.TextboxBackColor = System.Drawing.SystemColors.Window
		Me.UnitTxtMaxHoleLength.TextboxEnabled = True
		Me.UnitTxtMaxHoleLength.Units = Nothing
		Me.UnitTxtMaxHoleLength.Value = 0R
		'
		'LabelX1
		'
		resources.ApplyResources(Me.LabelX1, "LabelX1")
		'
		'
		'
		Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.LabelX1.Name = "LabelX1"
		Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		'
		'UnitTxt_CoreConactOffset
		'
		resources.ApplyResources(Me.UnitTxt_CoreConactOffset, "UnitTxt_CoreConactOffset")
		Me.UnitTxt_CoreConactOffset.DefaultUnit = "mm"
		Me.UnitTxt_CoreConactOffset.DisplayBaseUnits = True
		Me.UnitTxt_CoreConactOffset.IsEditable = True
		DoubleMinMaxComparer6.MaximumValue = 100.0R
		DoubleMinMaxComparer6.MinimumValue = -100.0R
		Me.UnitTxt_CoreConactOffset.MinMaxCompare = DoubleMinMaxComparer6
		Me.UnitTxt_CoreConactOffset.Name = "UnitTxt_CoreConactOffset"
		Me.UnitTxt_CoreConactOffset.NumericTextBoxWidth = 55
		Me.UnitTxt_CoreConactOffset.RoundingProvider = Nothing
		Me.UnitTxt_CoreConactOffset.TextboxBackColor = System.Drawing.SystemColors.Window
		Me.UnitTxt_CoreConactOffset.TextboxEnabled = True
		Me.UnitTxt_CoreConactOffset.Units = Nothing
		Me.UnitTxt_CoreConactOffset.Value = 0R
		'
		'Chk_ExtendToBreakthrough
		'
		resources.ApplyResources(Me.Chk_ExtendToBreakthrough, "Chk_ExtendToBreakthrough")
		'
		'
		'
		Me.Chk_ExtendToBreakthrough.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.Chk_ExtendToBreakthrough.FocusCuesEnabled = False
		Me.Chk_ExtendToBreakthrough.Name = "Chk_ExtendToBreakthrough"
		Me.Chk_ExtendToBreakthrough.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		'
		'Chk_IgnoreContacts
		'
		resources.ApplyResources(Me.Chk_IgnoreContacts, "Chk_IgnoreContacts")
		'
		'
		'
		Me.Chk_IgnoreContacts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.Chk_IgnoreContacts.FocusCuesEnabled = False
		Me.Chk_IgnoreContacts.Name = "Chk_IgnoreContacts"
		Me.Chk_IgnoreContacts.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		'
		'Lbl_OffsetToContact
		'
		resources.ApplyResources(Me.Lbl_OffsetToContact, "Lbl_OffsetToContact")
		'
		'
		'
		Me.Lbl_OffsetToContact.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.Lbl_OffsetToContact.Name = "Lbl_OffsetToContact"
		Me.Lbl_OffsetToContact.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		'
		'abortButton
		'
		resources.ApplyResources(Me.abortButton, "abortButton")
		Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
		Me.abortButton.Name = "abortButton"
		Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		'
		'okButton
		'
		resources.ApplyResources(Me.okButton, "okButton")
		Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
		Me.okButton.Name = "okButton"
		Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
		'
		'ChangeHoleDrillingParameters
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.PanelEx1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.HelpButton = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = ""
		Me.PanelEx1.ResumeLayout(False)
		Me.GroupPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
	Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
	Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX

	Friend WithEvents Lbl_OffsetToContact As DevComponents.DotNetBar.LabelX
	Friend WithEvents Chk_ExtendToBreakthrough As DevComponents.DotNetBar.Controls.CheckBoxX
	Friend WithEvents Chk_IgnoreContacts As DevComponents.DotNetBar.Controls.CheckBoxX
	Friend WithEvents UnitTxt_CoreConactOffset As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
	Friend WithEvents CmbHoleDiameter As DevComponents.DotNetBar.Controls.ComboBoxEx
	Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
	Friend WithEvents UnitTxtMaxHoleLength As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
	Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
