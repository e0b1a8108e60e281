Namespace Controls.AnnotatedPointStyle
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnotatedPointEditorPanel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnotatedPointEditorPanel))
        Dim TextStyle1 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.cp_bg = New CalteNor.CustomColorPickerButton()
        Me.ts_label = New CalteNor.CustomTextStylePickerButton()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ImageComboBoxEdit1 = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.SpinEdit1 = New DevExpress.XtraEditors.SpinEdit()
        CType(Me.ImageComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'cp_bg
        '
        Me.cp_bg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_bg.AllowNoColor = True
        Me.cp_bg.AutoExpandOnClick = True
        Me.cp_bg.ColorIndicatorPadding = 2
        Me.cp_bg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cp_bg.FocusCuesEnabled = False
        Me.cp_bg.Image = CType(resources.GetObject("cp_bg.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cp_bg, "cp_bg")
        Me.cp_bg.Name = "cp_bg"
        Me.cp_bg.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_bg.ShowTransparencyOptions = True
        Me.cp_bg.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cp_bg.TextColor = System.Drawing.Color.Black
        '
        'ts_label
        '
        Me.ts_label.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ts_label.AutoExpandOnClick = True
        Me.ts_label.ColorIndicatorPadding = 4
        Me.ts_label.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ts_label.FocusCuesEnabled = False
        Me.ts_label.Image = CType(resources.GetObject("ts_label.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ts_label, "ts_label")
        Me.ts_label.Name = "ts_label"
        TextStyle1.FontSize = 12.0!
        TextStyle1.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle1.TextColor = System.Drawing.Color.Black
        TextStyle1.TextFont = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ts_label.SelectedTextStyle = TextStyle1
        Me.ts_label.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX14
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.Name = "LabelX14"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'ImageComboBoxEdit1
        '
        resources.ApplyResources(Me.ImageComboBoxEdit1, "ImageComboBoxEdit1")
        Me.ImageComboBoxEdit1.Name = "ImageComboBoxEdit1"
        Me.ImageComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ImageComboBoxEdit1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'SpinEdit1
        '
        resources.ApplyResources(Me.SpinEdit1, "SpinEdit1")
        Me.SpinEdit1.Name = "SpinEdit1"
        Me.SpinEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("SpinEdit1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.SpinEdit1.Properties.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpinEdit1.Properties.MaxValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinEdit1.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'AnnotatedPointEditorPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SpinEdit1)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.ImageComboBoxEdit1)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.ts_label)
        Me.Controls.Add(Me.LabelX14)
        Me.Controls.Add(Me.cp_bg)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.LabelX6)
        Me.Name = "AnnotatedPointEditorPanel"
        CType(Me.ImageComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ts_label As CalteNor.CustomTextStylePickerButton
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cp_bg As CalteNor.CustomColorPickerButton
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ImageComboBoxEdit1 As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpinEdit1 As DevExpress.XtraEditors.SpinEdit

End Class
End Namespace
