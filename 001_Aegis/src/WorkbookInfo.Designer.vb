<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkbookInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbookInfo))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_mail_support = New DevComponents.DotNetBar.ButtonX()
        Me.btn_copy_file_path = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_file_location = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.btn_mail_workbook = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_last_modified_on_date = New DevComponents.DotNetBar.LabelX()
        Me.lbl_created_on_date = New DevComponents.DotNetBar.LabelX()
        Me.lbl_created_by_name = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.RichTextBoxEx1 = New CalteNor.EnhancedRichTextbox()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.btn_mail_support)
        Me.PanelEx1.Controls.Add(Me.btn_copy_file_path)
        Me.PanelEx1.Controls.Add(Me.lbl_file_location)
        Me.PanelEx1.Controls.Add(Me.LabelX6)
        Me.PanelEx1.Controls.Add(Me.btn_mail_workbook)
        Me.PanelEx1.Controls.Add(Me.lbl_last_modified_on_date)
        Me.PanelEx1.Controls.Add(Me.lbl_created_on_date)
        Me.PanelEx1.Controls.Add(Me.lbl_created_by_name)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.RichTextBoxEx1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_mail_support
        '
        resources.ApplyResources(Me.btn_mail_support, "btn_mail_support")
        Me.btn_mail_support.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mail_support.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_mail_support.Image = Global.Aegis.My.Resources.Resources.mail_24x24
        Me.btn_mail_support.Name = "btn_mail_support"
        Me.btn_mail_support.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_mail_support, CType(resources.GetObject("btn_mail_support.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_copy_file_path
        '
        resources.ApplyResources(Me.btn_copy_file_path, "btn_copy_file_path")
        Me.btn_copy_file_path.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_copy_file_path.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_copy_file_path.Image = Global.Aegis.My.Resources.Resources.clipboard_copy_link_24x24
        Me.btn_copy_file_path.Name = "btn_copy_file_path"
        Me.btn_copy_file_path.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_copy_file_path, CType(resources.GetObject("btn_copy_file_path.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_file_location
        '
        resources.ApplyResources(Me.lbl_file_location, "lbl_file_location")
        Me.lbl_file_location.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_file_location.Name = "lbl_file_location"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_file_location, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lbl_file_location.SuperTooltip"), resources.GetString("lbl_file_location.SuperTooltip2"), resources.GetString("lbl_file_location.SuperTooltip1"), resources.GetObject("lbl_file_location.SuperTooltip3"), resources.GetObject("lbl_file_location.SuperTooltip4"), CType(resources.GetObject("lbl_file_location.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX6, CType(resources.GetObject("LabelX6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_mail_workbook
        '
        resources.ApplyResources(Me.btn_mail_workbook, "btn_mail_workbook")
        Me.btn_mail_workbook.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mail_workbook.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_mail_workbook.Image = Global.Aegis.My.Resources.Resources.mail_24x24
        Me.btn_mail_workbook.Name = "btn_mail_workbook"
        Me.btn_mail_workbook.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_mail_workbook, CType(resources.GetObject("btn_mail_workbook.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_last_modified_on_date
        '
        resources.ApplyResources(Me.lbl_last_modified_on_date, "lbl_last_modified_on_date")
        Me.lbl_last_modified_on_date.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_last_modified_on_date.Name = "lbl_last_modified_on_date"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_last_modified_on_date, CType(resources.GetObject("lbl_last_modified_on_date.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_created_on_date
        '
        resources.ApplyResources(Me.lbl_created_on_date, "lbl_created_on_date")
        Me.lbl_created_on_date.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_created_on_date.Name = "lbl_created_on_date"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_created_on_date, CType(resources.GetObject("lbl_created_on_date.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_created_by_name
        '
        resources.ApplyResources(Me.lbl_created_by_name, "lbl_created_by_name")
        Me.lbl_created_by_name.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_created_by_name.Name = "lbl_created_by_name"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_created_by_name, CType(resources.GetObject("lbl_created_by_name.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX3, CType(resources.GetObject("LabelX3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("LabelX1.SuperTooltip"), resources.GetString("LabelX1.SuperTooltip1"), resources.GetString("LabelX1.SuperTooltip2"), resources.GetObject("LabelX1.SuperTooltip3"), resources.GetObject("LabelX1.SuperTooltip4"), CType(resources.GetObject("LabelX1.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RichTextBoxEx1
        '
        resources.ApplyResources(Me.RichTextBoxEx1, "RichTextBoxEx1")
        Me.RichTextBoxEx1.BackgroundStyle.Class = "RichTextBoxEditApprovalThree"
        Me.RichTextBoxEx1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RichTextBoxEx1.Name = "RichTextBoxEx1"
        Me.RichTextBoxEx1.RichText = "{\rtf1\ansi\ANSICPG1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fcharset0 Trebuchet" &
    " MS;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs20\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.RichTextBoxEx1.Rtf = "{\rtf1\ansi\ANSICPG1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fcharset0 Trebuchet" &
    " MS;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs20\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.SuperTooltip1.SetSuperTooltip(Me.RichTextBoxEx1, CType(resources.GetObject("RichTextBoxEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'WorkbookInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "WorkbookInfo"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RichTextBoxEx1 As CalteNor.EnhancedRichTextbox
    Friend WithEvents btn_mail_workbook As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_last_modified_on_date As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_created_on_date As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_created_by_name As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_file_location As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents btn_copy_file_path As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_mail_support As DevComponents.DotNetBar.ButtonX

End Class
