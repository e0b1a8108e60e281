<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportLaserLines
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
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportLaserLines))
        Me.Line1 = New DevComponents.DotNetBar.Controls.Line()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.dui_DumpRingPivotDistance = New CalteNor.DoubleUnitInput3()
        Me.chkbox_UseDumpCorrectionFactor = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_LaserOffsetVertical = New CalteNor.DoubleUnitInput3()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.dui_LaserOffsetHorizontal = New CalteNor.DoubleUnitInput3()
        Me.BrowseButton = New DevComponents.DotNetBar.ButtonX()
        Me.FilenameLabel = New DevComponents.DotNetBar.LabelX()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.chkbx_project_to_lowest_elevation = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Line2 = New DevComponents.DotNetBar.Controls.Line()
        Me.TextBoxXFilename = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Line1
        '
        resources.ApplyResources(Me.Line1, "Line1")
        Me.Line1.BackColor = System.Drawing.Color.Transparent
        Me.Line1.Name = "Line1"
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'dui_DumpRingPivotDistance
        '
        Me.dui_DumpRingPivotDistance.BackColor = System.Drawing.Color.Transparent
        Me.dui_DumpRingPivotDistance.isInfinityDisplayed = False
        Me.dui_DumpRingPivotDistance.IsInputReadOnly = False
        Me.dui_DumpRingPivotDistance.isNaNDisplayed = False
        Me.dui_DumpRingPivotDistance.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_DumpRingPivotDistance, "dui_DumpRingPivotDistance")
        Me.dui_DumpRingPivotDistance.MinBaseValue = 0.0R
        Me.dui_DumpRingPivotDistance.Name = "dui_DumpRingPivotDistance"
        Me.dui_DumpRingPivotDistance.DisplayedDigits = 3
        Me.dui_DumpRingPivotDistance.PushButtonEnabled = True
        Me.dui_DumpRingPivotDistance.PushButtonImage = Nothing
        Me.dui_DumpRingPivotDistance.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NegativeInfinity
        '
        'chkbox_UseDumpCorrectionFactor
        '
        Me.chkbox_UseDumpCorrectionFactor.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.chkbox_UseDumpCorrectionFactor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkbox_UseDumpCorrectionFactor, "chkbox_UseDumpCorrectionFactor")
        Me.chkbox_UseDumpCorrectionFactor.Name = "chkbox_UseDumpCorrectionFactor"
        Me.chkbox_UseDumpCorrectionFactor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'dui_LaserOffsetVertical
        '
        Me.dui_LaserOffsetVertical.BackColor = System.Drawing.Color.Transparent
        Me.dui_LaserOffsetVertical.isInfinityDisplayed = False
        Me.dui_LaserOffsetVertical.IsInputReadOnly = False
        Me.dui_LaserOffsetVertical.isNaNDisplayed = False
        Me.dui_LaserOffsetVertical.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_LaserOffsetVertical, "dui_LaserOffsetVertical")
        Me.dui_LaserOffsetVertical.Name = "dui_LaserOffsetVertical"
        Me.dui_LaserOffsetVertical.DisplayedDigits = 3
        Me.dui_LaserOffsetVertical.PushButtonEnabled = True
        Me.dui_LaserOffsetVertical.PushButtonImage = Nothing
        Me.dui_LaserOffsetVertical.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NegativeInfinity
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'dui_LaserOffsetHorizontal
        '
        Me.dui_LaserOffsetHorizontal.BackColor = System.Drawing.Color.Transparent
        Me.dui_LaserOffsetHorizontal.isInfinityDisplayed = False
        Me.dui_LaserOffsetHorizontal.IsInputReadOnly = False
        Me.dui_LaserOffsetHorizontal.isNaNDisplayed = False
        Me.dui_LaserOffsetHorizontal.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_LaserOffsetHorizontal, "dui_LaserOffsetHorizontal")
        Me.dui_LaserOffsetHorizontal.Name = "dui_LaserOffsetHorizontal"
        Me.dui_LaserOffsetHorizontal.DisplayedDigits = 3
        Me.dui_LaserOffsetHorizontal.PushButtonEnabled = True
        Me.dui_LaserOffsetHorizontal.PushButtonImage = Nothing
        Me.dui_LaserOffsetHorizontal.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NegativeInfinity
        '
        'BrowseButton
        '
        Me.BrowseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.BrowseButton, "BrowseButton")
        Me.BrowseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'FilenameLabel
        '
        Me.FilenameLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.FilenameLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.FilenameLabel, "FilenameLabel")
        Me.FilenameLabel.Name = "FilenameLabel"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.chkbx_project_to_lowest_elevation)
        Me.PanelEx1.Controls.Add(Me.dui_DumpRingPivotDistance)
        Me.PanelEx1.Controls.Add(Me.FilenameLabel)
        Me.PanelEx1.Controls.Add(Me.Line2)
        Me.PanelEx1.Controls.Add(Me.TextBoxXFilename)
        Me.PanelEx1.Controls.Add(Me.Line1)
        Me.PanelEx1.Controls.Add(Me.chkbox_UseDumpCorrectionFactor)
        Me.PanelEx1.Controls.Add(Me.OKButton)
        Me.PanelEx1.Controls.Add(Me.dui_LaserOffsetVertical)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.dui_LaserOffsetHorizontal)
        Me.PanelEx1.Controls.Add(Me.BrowseButton)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'chkbx_project_to_lowest_elevation
        '
        Me.chkbx_project_to_lowest_elevation.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.chkbx_project_to_lowest_elevation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkbx_project_to_lowest_elevation.Checked = True
        Me.chkbx_project_to_lowest_elevation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbx_project_to_lowest_elevation.CheckValue = "Y"
        resources.ApplyResources(Me.chkbx_project_to_lowest_elevation, "chkbx_project_to_lowest_elevation")
        Me.chkbx_project_to_lowest_elevation.Name = "chkbx_project_to_lowest_elevation"
        Me.chkbx_project_to_lowest_elevation.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Line2
        '
        resources.ApplyResources(Me.Line2, "Line2")
        Me.Line2.BackColor = System.Drawing.Color.Transparent
        Me.Line2.Name = "Line2"
        '
        'TextBoxXFilename
        '
        '
        '
        '
        Me.TextBoxXFilename.Border.Class = "TextBoxBorder"
        Me.TextBoxXFilename.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.TextBoxXFilename, "TextBoxXFilename")
        Me.TextBoxXFilename.Name = "TextBoxXFilename"
        Me.TextBoxXFilename.PreventEnterBeep = True
        '
        'ExportLaserLines
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportLaserLines"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents BrowseButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents FilenameLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_LaserOffsetHorizontal As CalteNor.DoubleUnitInput3
    Private WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_LaserOffsetVertical As CalteNor.DoubleUnitInput3
    Private WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_DumpRingPivotDistance As CalteNor.DoubleUnitInput3
    Friend WithEvents chkbox_UseDumpCorrectionFactor As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Line1 As DevComponents.DotNetBar.Controls.Line
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TextBoxXFilename As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Line2 As DevComponents.DotNetBar.Controls.Line
    Friend WithEvents chkbx_project_to_lowest_elevation As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
