<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitSelectionBaseControl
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
        Me.unitLabel = New DevComponents.DotNetBar.LabelX
        Me.DropDownTextbox = New DevComponents.DotNetBar.Controls.TextBoxDropDown
        Me.SuspendLayout()
        '
        'unitLabel
        '
        Me.unitLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.unitLabel.BackColor = System.Drawing.Color.Transparent
        Me.unitLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.unitLabel.Location = New System.Drawing.Point(0, 0)
        Me.unitLabel.Name = "unitLabel"
        Me.unitLabel.Size = New System.Drawing.Size(37, 20)
        Me.unitLabel.TabIndex = 8
        Me.unitLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DropDownTextbox
        '
        Me.DropDownTextbox.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DropDownTextbox.BackColor = System.Drawing.SystemColors.Control
        Me.DropDownTextbox.BackgroundStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DropDownTextbox.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DropDownTextbox.BackgroundStyle.BorderColor = System.Drawing.Color.Transparent
        Me.DropDownTextbox.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DropDownTextbox.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DropDownTextbox.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DropDownTextbox.BackgroundStyle.Class = ""
        Me.DropDownTextbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DropDownTextbox.ButtonDropDown.Visible = True
        Me.DropDownTextbox.Location = New System.Drawing.Point(43, 1)
        Me.DropDownTextbox.Name = "DropDownTextbox"
        Me.DropDownTextbox.Size = New System.Drawing.Size(17, 19)
        Me.DropDownTextbox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.DropDownTextbox.TabIndex = 9
        Me.DropDownTextbox.Text = ""
        '
        'UnitSelectionComboboxBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.DropDownTextbox)
        Me.Controls.Add(Me.unitLabel)
        Me.Name = "UnitSelectionComboboxBase"
        Me.Size = New System.Drawing.Size(59, 20)
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents unitLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents DropDownTextbox As DevComponents.DotNetBar.Controls.TextBoxDropDown

End Class
