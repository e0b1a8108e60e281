<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CostModelEditControl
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CostModelEditControl))
            Me.ExpandablePanel1 = New DevComponents.DotNetBar.ExpandablePanel()
            Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
            Me.lbl_date_updated = New DevComponents.DotNetBar.LabelX()
            Me.lbl_date_created = New DevComponents.DotNetBar.LabelX()
            Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
            Me.txt_currency = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
            Me.txt_comments = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.CostModelSupergrid1 = New Aegis.CostModelSupergrid()
            Me.ExpandablePanel1.SuspendLayout()
            Me.PanelEx1.SuspendLayout()
            Me.SuspendLayout()
            '
            'ExpandablePanel1
            '
            resources.ApplyResources(Me.ExpandablePanel1, "ExpandablePanel1")
            Me.ExpandablePanel1.AnimationTime = 0
            Me.ExpandablePanel1.CanvasColor = System.Drawing.SystemColors.Control
            Me.ExpandablePanel1.CollapseDirection = DevComponents.DotNetBar.eCollapseDirection.BottomToTop
            Me.ExpandablePanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            Me.ExpandablePanel1.Controls.Add(Me.PanelEx1)
            Me.ExpandablePanel1.DisabledBackColor = System.Drawing.Color.Empty
            Me.ExpandablePanel1.HideControlsWhenCollapsed = True
            Me.ExpandablePanel1.Name = "ExpandablePanel1"
            Me.ExpandablePanel1.Style.Alignment = System.Drawing.StringAlignment.Center
            Me.ExpandablePanel1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
            Me.ExpandablePanel1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            Me.ExpandablePanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
            Me.ExpandablePanel1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
            Me.ExpandablePanel1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
            Me.ExpandablePanel1.Style.GradientAngle = 90
            Me.ExpandablePanel1.TitleStyle.Alignment = System.Drawing.StringAlignment.Center
            Me.ExpandablePanel1.TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
            Me.ExpandablePanel1.TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            Me.ExpandablePanel1.TitleStyle.Border = DevComponents.DotNetBar.eBorderType.RaisedInner
            Me.ExpandablePanel1.TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.ExpandablePanel1.TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.ExpandablePanel1.TitleStyle.GradientAngle = 90
            '
            'PanelEx1
            '
            resources.ApplyResources(Me.PanelEx1, "PanelEx1")
            Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            Me.PanelEx1.Controls.Add(Me.lbl_date_updated)
            Me.PanelEx1.Controls.Add(Me.lbl_date_created)
            Me.PanelEx1.Controls.Add(Me.LabelX3)
            Me.PanelEx1.Controls.Add(Me.LabelX2)
            Me.PanelEx1.Controls.Add(Me.txt_currency)
            Me.PanelEx1.Controls.Add(Me.LabelX4)
            Me.PanelEx1.Controls.Add(Me.LabelX1)
            Me.PanelEx1.Controls.Add(Me.txt_comments)
            Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
            Me.PanelEx1.Name = "PanelEx1"
            Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
            Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
            Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.PanelEx1.Style.GradientAngle = 90
            '
            'lbl_date_updated
            '
            resources.ApplyResources(Me.lbl_date_updated, "lbl_date_updated")
            '
            '
            '
            Me.lbl_date_updated.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.lbl_date_updated.Name = "lbl_date_updated"
            '
            'lbl_date_created
            '
            resources.ApplyResources(Me.lbl_date_created, "lbl_date_created")
            '
            '
            '
            Me.lbl_date_created.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.lbl_date_created.Name = "lbl_date_created"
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
            'txt_currency
            '
            resources.ApplyResources(Me.txt_currency, "txt_currency")
            '
            '
            '
            Me.txt_currency.Border.Class = "TextBoxBorder"
            Me.txt_currency.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.txt_currency.ButtonCustom.DisplayPosition = CType(resources.GetObject("txt_currency.ButtonCustom.DisplayPosition"), Integer)
            Me.txt_currency.ButtonCustom.Image = CType(resources.GetObject("txt_currency.ButtonCustom.Image"), System.Drawing.Image)
            Me.txt_currency.ButtonCustom.Text = resources.GetString("txt_currency.ButtonCustom.Text")
            Me.txt_currency.ButtonCustom.Tooltip = resources.GetString("txt_currency.ButtonCustom.Tooltip")
            Me.txt_currency.ButtonCustom2.DisplayPosition = CType(resources.GetObject("txt_currency.ButtonCustom2.DisplayPosition"), Integer)
            Me.txt_currency.ButtonCustom2.Image = CType(resources.GetObject("txt_currency.ButtonCustom2.Image"), System.Drawing.Image)
            Me.txt_currency.ButtonCustom2.Text = resources.GetString("txt_currency.ButtonCustom2.Text")
            Me.txt_currency.ButtonCustom2.Tooltip = resources.GetString("txt_currency.ButtonCustom2.Tooltip")
            Me.txt_currency.Name = "txt_currency"
            Me.txt_currency.PreventEnterBeep = True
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
            'LabelX1
            '
            resources.ApplyResources(Me.LabelX1, "LabelX1")
            '
            '
            '
            Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX1.Name = "LabelX1"
            '
            'txt_comments
            '
            resources.ApplyResources(Me.txt_comments, "txt_comments")
            '
            '
            '
            Me.txt_comments.Border.Class = "TextBoxBorder"
            Me.txt_comments.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.txt_comments.ButtonCustom.DisplayPosition = CType(resources.GetObject("txt_comments.ButtonCustom.DisplayPosition"), Integer)
            Me.txt_comments.ButtonCustom.Image = CType(resources.GetObject("txt_comments.ButtonCustom.Image"), System.Drawing.Image)
            Me.txt_comments.ButtonCustom.Text = resources.GetString("txt_comments.ButtonCustom.Text")
            Me.txt_comments.ButtonCustom.Tooltip = resources.GetString("txt_comments.ButtonCustom.Tooltip")
            Me.txt_comments.ButtonCustom2.DisplayPosition = CType(resources.GetObject("txt_comments.ButtonCustom2.DisplayPosition"), Integer)
            Me.txt_comments.ButtonCustom2.Image = CType(resources.GetObject("txt_comments.ButtonCustom2.Image"), System.Drawing.Image)
            Me.txt_comments.ButtonCustom2.Text = resources.GetString("txt_comments.ButtonCustom2.Text")
            Me.txt_comments.ButtonCustom2.Tooltip = resources.GetString("txt_comments.ButtonCustom2.Tooltip")
            Me.txt_comments.Name = "txt_comments"
            Me.txt_comments.PreventEnterBeep = True
            '
            'CostModelSupergrid1
            '
            resources.ApplyResources(Me.CostModelSupergrid1, "CostModelSupergrid1")
            Me.CostModelSupergrid1.Name = "CostModelSupergrid1"
            '
            'CostModelEditControl
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.CostModelSupergrid1)
            Me.Controls.Add(Me.ExpandablePanel1)
            Me.Name = "CostModelEditControl"
            Me.ExpandablePanel1.ResumeLayout(False)
            Me.PanelEx1.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents ExpandablePanel1 As DevComponents.DotNetBar.ExpandablePanel
        Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
        Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
        Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
        Friend WithEvents txt_comments As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CostModelSupergrid1 As Aegis.CostModelSupergrid
        Friend WithEvents txt_currency As DevComponents.DotNetBar.Controls.TextBoxX
        Friend WithEvents lbl_date_updated As DevComponents.DotNetBar.LabelX
        Friend WithEvents lbl_date_created As DevComponents.DotNetBar.LabelX
        Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
        Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX

    End Class
