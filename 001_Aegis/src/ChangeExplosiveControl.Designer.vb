<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeExplosiveControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeExplosiveControl))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OldExplosiveSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.lastHoleRadioButton = New System.Windows.Forms.RadioButton()
        Me.firstHoleRadioButton = New System.Windows.Forms.RadioButton()
        Me.explosiveToReplaceTypeRadioButton = New System.Windows.Forms.RadioButton()
        Me.allChargesRadioButton = New System.Windows.Forms.RadioButton()
        Me.explosiveSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.OldExplosiveSandComboControl)
        Me.GroupBox1.Controls.Add(Me.lastHoleRadioButton)
        Me.GroupBox1.Controls.Add(Me.firstHoleRadioButton)
        Me.GroupBox1.Controls.Add(Me.explosiveToReplaceTypeRadioButton)
        Me.GroupBox1.Controls.Add(Me.allChargesRadioButton)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'OldExplosiveSandComboControl
        '
        resources.ApplyResources(Me.OldExplosiveSandComboControl, "OldExplosiveSandComboControl")
        Me.OldExplosiveSandComboControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.OldExplosiveSandComboControl.DropDownHeight = 200
        Me.OldExplosiveSandComboControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OldExplosiveSandComboControl.EnableResizableDropDown = False
        Me.OldExplosiveSandComboControl.Name = "OldExplosiveSandComboControl"
        Me.OldExplosiveSandComboControl.PopupCloseButtonVisible = False
        Me.OldExplosiveSandComboControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lastHoleRadioButton
        '
        resources.ApplyResources(Me.lastHoleRadioButton, "lastHoleRadioButton")
        Me.lastHoleRadioButton.Name = "lastHoleRadioButton"
        Me.lastHoleRadioButton.TabStop = True
        Me.lastHoleRadioButton.UseVisualStyleBackColor = True
        '
        'firstHoleRadioButton
        '
        resources.ApplyResources(Me.firstHoleRadioButton, "firstHoleRadioButton")
        Me.firstHoleRadioButton.Name = "firstHoleRadioButton"
        Me.firstHoleRadioButton.TabStop = True
        Me.firstHoleRadioButton.UseVisualStyleBackColor = True
        '
        'explosiveToReplaceTypeRadioButton
        '
        resources.ApplyResources(Me.explosiveToReplaceTypeRadioButton, "explosiveToReplaceTypeRadioButton")
        Me.explosiveToReplaceTypeRadioButton.Name = "explosiveToReplaceTypeRadioButton"
        Me.explosiveToReplaceTypeRadioButton.UseVisualStyleBackColor = True
        '
        'allChargesRadioButton
        '
        resources.ApplyResources(Me.allChargesRadioButton, "allChargesRadioButton")
        Me.allChargesRadioButton.Checked = True
        Me.allChargesRadioButton.Name = "allChargesRadioButton"
        Me.allChargesRadioButton.TabStop = True
        Me.allChargesRadioButton.UseVisualStyleBackColor = True
        '
        'explosiveSandComboControl
        '
        resources.ApplyResources(Me.explosiveSandComboControl, "explosiveSandComboControl")
        Me.explosiveSandComboControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.explosiveSandComboControl.DropDownHeight = 200
        Me.explosiveSandComboControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.explosiveSandComboControl.EnableResizableDropDown = False
        Me.explosiveSandComboControl.Name = "explosiveSandComboControl"
        Me.explosiveSandComboControl.PopupCloseButtonVisible = False
        Me.explosiveSandComboControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ChangeExplosiveControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.explosiveSandComboControl)
        Me.Name = "ChangeExplosiveControl"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents explosiveSandComboControl As CalteNor.ResizableDropDownComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents explosiveToReplaceTypeRadioButton As RadioButton
    Friend WithEvents allChargesRadioButton As RadioButton
    Friend WithEvents OldExplosiveSandComboControl As CalteNor.ResizableDropDownComboBox
    Friend WithEvents lastHoleRadioButton As RadioButton
    Friend WithEvents firstHoleRadioButton As RadioButton
End Class
