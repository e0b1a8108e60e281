Imports System.ComponentModel
Imports DevComponents.DotNetBar


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatchRenameForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BatchRenameForm))
        Dim SequentialNamingConvention1 As UUBase.Common.Names.SequentialNamingConvention = New UUBase.Common.Names.SequentialNamingConvention()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.PreviewListBox = New System.Windows.Forms.ListBox()
        Me.NamingConventionControl = New Aegis.NamingConventionControl()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx2.Controls.Add(Me.Cancel_Button)
        Me.PanelEx2.Controls.Add(Me.LabelX1)
        Me.PanelEx2.Controls.Add(Me.OkButton)
        Me.PanelEx2.Controls.Add(Me.PreviewListBox)
        Me.PanelEx2.Controls.Add(Me.NamingConventionControl)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.UseVisualStyleBackColor = True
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
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.Name = "OkButton"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'PreviewListBox
        '
        resources.ApplyResources(Me.PreviewListBox, "PreviewListBox")
        Me.PreviewListBox.FormattingEnabled = True
        Me.PreviewListBox.Name = "PreviewListBox"
        '
        'NamingConventionControl
        '
        resources.ApplyResources(Me.NamingConventionControl, "NamingConventionControl")
        Me.NamingConventionControl.BackColor = System.Drawing.Color.Transparent
        Me.NamingConventionControl.Name = "NamingConventionControl"
        SequentialNamingConvention1.DigitsToPadTo = 2
        SequentialNamingConvention1.Increment = 1
        SequentialNamingConvention1.IsNumeric = True
        SequentialNamingConvention1.Prefix = ""
        SequentialNamingConvention1.RingNameOriginPosition = UUBase.Common.Names.SequentialNamingConvention.RingNamingOriginPosition.Toe
        SequentialNamingConvention1.RingNameOriginPositionIndex = 0
        SequentialNamingConvention1.ShowLeadingZeroes = False
        SequentialNamingConvention1.StartIndex = 1
        SequentialNamingConvention1.Suffix = ""
        SequentialNamingConvention1.UseReverseOrder = False
        Me.NamingConventionControl.NamingConvention = SequentialNamingConvention1
        '
        'BatchRenameForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BatchRenameForm"
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PreviewListBox As System.Windows.Forms.ListBox
    Friend WithEvents NamingConventionControl As NamingConventionControl
    Friend WithEvents LabelX1 As LabelX
    Friend WithEvents PanelEx2 As PanelEx
End Class
