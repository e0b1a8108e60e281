Namespace UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IREDESQualityReportOutput
    Inherits System.Windows.Forms.Form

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
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IREDESQualityReportOutput))
Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
Me.RingTreeView = New System.Windows.Forms.TreeView()
Me.OutputPreviewGridControl = New Stroma.Grid.GridControl()
Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
Me.GroupBox2 = New System.Windows.Forms.GroupBox()
Me.Label1 = New System.Windows.Forms.Label()
Me.PrefixTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
Me.SuffixTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
Me.Label3 = New System.Windows.Forms.Label()
Me.OutputFolderTextBox = New System.Windows.Forms.TextBox()
Me.Label2 = New System.Windows.Forms.Label()
Me.BrowseForFolderButton = New System.Windows.Forms.Button()
Me.BottomPanel = New CalteNor.Common.Components.GradientPanel(Me.components)
Me.GroupBox1 = New System.Windows.Forms.GroupBox()
Me.Ckb_IncludeSurveyed = New System.Windows.Forms.CheckBox()
Me.DrillPivotOriginRadioButton = New System.Windows.Forms.RadioButton()
Me.ReferenceLineOriginRadioButton = New System.Windows.Forms.RadioButton()
Me.IncludeTransformationMatrixCheckBox = New System.Windows.Forms.CheckBox()
Me.RingCoordinateSystemGroupbox = New System.Windows.Forms.GroupBox()
Me.CSPictureBox = New System.Windows.Forms.PictureBox()
Me.Label7 = New System.Windows.Forms.Label()
Me.YZRRadioButton = New System.Windows.Forms.RadioButton()
Me.YXRRadioButton = New System.Windows.Forms.RadioButton()
Me.ZXRRadioButton = New System.Windows.Forms.RadioButton()
Me.ZYRRadioButton = New System.Windows.Forms.RadioButton()
Me.XZRRadioButton = New System.Windows.Forms.RadioButton()
Me.XYRRadioButton = New System.Windows.Forms.RadioButton()
Me.Label6 = New System.Windows.Forms.Label()
Me.ZminusXLRadioButton = New System.Windows.Forms.RadioButton()
Me.YZLRadioButton = New System.Windows.Forms.RadioButton()
Me.YXLRadioButton = New System.Windows.Forms.RadioButton()
Me.ZXLRadioButton = New System.Windows.Forms.RadioButton()
Me.ZYLRadioButton = New System.Windows.Forms.RadioButton()
Me.XZLRadioButton = New System.Windows.Forms.RadioButton()
Me.XYLRadioButton = New System.Windows.Forms.RadioButton()
Me.GroupBox3 = New System.Windows.Forms.GroupBox()
Me.DrillManufacturerTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
Me.Label4 = New System.Windows.Forms.Label()
Me.Label5 = New System.Windows.Forms.Label()
Me.DrillModelTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
Me.Cancel_Button = New System.Windows.Forms.Button()
Me.OKButton = New System.Windows.Forms.Button()
CType(Me.MainSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
Me.MainSplitContainer.Panel1.SuspendLayout()
Me.MainSplitContainer.Panel2.SuspendLayout()
Me.MainSplitContainer.SuspendLayout()
Me.GradientPanel1.SuspendLayout()
Me.GroupBox2.SuspendLayout()
Me.BottomPanel.SuspendLayout()
Me.GroupBox1.SuspendLayout()
Me.RingCoordinateSystemGroupbox.SuspendLayout()
CType(Me.CSPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
Me.GroupBox3.SuspendLayout()
Me.SuspendLayout()
'
'MainSplitContainer
'
resources.ApplyResources(Me.MainSplitContainer, "MainSplitContainer")
Me.MainSplitContainer.Name = "MainSplitContainer"
'
'MainSplitContainer.Panel1
'
resources.ApplyResources(Me.MainSplitContainer.Panel1, "MainSplitContainer.Panel1")
Me.MainSplitContainer.Panel1.BackColor = System.Drawing.Color.Transparent
Me.MainSplitContainer.Panel1.Controls.Add(Me.RingTreeView)
'
'MainSplitContainer.Panel2
'
resources.ApplyResources(Me.MainSplitContainer.Panel2, "MainSplitContainer.Panel2")
Me.MainSplitContainer.Panel2.Controls.Add(Me.OutputPreviewGridControl)
Me.MainSplitContainer.Panel2.Controls.Add(Me.GradientPanel1)
'
'RingTreeView
'
resources.ApplyResources(Me.RingTreeView, "RingTreeView")
Me.RingTreeView.Name = "RingTreeView"
'
'OutputPreviewGridControl
'
resources.ApplyResources(Me.OutputPreviewGridControl, "OutputPreviewGridControl")
Me.OutputPreviewGridControl.AllowEdit = True
Me.OutputPreviewGridControl.AllowMultipleSelection = True
Me.OutputPreviewGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
Me.OutputPreviewGridControl.DataSource = Nothing
Me.OutputPreviewGridControl.DefaultRowHeight = 0
Me.OutputPreviewGridControl.DisplayBaseUnits = False
Me.OutputPreviewGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.Both
Me.OutputPreviewGridControl.GridTitle = Nothing
Me.OutputPreviewGridControl.HScrollOffset = 0
Me.OutputPreviewGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
Me.OutputPreviewGridControl.Name = "OutputPreviewGridControl"
Me.OutputPreviewGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
Me.OutputPreviewGridControl.ShowCheckBoxes = False
Me.OutputPreviewGridControl.ShowColumnHeaders = True
Me.OutputPreviewGridControl.ShowRowHeaders = False
Me.OutputPreviewGridControl.VScrollOffset = 0
'
'GradientPanel1
'
resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
Me.GradientPanel1.Controls.Add(Me.GroupBox2)
Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
Me.GradientPanel1.GradientAngle = 90.0!
Me.GradientPanel1.Name = "GradientPanel1"
Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
'
'GroupBox2
'
resources.ApplyResources(Me.GroupBox2, "GroupBox2")
Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
Me.GroupBox2.Controls.Add(Me.Label1)
Me.GroupBox2.Controls.Add(Me.PrefixTextBox)
Me.GroupBox2.Controls.Add(Me.SuffixTextBox)
Me.GroupBox2.Controls.Add(Me.Label3)
Me.GroupBox2.Controls.Add(Me.OutputFolderTextBox)
Me.GroupBox2.Controls.Add(Me.Label2)
Me.GroupBox2.Controls.Add(Me.BrowseForFolderButton)
Me.GroupBox2.Name = "GroupBox2"
Me.GroupBox2.TabStop = False
'
'Label1
'
resources.ApplyResources(Me.Label1, "Label1")
Me.Label1.BackColor = System.Drawing.Color.Transparent
Me.Label1.Name = "Label1"
'
'PrefixTextBox
'
resources.ApplyResources(Me.PrefixTextBox, "PrefixTextBox")
Me.PrefixTextBox.KeyPressEventHandler = Nothing
Me.PrefixTextBox.Name = "PrefixTextBox"
Me.PrefixTextBox.PasteEventHandler = Nothing
Me.PrefixTextBox.ValidatingEventHandler = Nothing
'
'SuffixTextBox
'
resources.ApplyResources(Me.SuffixTextBox, "SuffixTextBox")
Me.SuffixTextBox.KeyPressEventHandler = Nothing
Me.SuffixTextBox.Name = "SuffixTextBox"
Me.SuffixTextBox.PasteEventHandler = Nothing
Me.SuffixTextBox.ValidatingEventHandler = Nothing
'
'Label3
'
resources.ApplyResources(Me.Label3, "Label3")
Me.Label3.BackColor = System.Drawing.Color.Transparent
Me.Label3.Name = "Label3"
'
'OutputFolderTextBox
'
resources.ApplyResources(Me.OutputFolderTextBox, "OutputFolderTextBox")
Me.OutputFolderTextBox.Name = "OutputFolderTextBox"
'
'Label2
'
resources.ApplyResources(Me.Label2, "Label2")
Me.Label2.BackColor = System.Drawing.Color.Transparent
Me.Label2.Name = "Label2"
'
'BrowseForFolderButton
'
resources.ApplyResources(Me.BrowseForFolderButton, "BrowseForFolderButton")
Me.BrowseForFolderButton.Name = "BrowseForFolderButton"
Me.BrowseForFolderButton.UseVisualStyleBackColor = True
'
'BottomPanel
'
resources.ApplyResources(Me.BottomPanel, "BottomPanel")
Me.BottomPanel.Controls.Add(Me.GroupBox1)
Me.BottomPanel.Controls.Add(Me.RingCoordinateSystemGroupbox)
Me.BottomPanel.Controls.Add(Me.GroupBox3)
Me.BottomPanel.Controls.Add(Me.Cancel_Button)
Me.BottomPanel.Controls.Add(Me.OKButton)
Me.BottomPanel.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
Me.BottomPanel.GradientAngle = 90.0!
Me.BottomPanel.Name = "BottomPanel"
Me.BottomPanel.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
'
'GroupBox1
'
resources.ApplyResources(Me.GroupBox1, "GroupBox1")
Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
Me.GroupBox1.Controls.Add(Me.Ckb_IncludeSurveyed)
Me.GroupBox1.Controls.Add(Me.DrillPivotOriginRadioButton)
Me.GroupBox1.Controls.Add(Me.ReferenceLineOriginRadioButton)
Me.GroupBox1.Controls.Add(Me.IncludeTransformationMatrixCheckBox)
Me.GroupBox1.Name = "GroupBox1"
Me.GroupBox1.TabStop = False
'
'Ckb_IncludeSurveyed
'
resources.ApplyResources(Me.Ckb_IncludeSurveyed, "Ckb_IncludeSurveyed")
Me.Ckb_IncludeSurveyed.BackColor = System.Drawing.Color.Transparent
Me.Ckb_IncludeSurveyed.Name = "Ckb_IncludeSurveyed"
Me.Ckb_IncludeSurveyed.UseVisualStyleBackColor = False
'
'DrillPivotOriginRadioButton
'
resources.ApplyResources(Me.DrillPivotOriginRadioButton, "DrillPivotOriginRadioButton")
Me.DrillPivotOriginRadioButton.Name = "DrillPivotOriginRadioButton"
Me.DrillPivotOriginRadioButton.TabStop = True
Me.DrillPivotOriginRadioButton.UseVisualStyleBackColor = True
'
'ReferenceLineOriginRadioButton
'
resources.ApplyResources(Me.ReferenceLineOriginRadioButton, "ReferenceLineOriginRadioButton")
Me.ReferenceLineOriginRadioButton.Name = "ReferenceLineOriginRadioButton"
Me.ReferenceLineOriginRadioButton.TabStop = True
Me.ReferenceLineOriginRadioButton.UseVisualStyleBackColor = True
'
'IncludeTransformationMatrixCheckBox
'
resources.ApplyResources(Me.IncludeTransformationMatrixCheckBox, "IncludeTransformationMatrixCheckBox")
Me.IncludeTransformationMatrixCheckBox.BackColor = System.Drawing.Color.Transparent
Me.IncludeTransformationMatrixCheckBox.Name = "IncludeTransformationMatrixCheckBox"
Me.IncludeTransformationMatrixCheckBox.UseVisualStyleBackColor = False
'
'RingCoordinateSystemGroupbox
'
resources.ApplyResources(Me.RingCoordinateSystemGroupbox, "RingCoordinateSystemGroupbox")
Me.RingCoordinateSystemGroupbox.BackColor = System.Drawing.Color.Transparent
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.CSPictureBox)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.Label7)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.YZRRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.YXRRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZXRRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZYRRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.XZRRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.XYRRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.Label6)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZminusXLRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.YZLRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.YXLRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZXLRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZYLRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.XZLRadioButton)
Me.RingCoordinateSystemGroupbox.Controls.Add(Me.XYLRadioButton)
Me.RingCoordinateSystemGroupbox.Name = "RingCoordinateSystemGroupbox"
Me.RingCoordinateSystemGroupbox.TabStop = False
'
'CSPictureBox
'
resources.ApplyResources(Me.CSPictureBox, "CSPictureBox")
Me.CSPictureBox.Name = "CSPictureBox"
Me.CSPictureBox.TabStop = False
'
'Label7
'
resources.ApplyResources(Me.Label7, "Label7")
Me.Label7.Name = "Label7"
'
'YZRRadioButton
'
resources.ApplyResources(Me.YZRRadioButton, "YZRRadioButton")
Me.YZRRadioButton.Name = "YZRRadioButton"
Me.YZRRadioButton.UseVisualStyleBackColor = True
'
'YXRRadioButton
'
resources.ApplyResources(Me.YXRRadioButton, "YXRRadioButton")
Me.YXRRadioButton.Name = "YXRRadioButton"
Me.YXRRadioButton.UseVisualStyleBackColor = True
'
'ZXRRadioButton
'
resources.ApplyResources(Me.ZXRRadioButton, "ZXRRadioButton")
Me.ZXRRadioButton.Name = "ZXRRadioButton"
Me.ZXRRadioButton.UseVisualStyleBackColor = True
'
'ZYRRadioButton
'
resources.ApplyResources(Me.ZYRRadioButton, "ZYRRadioButton")
Me.ZYRRadioButton.Name = "ZYRRadioButton"
Me.ZYRRadioButton.UseVisualStyleBackColor = True
'
'XZRRadioButton
'
resources.ApplyResources(Me.XZRRadioButton, "XZRRadioButton")
Me.XZRRadioButton.Checked = True
Me.XZRRadioButton.Name = "XZRRadioButton"
Me.XZRRadioButton.TabStop = True
Me.XZRRadioButton.UseVisualStyleBackColor = True
'
'XYRRadioButton
'
resources.ApplyResources(Me.XYRRadioButton, "XYRRadioButton")
Me.XYRRadioButton.Name = "XYRRadioButton"
Me.XYRRadioButton.UseVisualStyleBackColor = True
'
'Label6
'
resources.ApplyResources(Me.Label6, "Label6")
Me.Label6.Name = "Label6"
'
'ZminusXLRadioButton
'
resources.ApplyResources(Me.ZminusXLRadioButton, "ZminusXLRadioButton")
Me.ZminusXLRadioButton.Name = "ZminusXLRadioButton"
Me.ZminusXLRadioButton.UseVisualStyleBackColor = True
'
'YZLRadioButton
'
resources.ApplyResources(Me.YZLRadioButton, "YZLRadioButton")
Me.YZLRadioButton.Name = "YZLRadioButton"
Me.YZLRadioButton.UseVisualStyleBackColor = True
'
'YXLRadioButton
'
resources.ApplyResources(Me.YXLRadioButton, "YXLRadioButton")
Me.YXLRadioButton.Name = "YXLRadioButton"
Me.YXLRadioButton.UseVisualStyleBackColor = True
'
'ZXLRadioButton
'
resources.ApplyResources(Me.ZXLRadioButton, "ZXLRadioButton")
Me.ZXLRadioButton.Name = "ZXLRadioButton"
Me.ZXLRadioButton.UseVisualStyleBackColor = True
'
'ZYLRadioButton
'
resources.ApplyResources(Me.ZYLRadioButton, "ZYLRadioButton")
Me.ZYLRadioButton.Name = "ZYLRadioButton"
Me.ZYLRadioButton.UseVisualStyleBackColor = True
'
'XZLRadioButton
'
resources.ApplyResources(Me.XZLRadioButton, "XZLRadioButton")
Me.XZLRadioButton.Name = "XZLRadioButton"
Me.XZLRadioButton.UseVisualStyleBackColor = True
'
'XYLRadioButton
'
resources.ApplyResources(Me.XYLRadioButton, "XYLRadioButton")
Me.XYLRadioButton.Name = "XYLRadioButton"
Me.XYLRadioButton.UseVisualStyleBackColor = True
'
'GroupBox3
'
resources.ApplyResources(Me.GroupBox3, "GroupBox3")
Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
Me.GroupBox3.Controls.Add(Me.DrillManufacturerTextbox)
Me.GroupBox3.Controls.Add(Me.Label4)
Me.GroupBox3.Controls.Add(Me.Label5)
Me.GroupBox3.Controls.Add(Me.DrillModelTextbox)
Me.GroupBox3.Name = "GroupBox3"
Me.GroupBox3.TabStop = False
'
'DrillManufacturerTextbox
'
resources.ApplyResources(Me.DrillManufacturerTextbox, "DrillManufacturerTextbox")
Me.DrillManufacturerTextbox.KeyPressEventHandler = Nothing
Me.DrillManufacturerTextbox.Name = "DrillManufacturerTextbox"
Me.DrillManufacturerTextbox.PasteEventHandler = Nothing
Me.DrillManufacturerTextbox.ValidatingEventHandler = Nothing
'
'Label4
'
resources.ApplyResources(Me.Label4, "Label4")
Me.Label4.BackColor = System.Drawing.Color.Transparent
Me.Label4.Name = "Label4"
'
'Label5
'
resources.ApplyResources(Me.Label5, "Label5")
Me.Label5.BackColor = System.Drawing.Color.Transparent
Me.Label5.Name = "Label5"
'
'DrillModelTextbox
'
resources.ApplyResources(Me.DrillModelTextbox, "DrillModelTextbox")
Me.DrillModelTextbox.KeyPressEventHandler = Nothing
Me.DrillModelTextbox.Name = "DrillModelTextbox"
Me.DrillModelTextbox.PasteEventHandler = Nothing
Me.DrillModelTextbox.ValidatingEventHandler = Nothing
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
'IREDESQualityReportOutput
'
resources.ApplyResources(Me, "$this")
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.Controls.Add(Me.MainSplitContainer)
Me.Controls.Add(Me.BottomPanel)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
Me.Name = "IREDESQualityReportOutput"
Me.MainSplitContainer.Panel1.ResumeLayout(False)
Me.MainSplitContainer.Panel2.ResumeLayout(False)
CType(Me.MainSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
Me.MainSplitContainer.ResumeLayout(False)
Me.GradientPanel1.ResumeLayout(False)
Me.GroupBox2.ResumeLayout(False)
Me.GroupBox2.PerformLayout()
Me.BottomPanel.ResumeLayout(False)
Me.GroupBox1.ResumeLayout(False)
Me.GroupBox1.PerformLayout()
Me.RingCoordinateSystemGroupbox.ResumeLayout(False)
Me.RingCoordinateSystemGroupbox.PerformLayout()
CType(Me.CSPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
Me.GroupBox3.ResumeLayout(False)
Me.GroupBox3.PerformLayout()
Me.ResumeLayout(False)

End Sub

    Friend WithEvents BottomPanel As CalteNor.Common.Components.GradientPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents RingTreeView As System.Windows.Forms.TreeView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SuffixTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents PrefixTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents OutputPreviewGridControl As Stroma.Grid.GridControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BrowseForFolderButton As System.Windows.Forms.Button
    Friend WithEvents OutputFolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DrillManufacturerTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents DrillModelTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents IncludeTransformationMatrixCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RingCoordinateSystemGroupbox As System.Windows.Forms.GroupBox
    Friend WithEvents CSPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ZminusXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YZLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZYLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XZLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XYLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents YZRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YXRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZXRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZYRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XZRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XYRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DrillPivotOriginRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ReferenceLineOriginRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Ckb_IncludeSurveyed As System.Windows.Forms.CheckBox
End Class
End Namespace
