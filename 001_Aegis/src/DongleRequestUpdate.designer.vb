<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DongleRequestUpdate
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DongleRequestUpdate))
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.DistributorTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.UsernameTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.EmailTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CompanyTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CountryTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PhoneNumberTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel1.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.LabelX9)
        Me.GroupPanel1.Controls.Add(Me.DistributorTextbox)
        Me.GroupPanel1.Controls.Add(Me.LabelX6)
        Me.GroupPanel1.Controls.Add(Me.LabelX5)
        Me.GroupPanel1.Controls.Add(Me.LabelX4)
        Me.GroupPanel1.Controls.Add(Me.LabelX3)
        Me.GroupPanel1.Controls.Add(Me.LabelX2)
        Me.GroupPanel1.Controls.Add(Me.UsernameTextbox)
        Me.GroupPanel1.Controls.Add(Me.LabelX1)
        Me.GroupPanel1.Controls.Add(Me.EmailTextbox)
        Me.GroupPanel1.Controls.Add(Me.CompanyTextbox)
        Me.GroupPanel1.Controls.Add(Me.CountryTextbox)
        Me.GroupPanel1.Controls.Add(Me.PhoneNumberTextbox)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        '
        '
        '
        Me.GroupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        '
        'DistributorTextbox
        '
        resources.ApplyResources(Me.DistributorTextbox, "DistributorTextbox")
        '
        '
        '
        Me.DistributorTextbox.Border.Class = "TextBoxBorder"
        Me.DistributorTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DistributorTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("DistributorTextbox.ButtonCustom.DisplayPosition"), Integer)
        Me.DistributorTextbox.ButtonCustom.Image = CType(resources.GetObject("DistributorTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.DistributorTextbox.ButtonCustom.Text = resources.GetString("DistributorTextbox.ButtonCustom.Text")
        Me.DistributorTextbox.ButtonCustom.Tooltip = resources.GetString("DistributorTextbox.ButtonCustom.Tooltip")
        Me.DistributorTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DistributorTextbox.ButtonCustom2.DisplayPosition"), Integer)
        Me.DistributorTextbox.ButtonCustom2.Image = CType(resources.GetObject("DistributorTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DistributorTextbox.ButtonCustom2.Text = resources.GetString("DistributorTextbox.ButtonCustom2.Text")
        Me.DistributorTextbox.ButtonCustom2.Tooltip = resources.GetString("DistributorTextbox.ButtonCustom2.Tooltip")
        Me.DistributorTextbox.Name = "DistributorTextbox"
        Me.DistributorTextbox.PreventEnterBeep = True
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
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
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
        'UsernameTextbox
        '
        resources.ApplyResources(Me.UsernameTextbox, "UsernameTextbox")
        '
        '
        '
        Me.UsernameTextbox.Border.Class = "TextBoxBorder"
        Me.UsernameTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UsernameTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("UsernameTextbox.ButtonCustom.DisplayPosition"), Integer)
        Me.UsernameTextbox.ButtonCustom.Image = CType(resources.GetObject("UsernameTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.UsernameTextbox.ButtonCustom.Text = resources.GetString("UsernameTextbox.ButtonCustom.Text")
        Me.UsernameTextbox.ButtonCustom.Tooltip = resources.GetString("UsernameTextbox.ButtonCustom.Tooltip")
        Me.UsernameTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("UsernameTextbox.ButtonCustom2.DisplayPosition"), Integer)
        Me.UsernameTextbox.ButtonCustom2.Image = CType(resources.GetObject("UsernameTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.UsernameTextbox.ButtonCustom2.Text = resources.GetString("UsernameTextbox.ButtonCustom2.Text")
        Me.UsernameTextbox.ButtonCustom2.Tooltip = resources.GetString("UsernameTextbox.ButtonCustom2.Tooltip")
        Me.UsernameTextbox.Name = "UsernameTextbox"
        Me.UsernameTextbox.PreventEnterBeep = True
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'EmailTextbox
        '
        resources.ApplyResources(Me.EmailTextbox, "EmailTextbox")
        '
        '
        '
        Me.EmailTextbox.Border.Class = "TextBoxBorder"
        Me.EmailTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.EmailTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("EmailTextbox.ButtonCustom.DisplayPosition"), Integer)
        Me.EmailTextbox.ButtonCustom.Image = CType(resources.GetObject("EmailTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.EmailTextbox.ButtonCustom.Text = resources.GetString("EmailTextbox.ButtonCustom.Text")
        Me.EmailTextbox.ButtonCustom.Tooltip = resources.GetString("EmailTextbox.ButtonCustom.Tooltip")
        Me.EmailTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("EmailTextbox.ButtonCustom2.DisplayPosition"), Integer)
        Me.EmailTextbox.ButtonCustom2.Image = CType(resources.GetObject("EmailTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.EmailTextbox.ButtonCustom2.Text = resources.GetString("EmailTextbox.ButtonCustom2.Text")
        Me.EmailTextbox.ButtonCustom2.Tooltip = resources.GetString("EmailTextbox.ButtonCustom2.Tooltip")
        Me.EmailTextbox.Name = "EmailTextbox"
        Me.EmailTextbox.PreventEnterBeep = True
        '
        'CompanyTextbox
        '
        resources.ApplyResources(Me.CompanyTextbox, "CompanyTextbox")
        '
        '
        '
        Me.CompanyTextbox.Border.Class = "TextBoxBorder"
        Me.CompanyTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CompanyTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("CompanyTextbox.ButtonCustom.DisplayPosition"), Integer)
        Me.CompanyTextbox.ButtonCustom.Image = CType(resources.GetObject("CompanyTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.CompanyTextbox.ButtonCustom.Text = resources.GetString("CompanyTextbox.ButtonCustom.Text")
        Me.CompanyTextbox.ButtonCustom.Tooltip = resources.GetString("CompanyTextbox.ButtonCustom.Tooltip")
        Me.CompanyTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("CompanyTextbox.ButtonCustom2.DisplayPosition"), Integer)
        Me.CompanyTextbox.ButtonCustom2.Image = CType(resources.GetObject("CompanyTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.CompanyTextbox.ButtonCustom2.Text = resources.GetString("CompanyTextbox.ButtonCustom2.Text")
        Me.CompanyTextbox.ButtonCustom2.Tooltip = resources.GetString("CompanyTextbox.ButtonCustom2.Tooltip")
        Me.CompanyTextbox.Name = "CompanyTextbox"
        Me.CompanyTextbox.PreventEnterBeep = True
        '
        'CountryTextbox
        '
        resources.ApplyResources(Me.CountryTextbox, "CountryTextbox")
        '
        '
        '
        Me.CountryTextbox.Border.Class = "TextBoxBorder"
        Me.CountryTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CountryTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("CountryTextbox.ButtonCustom.DisplayPosition"), Integer)
        Me.CountryTextbox.ButtonCustom.Image = CType(resources.GetObject("CountryTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.CountryTextbox.ButtonCustom.Text = resources.GetString("CountryTextbox.ButtonCustom.Text")
        Me.CountryTextbox.ButtonCustom.Tooltip = resources.GetString("CountryTextbox.ButtonCustom.Tooltip")
        Me.CountryTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("CountryTextbox.ButtonCustom2.DisplayPosition"), Integer)
        Me.CountryTextbox.ButtonCustom2.Image = CType(resources.GetObject("CountryTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.CountryTextbox.ButtonCustom2.Text = resources.GetString("CountryTextbox.ButtonCustom2.Text")
        Me.CountryTextbox.ButtonCustom2.Tooltip = resources.GetString("CountryTextbox.ButtonCustom2.Tooltip")
        Me.CountryTextbox.Name = "CountryTextbox"
        Me.CountryTextbox.PreventEnterBeep = True
        '
        'PhoneNumberTextbox
        '
        resources.ApplyResources(Me.PhoneNumberTextbox, "PhoneNumberTextbox")
        '
        '
        '
        Me.PhoneNumberTextbox.Border.Class = "TextBoxBorder"
        Me.PhoneNumberTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PhoneNumberTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("PhoneNumberTextbox.ButtonCustom.DisplayPosition"), Integer)
        Me.PhoneNumberTextbox.ButtonCustom.Image = CType(resources.GetObject("PhoneNumberTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.PhoneNumberTextbox.ButtonCustom.Text = resources.GetString("PhoneNumberTextbox.ButtonCustom.Text")
        Me.PhoneNumberTextbox.ButtonCustom.Tooltip = resources.GetString("PhoneNumberTextbox.ButtonCustom.Tooltip")
        Me.PhoneNumberTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("PhoneNumberTextbox.ButtonCustom2.DisplayPosition"), Integer)
        Me.PhoneNumberTextbox.ButtonCustom2.Image = CType(resources.GetObject("PhoneNumberTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.PhoneNumberTextbox.ButtonCustom2.Text = resources.GetString("PhoneNumberTextbox.ButtonCustom2.Text")
        Me.PhoneNumberTextbox.ButtonCustom2.Tooltip = resources.GetString("PhoneNumberTextbox.ButtonCustom2.Tooltip")
        Me.PhoneNumberTextbox.Name = "PhoneNumberTextbox"
        Me.PhoneNumberTextbox.PreventEnterBeep = True
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.OKButton)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DongleRequestUpdate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DongleRequestUpdate"
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DistributorTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents UsernameTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents EmailTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CompanyTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CountryTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PhoneNumberTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
End Class
