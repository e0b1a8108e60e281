<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ChangeHoleDiameterControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeHoleDiameterControl))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.holeDiameterSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.unLoadedHolesCheckBox = New System.Windows.Forms.CheckBox()
        Me.loadedHolesCheckBox = New System.Windows.Forms.CheckBox()
        Me.holeDiameterLabel = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'holeDiameterSandComboControl
        '
        resources.ApplyResources(Me.holeDiameterSandComboControl, "holeDiameterSandComboControl")
        Me.holeDiameterSandComboControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.holeDiameterSandComboControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.holeDiameterSandComboControl.EnableResizableDropDown = False
        Me.holeDiameterSandComboControl.Name = "holeDiameterSandComboControl"
        Me.holeDiameterSandComboControl.PopupCloseButtonVisible = False
        Me.holeDiameterSandComboControl.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.unLoadedHolesCheckBox)
        Me.GroupBox1.Controls.Add(Me.loadedHolesCheckBox)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'unLoadedHolesCheckBox
        '
        resources.ApplyResources(Me.unLoadedHolesCheckBox, "unLoadedHolesCheckBox")
        Me.unLoadedHolesCheckBox.Checked = True
        Me.unLoadedHolesCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.unLoadedHolesCheckBox.Name = "unLoadedHolesCheckBox"
        Me.unLoadedHolesCheckBox.UseVisualStyleBackColor = True
        '
        'loadedHolesCheckBox
        '
        resources.ApplyResources(Me.loadedHolesCheckBox, "loadedHolesCheckBox")
        Me.loadedHolesCheckBox.Checked = True
        Me.loadedHolesCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.loadedHolesCheckBox.Name = "loadedHolesCheckBox"
        Me.loadedHolesCheckBox.UseVisualStyleBackColor = True
        '
        'holeDiameterLabel
        '
        resources.ApplyResources(Me.holeDiameterLabel, "holeDiameterLabel")
        Me.holeDiameterLabel.Name = "holeDiameterLabel"
        '
        'ChangeHoleDiameterControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.holeDiameterLabel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.holeDiameterSandComboControl)
        Me.Name = "ChangeHoleDiameterControl"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents holeDiameterSandComboControl As CalteNor.ResizableDropDownComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents unLoadedHolesCheckBox As CheckBox
    Friend WithEvents loadedHolesCheckBox As CheckBox
    Friend WithEvents holeDiameterLabel As Label
End Class
