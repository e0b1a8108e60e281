Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TestAbstractUndoableCommandForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TestAbstractUndoableCommandForm))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.list_testing_parameters = New System.Windows.Forms.ListBox()
        Me.ProgressBarWithStatus1 = New CalteNor.ProgressBarWithStatus()
        Me.btn_stop = New DevComponents.DotNetBar.ButtonX()
        Me.btn_apply = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.Line1 = New DevComponents.DotNetBar.Controls.Line()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.dui_input = New CalteNor.DoubleUnitInput3()
        Me.dui_result = New CalteNor.DoubleUnitInput3()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanelEx1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.StatusStrip1)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.list_testing_parameters)
        Me.PanelEx1.Controls.Add(Me.ProgressBarWithStatus1)
        Me.PanelEx1.Controls.Add(Me.btn_stop)
        Me.PanelEx1.Controls.Add(Me.btn_apply)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.Controls.Add(Me.Line1)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.dui_input)
        Me.PanelEx1.Controls.Add(Me.dui_result)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(470, 490)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(21, 49)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(42, 23)
        Me.LabelX3.TabIndex = 721
        Me.LabelX3.Text = "Result:"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(21, 143)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(436, 250)
        Me.LabelX2.TabIndex = 720
        Me.LabelX2.Text = resources.GetString("LabelX2.Text")
        Me.LabelX2.WordWrap = True
        '
        'list_testing_parameters
        '
        Me.list_testing_parameters.FormattingEnabled = True
        Me.list_testing_parameters.HorizontalScrollbar = True
        Me.list_testing_parameters.Items.AddRange(New Object() {"Successful Execution, Undo, Redo", "Execution Exception, Undo, Redo", "Execution Exception, Cancellation, Successful Undo, Redo"})
        Me.list_testing_parameters.Location = New System.Drawing.Point(21, 81)
        Me.list_testing_parameters.Name = "list_testing_parameters"
        Me.list_testing_parameters.Size = New System.Drawing.Size(437, 56)
        Me.list_testing_parameters.TabIndex = 719
        '
        'ProgressBarWithStatus1
        '
        Me.ProgressBarWithStatus1.ForeColor = System.Drawing.Color.Black
        Me.ProgressBarWithStatus1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ProgressBarWithStatus1.Location = New System.Drawing.Point(22, 399)
        Me.ProgressBarWithStatus1.Name = "ProgressBarWithStatus1"
        Me.ProgressBarWithStatus1.Size = New System.Drawing.Size(436, 25)
        Me.ProgressBarWithStatus1.StatusText = Nothing
        Me.ProgressBarWithStatus1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarWithStatus1.TabIndex = 707
        Me.ProgressBarWithStatus1.Visible = False
        '
        'btn_stop
        '
        Me.btn_stop.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_stop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_stop.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btn_stop.Location = New System.Drawing.Point(302, 434)
        Me.btn_stop.Name = "btn_stop"
        Me.btn_stop.Size = New System.Drawing.Size(75, 23)
        Me.btn_stop.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_stop.TabIndex = 717
        Me.btn_stop.Text = "Stop"
        '
        'btn_apply
        '
        Me.btn_apply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_apply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_apply.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btn_apply.Location = New System.Drawing.Point(302, 434)
        Me.btn_apply.Name = "btn_apply"
        Me.btn_apply.Size = New System.Drawing.Size(75, 23)
        Me.btn_apply.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_apply.TabIndex = 715
        Me.btn_apply.Text = "Apply"
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btn_cancel.Location = New System.Drawing.Point(383, 434)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_cancel.TabIndex = 714
        Me.btn_cancel.Text = "Cancel"
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btn_ok.Location = New System.Drawing.Point(221, 434)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_ok.TabIndex = 713
        Me.btn_ok.Text = "OK"
        '
        'Line1
        '
        Me.Line1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Line1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Line1.Location = New System.Drawing.Point(24, 412)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(433, 18)
        Me.Line1.TabIndex = 710
        Me.Line1.Text = "Line1"
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(21, 22)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(32, 23)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Step:"
        '
        'dui_input
        '
        Me.dui_input.BackColor = System.Drawing.Color.Transparent
        Me.dui_input.IsInputReadOnly = False
        Me.dui_input.Location = New System.Drawing.Point(38, 23)
        Me.dui_input.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.dui_input.MinimumSize = New System.Drawing.Size(0, 20)
        Me.dui_input.Name = "dui_input"
        Me.dui_input.PushButtonImage = CType(resources.GetObject("dui_input.PushButtonImage"), System.Drawing.Image)
        Me.dui_input.Size = New System.Drawing.Size(195, 20)
        Me.dui_input.TabIndex = 1
        '
        'dui_result
        '
        Me.dui_result.BackColor = System.Drawing.Color.Transparent
        Me.dui_result.IsInputReadOnly = False
        Me.dui_result.Location = New System.Drawing.Point(38, 49)
        Me.dui_result.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.dui_result.MinimumSize = New System.Drawing.Size(0, 20)
        Me.dui_result.Name = "dui_result"
        Me.dui_result.PushButtonImage = CType(resources.GetObject("dui_result.PushButtonImage"), System.Drawing.Image)
        Me.dui_result.Size = New System.Drawing.Size(195, 20)
        Me.dui_result.TabIndex = 722
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 468)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(470, 22)
        Me.StatusStrip1.TabIndex = 723
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(119, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'TestAbstractUndoableCommandForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 490)
        Me.Controls.Add(Me.PanelEx1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TestAbstractUndoableCommandForm"
        Me.Text = "TestAbstractUndoableCommand"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As PanelEx
    Friend WithEvents dui_input As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX1 As LabelX
    Friend WithEvents ProgressBarWithStatus1 As CalteNor.ProgressBarWithStatus
    Friend WithEvents Line1 As DevComponents.DotNetBar.Controls.Line
    Friend WithEvents btn_stop As ButtonX
    Friend WithEvents btn_apply As ButtonX
    Friend WithEvents btn_cancel As ButtonX
    Friend WithEvents btn_ok As ButtonX
    Friend WithEvents list_testing_parameters As Windows.Forms.ListBox
    Friend WithEvents LabelX2 As LabelX
    Friend WithEvents LabelX3 As LabelX
    Friend WithEvents dui_result As CalteNor.DoubleUnitInput3
    Friend WithEvents StatusStrip1 As Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As Windows.Forms.ToolStripStatusLabel
End Class
