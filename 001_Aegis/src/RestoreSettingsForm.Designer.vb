<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RestoreSettingsForm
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RestoreSettingsForm))
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RestoreAllUserSettingsCheckBox = New System.Windows.Forms.CheckBox()
        Me.RestoreEntireDatabaseCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DetonatorsCheckBox = New System.Windows.Forms.CheckBox()
        Me.PrimersCheckBox = New System.Windows.Forms.CheckBox()
        Me.RocksCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExplosivesCheckBox = New System.Windows.Forms.CheckBox()
        Me.DrillsCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuppliersCheckBox = New System.Windows.Forms.CheckBox()
        Me.MinesCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CreateNewRingSetSettingsCheckbox = New System.Windows.Forms.CheckBox()
        Me.CostModelsCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReportTemplatesCheckBox = New System.Windows.Forms.CheckBox()
        Me.GalleryItemsCheckBox = New System.Windows.Forms.CheckBox()
        Me.SlotTemplatesCheckBox = New System.Windows.Forms.CheckBox()
        Me.LegendTemplatesCheckBox = New System.Windows.Forms.CheckBox()
        Me.SelectedSettingsRadioButton = New System.Windows.Forms.RadioButton()
        Me.AllSettingsRadioButton = New System.Windows.Forms.RadioButton()
        Me.abortButton = New System.Windows.Forms.Button()
        Me.okButton = New System.Windows.Forms.Button()
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.Controls.Add(Me.GroupBox3)
        Me.GradientPanel1.Controls.Add(Me.GroupBox2)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.SelectedSettingsRadioButton)
        Me.GradientPanel1.Controls.Add(Me.AllSettingsRadioButton)
        Me.GradientPanel1.Controls.Add(Me.abortButton)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.RestoreAllUserSettingsCheckBox)
        Me.GroupBox3.Controls.Add(Me.RestoreEntireDatabaseCheckBox)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'RestoreAllUserSettingsCheckBox
        '
        resources.ApplyResources(Me.RestoreAllUserSettingsCheckBox, "RestoreAllUserSettingsCheckBox")
        Me.RestoreAllUserSettingsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.RestoreAllUserSettingsCheckBox.Checked = True
        Me.RestoreAllUserSettingsCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RestoreAllUserSettingsCheckBox.Name = "RestoreAllUserSettingsCheckBox"
        Me.RestoreAllUserSettingsCheckBox.UseVisualStyleBackColor = False
        '
        'RestoreEntireDatabaseCheckBox
        '
        resources.ApplyResources(Me.RestoreEntireDatabaseCheckBox, "RestoreEntireDatabaseCheckBox")
        Me.RestoreEntireDatabaseCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.RestoreEntireDatabaseCheckBox.Checked = True
        Me.RestoreEntireDatabaseCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RestoreEntireDatabaseCheckBox.Name = "RestoreEntireDatabaseCheckBox"
        Me.RestoreEntireDatabaseCheckBox.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.DetonatorsCheckBox)
        Me.GroupBox2.Controls.Add(Me.PrimersCheckBox)
        Me.GroupBox2.Controls.Add(Me.RocksCheckBox)
        Me.GroupBox2.Controls.Add(Me.ExplosivesCheckBox)
        Me.GroupBox2.Controls.Add(Me.DrillsCheckBox)
        Me.GroupBox2.Controls.Add(Me.SuppliersCheckBox)
        Me.GroupBox2.Controls.Add(Me.MinesCheckBox)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'DetonatorsCheckBox
        '
        resources.ApplyResources(Me.DetonatorsCheckBox, "DetonatorsCheckBox")
        Me.DetonatorsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DetonatorsCheckBox.Name = "DetonatorsCheckBox"
        Me.DetonatorsCheckBox.UseVisualStyleBackColor = False
        '
        'PrimersCheckBox
        '
        resources.ApplyResources(Me.PrimersCheckBox, "PrimersCheckBox")
        Me.PrimersCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PrimersCheckBox.Name = "PrimersCheckBox"
        Me.PrimersCheckBox.UseVisualStyleBackColor = False
        '
        'RocksCheckBox
        '
        resources.ApplyResources(Me.RocksCheckBox, "RocksCheckBox")
        Me.RocksCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.RocksCheckBox.Name = "RocksCheckBox"
        Me.RocksCheckBox.UseVisualStyleBackColor = False
        '
        'ExplosivesCheckBox
        '
        resources.ApplyResources(Me.ExplosivesCheckBox, "ExplosivesCheckBox")
        Me.ExplosivesCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ExplosivesCheckBox.Name = "ExplosivesCheckBox"
        Me.ExplosivesCheckBox.UseVisualStyleBackColor = False
        '
        'DrillsCheckBox
        '
        resources.ApplyResources(Me.DrillsCheckBox, "DrillsCheckBox")
        Me.DrillsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DrillsCheckBox.Name = "DrillsCheckBox"
        Me.DrillsCheckBox.UseVisualStyleBackColor = False
        '
        'SuppliersCheckBox
        '
        resources.ApplyResources(Me.SuppliersCheckBox, "SuppliersCheckBox")
        Me.SuppliersCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.SuppliersCheckBox.Name = "SuppliersCheckBox"
        Me.SuppliersCheckBox.UseVisualStyleBackColor = False
        '
        'MinesCheckBox
        '
        resources.ApplyResources(Me.MinesCheckBox, "MinesCheckBox")
        Me.MinesCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.MinesCheckBox.Name = "MinesCheckBox"
        Me.MinesCheckBox.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.CreateNewRingSetSettingsCheckbox)
        Me.GroupBox1.Controls.Add(Me.CostModelsCheckBox)
        Me.GroupBox1.Controls.Add(Me.ReportTemplatesCheckBox)
        Me.GroupBox1.Controls.Add(Me.GalleryItemsCheckBox)
        Me.GroupBox1.Controls.Add(Me.SlotTemplatesCheckBox)
        Me.GroupBox1.Controls.Add(Me.LegendTemplatesCheckBox)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'CreateNewRingSetSettingsCheckbox
        '
        resources.ApplyResources(Me.CreateNewRingSetSettingsCheckbox, "CreateNewRingSetSettingsCheckbox")
        Me.CreateNewRingSetSettingsCheckbox.BackColor = System.Drawing.Color.Transparent
        Me.CreateNewRingSetSettingsCheckbox.Name = "CreateNewRingSetSettingsCheckbox"
        Me.CreateNewRingSetSettingsCheckbox.UseVisualStyleBackColor = False
        '
        'CostModelsCheckBox
        '
        resources.ApplyResources(Me.CostModelsCheckBox, "CostModelsCheckBox")
        Me.CostModelsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.CostModelsCheckBox.Name = "CostModelsCheckBox"
        Me.CostModelsCheckBox.UseVisualStyleBackColor = False
        '
        'ReportTemplatesCheckBox
        '
        resources.ApplyResources(Me.ReportTemplatesCheckBox, "ReportTemplatesCheckBox")
        Me.ReportTemplatesCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ReportTemplatesCheckBox.Name = "ReportTemplatesCheckBox"
        Me.ReportTemplatesCheckBox.UseVisualStyleBackColor = False
        '
        'GalleryItemsCheckBox
        '
        resources.ApplyResources(Me.GalleryItemsCheckBox, "GalleryItemsCheckBox")
        Me.GalleryItemsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.GalleryItemsCheckBox.Name = "GalleryItemsCheckBox"
        Me.GalleryItemsCheckBox.UseVisualStyleBackColor = False
        '
        'SlotTemplatesCheckBox
        '
        resources.ApplyResources(Me.SlotTemplatesCheckBox, "SlotTemplatesCheckBox")
        Me.SlotTemplatesCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.SlotTemplatesCheckBox.Name = "SlotTemplatesCheckBox"
        Me.SlotTemplatesCheckBox.UseVisualStyleBackColor = False
        '
        'LegendTemplatesCheckBox
        '
        resources.ApplyResources(Me.LegendTemplatesCheckBox, "LegendTemplatesCheckBox")
        Me.LegendTemplatesCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.LegendTemplatesCheckBox.Name = "LegendTemplatesCheckBox"
        Me.LegendTemplatesCheckBox.UseVisualStyleBackColor = False
        '
        'SelectedSettingsRadioButton
        '
        resources.ApplyResources(Me.SelectedSettingsRadioButton, "SelectedSettingsRadioButton")
        Me.SelectedSettingsRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.SelectedSettingsRadioButton.Name = "SelectedSettingsRadioButton"
        Me.SelectedSettingsRadioButton.TabStop = True
        Me.SelectedSettingsRadioButton.UseVisualStyleBackColor = False
        '
        'AllSettingsRadioButton
        '
        resources.ApplyResources(Me.AllSettingsRadioButton, "AllSettingsRadioButton")
        Me.AllSettingsRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.AllSettingsRadioButton.Checked = True
        Me.AllSettingsRadioButton.Name = "AllSettingsRadioButton"
        Me.AllSettingsRadioButton.TabStop = True
        Me.AllSettingsRadioButton.UseVisualStyleBackColor = False
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abortButton.Name = "abortButton"
        Me.abortButton.UseVisualStyleBackColor = True
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.Name = "okButton"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'RestoreSettingsForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RestoreSettingsForm"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents abortButton As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents ReportTemplatesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RestoreEntireDatabaseCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RestoreAllUserSettingsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SelectedSettingsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AllSettingsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SlotTemplatesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GalleryItemsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LegendTemplatesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PrimersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RocksCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExplosivesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DrillsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SuppliersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MinesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DetonatorsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CostModelsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CreateNewRingSetSettingsCheckbox As CheckBox
End Class
