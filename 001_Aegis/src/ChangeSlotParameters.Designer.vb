<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeSlotParameters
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeSlotParameters))
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PrintPreviewMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyToClipboardMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.Label1 = New DevComponents.DotNetBar.LabelItem()
        Me.SPControl = New Aegis.SlotParametersControl2()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.GradientPanel1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Controls.Add(Me.Bar1)
        Me.GradientPanel1.Controls.Add(Me.SPControl)
        Me.GradientPanel1.Controls.Add(Me.Cancel_Button)
        Me.GradientPanel1.Controls.Add(Me.OKButton)
        Me.GradientPanel1.Controls.Add(Me.ApplyButton)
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
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintButton, Me.Label1})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.Bar1.TabStop = False
        '
        'PrintButton
        '
        Me.PrintButton.Image = Global.Aegis.My.Resources.print_32x32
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
        'Label1
        '
        Me.Label1.Name = "Label1"
        resources.ApplyResources(Me.Label1, "Label1")
        '
        'SPControl
        '
        Me.SPControl.BackColor = System.Drawing.Color.Transparent
        Me.SPControl.DisplayBaseUnits = True
        resources.ApplyResources(Me.SPControl, "SPControl")
        Me.SPControl.Name = "SPControl"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.Name = "OKButton"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ApplyButton
        '
        resources.ApplyResources(Me.ApplyButton, "ApplyButton")
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'ChangeSlotParameters
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GradientPanel1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChangeSlotParameters"
        Me.GradientPanel1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents SPControl As Aegis.SlotParametersControl2
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PrintPreviewMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CopyToClipboardMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelItem
End Class
