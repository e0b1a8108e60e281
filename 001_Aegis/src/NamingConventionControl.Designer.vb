<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NamingConventionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序。
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NamingConventionControl))
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.lbl_pad_digits = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_naming_convention = New CalteNor.EnumerationComboBox()
        Me.ii_pad_digits = New DevComponents.Editors.IntegerInput()
        Me.cb_show_leading_zeros = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ii_increment = New DevComponents.Editors.IntegerInput()
        Me.ii_starting_index = New DevComponents.Editors.IntegerInput()
        Me.cb_reverse_order = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cb_is_numeric = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.tb_suffix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.tb_prefix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel4.SuspendLayout()
        CType(Me.ii_pad_digits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ii_increment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ii_starting_index, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupPanel4
        '
        Me.GroupPanel4.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupPanel4.Controls.Add(Me.lbl_pad_digits)
        Me.GroupPanel4.Controls.Add(Me.LabelX3)
        Me.GroupPanel4.Controls.Add(Me.cbo_naming_convention)
        Me.GroupPanel4.Controls.Add(Me.ii_pad_digits)
        Me.GroupPanel4.Controls.Add(Me.cb_show_leading_zeros)
        Me.GroupPanel4.Controls.Add(Me.ii_increment)
        Me.GroupPanel4.Controls.Add(Me.ii_starting_index)
        Me.GroupPanel4.Controls.Add(Me.cb_reverse_order)
        Me.GroupPanel4.Controls.Add(Me.cb_is_numeric)
        Me.GroupPanel4.Controls.Add(Me.tb_suffix)
        Me.GroupPanel4.Controls.Add(Me.tb_prefix)
        Me.GroupPanel4.Controls.Add(Me.LabelX1)
        Me.GroupPanel4.Controls.Add(Me.LabelX5)
        Me.GroupPanel4.Controls.Add(Me.LabelX2)
        Me.GroupPanel4.Controls.Add(Me.LabelX4)
        Me.GroupPanel4.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.GroupPanel4, "GroupPanel4")
        Me.GroupPanel4.DrawTitleBox = False
        Me.GroupPanel4.Name = "GroupPanel4"
        '
        '
        '
        Me.GroupPanel4.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 1
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'lbl_pad_digits
        '
        Me.lbl_pad_digits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_pad_digits, "lbl_pad_digits")
        Me.lbl_pad_digits.Name = "lbl_pad_digits"
        Me.lbl_pad_digits.WordWrap = True
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'cbo_naming_convention
        '
        Me.cbo_naming_convention.DisplayMember = "Text"
        Me.cbo_naming_convention.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_naming_convention.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_naming_convention.ExcludedEnums = Nothing
        Me.cbo_naming_convention.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_naming_convention, "cbo_naming_convention")
        Me.cbo_naming_convention.Name = "cbo_naming_convention"
        Me.cbo_naming_convention.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ii_pad_digits
        '
        '
        '
        '
        Me.ii_pad_digits.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_pad_digits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ii_pad_digits.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.ii_pad_digits, "ii_pad_digits")
        Me.ii_pad_digits.MaxValue = 10
        Me.ii_pad_digits.MinValue = 2
        Me.ii_pad_digits.Name = "ii_pad_digits"
        Me.ii_pad_digits.ShowUpDown = True
        Me.ii_pad_digits.Value = 2
        '
        'cb_show_leading_zeros
        '
        Me.cb_show_leading_zeros.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_show_leading_zeros, "cb_show_leading_zeros")
        Me.cb_show_leading_zeros.Name = "cb_show_leading_zeros"
        Me.cb_show_leading_zeros.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ii_increment
        '
        '
        '
        '
        Me.ii_increment.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_increment.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ii_increment.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.ii_increment, "ii_increment")
        Me.ii_increment.MinValue = 0
        Me.ii_increment.Name = "ii_increment"
        '
        'ii_starting_index
        '
        '
        '
        '
        Me.ii_starting_index.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_starting_index.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ii_starting_index.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.ii_starting_index, "ii_starting_index")
        Me.ii_starting_index.MinValue = -1000
        Me.ii_starting_index.Name = "ii_starting_index"
        '
        'cb_reverse_order
        '
        Me.cb_reverse_order.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_reverse_order, "cb_reverse_order")
        Me.cb_reverse_order.Name = "cb_reverse_order"
        Me.cb_reverse_order.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cb_is_numeric
        '
        Me.cb_is_numeric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_is_numeric, "cb_is_numeric")
        Me.cb_is_numeric.Name = "cb_is_numeric"
        Me.cb_is_numeric.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'tb_suffix
        '
        '
        '
        '
        Me.tb_suffix.Border.Class = "TextBoxBorder"
        Me.tb_suffix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tb_suffix.DisabledBackColor = System.Drawing.Color.White
        Me.tb_suffix.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.tb_suffix, "tb_suffix")
        Me.tb_suffix.Name = "tb_suffix"
        Me.tb_suffix.PreventEnterBeep = True
        '
        'tb_prefix
        '
        '
        '
        '
        Me.tb_prefix.Border.Class = "TextBoxBorder"
        Me.tb_prefix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tb_prefix.DisabledBackColor = System.Drawing.Color.White
        Me.tb_prefix.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.tb_prefix, "tb_prefix")
        Me.tb_prefix.Name = "tb_prefix"
        Me.tb_prefix.PreventEnterBeep = True
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'NamingConventionControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GroupPanel4)
        resources.ApplyResources(Me, "$this")
        Me.Name = "NamingConventionControl"
        Me.GroupPanel4.ResumeLayout(False)
        CType(Me.ii_pad_digits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ii_increment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ii_starting_index, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_reverse_order As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cb_is_numeric As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents tb_suffix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tb_prefix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ii_increment As DevComponents.Editors.IntegerInput
    Friend WithEvents ii_starting_index As DevComponents.Editors.IntegerInput
    Friend WithEvents ii_pad_digits As DevComponents.Editors.IntegerInput
    Friend WithEvents cb_show_leading_zeros As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbl_pad_digits As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_naming_convention As CalteNor.EnumerationComboBox

End Class
