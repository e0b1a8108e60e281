<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeshProjectFieldForm
    Inherits ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeshProjectFieldForm))
        Dim DoubleKeyPressEventHandler1 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler1 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler1 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Me.okButton = New System.Windows.Forms.Button()
        Me.abortButton = New System.Windows.Forms.Button()
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PrintPreviewMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyToClipboardMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.whiteSlider = New DevComponents.DotNetBar.SliderItem()
        Me.HeatMapScale1 = New CalteNor.HeatMapScale()
        Me.ProgressBar1 = New CalteNor.ProgressBarWithStatus()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.isoValueNumericTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nameStromaTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.GradientPanel1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.Name = "okButton"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abortButton.Name = "abortButton"
        Me.abortButton.UseVisualStyleBackColor = True
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Controls.Add(Me.Bar1)
        Me.GradientPanel1.Controls.Add(Me.HeatMapScale1)
        Me.GradientPanel1.Controls.Add(Me.ProgressBar1)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.abortButton)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintButton, Me.whiteSlider})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'PrintButton
        '
        Me.PrintButton.Image = Global.Aegis.My.Resources.Resources.print_32x32
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintPreviewMenuItem, Me.CopyToClipboardMenuItem})
        resources.ApplyResources(Me.PrintButton, "PrintButton")
        '
        'PrintPreviewMenuItem
        '
        Me.PrintPreviewMenuItem.Name = "PrintPreviewMenuItem"
        resources.ApplyResources(Me.PrintPreviewMenuItem, "PrintPreviewMenuItem")
        '
        'CopyToClipboardMenuItem
        '
        Me.CopyToClipboardMenuItem.Name = "CopyToClipboardMenuItem"
        resources.ApplyResources(Me.CopyToClipboardMenuItem, "CopyToClipboardMenuItem")
        '
        'whiteSlider
        '
        Me.whiteSlider.BeginGroup = True
        Me.whiteSlider.Name = "whiteSlider"
        resources.ApplyResources(Me.whiteSlider, "whiteSlider")
        Me.whiteSlider.Value = 0
        '
        'HeatMapScale1
        '
        resources.ApplyResources(Me.HeatMapScale1, "HeatMapScale1")
        Me.HeatMapScale1.BackColor = System.Drawing.Color.Transparent
        Me.HeatMapScale1.MaxValue = 1.0R
        Me.HeatMapScale1.MinValue = CType(0, Long)
        Me.HeatMapScale1.Name = "HeatMapScale1"
        Me.HeatMapScale1.NumberOfLabels = 3
        Me.HeatMapScale1.Value = Double.NaN
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Black
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.StatusText = Nothing
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.isoValueNumericTextBox)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.nameStromaTextbox)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'isoValueNumericTextBox
        '
        resources.ApplyResources(Me.isoValueNumericTextBox, "isoValueNumericTextBox")
        Me.isoValueNumericTextBox.KeyPressEventHandler = DoubleKeyPressEventHandler1
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = -1.7976931348623157E+308R
        Me.isoValueNumericTextBox.MinMaxCompare = DoubleMinMaxComparer1
        Me.isoValueNumericTextBox.Name = "isoValueNumericTextBox"
        Me.isoValueNumericTextBox.PasteEventHandler = DoublePasteEventHandler1
        Me.isoValueNumericTextBox.RoundingProvider = Nothing
        Me.isoValueNumericTextBox.ValidatingEventHandler = DoubleValidatingEventHandler1
        Me.isoValueNumericTextBox.Value = 0.0R
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'nameStromaTextbox
        '
        resources.ApplyResources(Me.nameStromaTextbox, "nameStromaTextbox")
        Me.nameStromaTextbox.KeyPressEventHandler = Nothing
        Me.nameStromaTextbox.Name = "nameStromaTextbox"
        Me.nameStromaTextbox.PasteEventHandler = Nothing
        Me.nameStromaTextbox.ValidatingEventHandler = Nothing
        '
        'MeshProjectFieldForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MeshProjectFieldForm"
        Me.GradientPanel1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#Region "Controls"
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents abortButton As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As CalteNor.ProgressBarWithStatus
    Friend WithEvents HeatMapScale1 As CalteNor.HeatMapScale
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents isoValueNumericTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nameStromaTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PrintPreviewMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CopyToClipboardMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents whiteSlider As DevComponents.DotNetBar.SliderItem
#End Region
End Class
