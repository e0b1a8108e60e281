<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StopeLayoutParametersControl2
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StopeLayoutParametersControl2))
        Me.toeSpacingLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.diceCheckBox = New System.Windows.Forms.CheckBox()
        Me.flipLookCheckBox = New System.Windows.Forms.CheckBox()
        Me.EndDumpTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
        Me.StartDumpTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
        Me.EndAzimuthAngleTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
        Me.StartAzimuthAngleTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
        Me.endOffsetUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.startOffsetUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.burdenUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox()
        Me.useRingLimitCheckBox = New System.Windows.Forms.CheckBox()
        Me.ringLimitIntegerTextBox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PlaceRingsPerpendicularCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toeSpacingLabel
        '
        resources.ApplyResources(Me.toeSpacingLabel, "toeSpacingLabel")
        Me.toeSpacingLabel.Name = "toeSpacingLabel"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'diceCheckBox
        '
        resources.ApplyResources(Me.diceCheckBox, "diceCheckBox")
        Me.diceCheckBox.Name = "diceCheckBox"
        Me.diceCheckBox.UseVisualStyleBackColor = True
        '
        'flipLookCheckBox
        '
        resources.ApplyResources(Me.flipLookCheckBox, "flipLookCheckBox")
        Me.flipLookCheckBox.Name = "flipLookCheckBox"
        Me.flipLookCheckBox.UseVisualStyleBackColor = True
        '
        'EndDumpTextbox
        '
        resources.ApplyResources(Me.EndDumpTextbox, "EndDumpTextbox")
        Me.EndDumpTextbox.AngleTextBoxWidth = 55
        Me.EndDumpTextbox.AngularConvention = Nothing
        Me.EndDumpTextbox.IgnoreAngularConverter = False
        Me.EndDumpTextbox.IsDumpConvention = True
        Me.EndDumpTextbox.IsEditable = True
        Me.EndDumpTextbox.Name = "EndDumpTextbox"
        Me.EndDumpTextbox.RoundingProvider = Nothing
        Me.EndDumpTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.EndDumpTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.EndDumpTextbox.Value = 0.0R
        '
        'StartDumpTextbox
        '
        resources.ApplyResources(Me.StartDumpTextbox, "StartDumpTextbox")
        Me.StartDumpTextbox.AngleTextBoxWidth = 55
        Me.StartDumpTextbox.AngularConvention = Nothing
        Me.StartDumpTextbox.IgnoreAngularConverter = False
        Me.StartDumpTextbox.IsDumpConvention = True
        Me.StartDumpTextbox.IsEditable = True
        Me.StartDumpTextbox.Name = "StartDumpTextbox"
        Me.StartDumpTextbox.RoundingProvider = Nothing
        Me.StartDumpTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StartDumpTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.StartDumpTextbox.Value = 0.0R
        '
        'EndAzimuthAngleTextbox
        '
        resources.ApplyResources(Me.EndAzimuthAngleTextbox, "EndAzimuthAngleTextbox")
        Me.EndAzimuthAngleTextbox.AngleTextBoxWidth = 55
        Me.EndAzimuthAngleTextbox.AngularConvention = Nothing
        Me.EndAzimuthAngleTextbox.IgnoreAngularConverter = True
        Me.EndAzimuthAngleTextbox.IsDumpConvention = False
        Me.EndAzimuthAngleTextbox.IsEditable = True
        Me.EndAzimuthAngleTextbox.Name = "EndAzimuthAngleTextbox"
        Me.EndAzimuthAngleTextbox.RoundingProvider = Nothing
        Me.EndAzimuthAngleTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.EndAzimuthAngleTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.EndAzimuthAngleTextbox.Value = 0.0R
        '
        'StartAzimuthAngleTextbox
        '
        resources.ApplyResources(Me.StartAzimuthAngleTextbox, "StartAzimuthAngleTextbox")
        Me.StartAzimuthAngleTextbox.AngleTextBoxWidth = 55
        Me.StartAzimuthAngleTextbox.AngularConvention = Nothing
        Me.StartAzimuthAngleTextbox.IgnoreAngularConverter = True
        Me.StartAzimuthAngleTextbox.IsDumpConvention = False
        Me.StartAzimuthAngleTextbox.IsEditable = True
        Me.StartAzimuthAngleTextbox.Name = "StartAzimuthAngleTextbox"
        Me.StartAzimuthAngleTextbox.RoundingProvider = Nothing
        Me.StartAzimuthAngleTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StartAzimuthAngleTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.StartAzimuthAngleTextbox.Value = 0.0R
        '
        'endOffsetUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.endOffsetUnitNumericDisplayTextbox, "endOffsetUnitNumericDisplayTextbox")
        Me.endOffsetUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.endOffsetUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.endOffsetUnitNumericDisplayTextbox.IsEditable = True
        Me.endOffsetUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.endOffsetUnitNumericDisplayTextbox.Name = "endOffsetUnitNumericDisplayTextbox"
        Me.endOffsetUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.endOffsetUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.endOffsetUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.endOffsetUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.endOffsetUnitNumericDisplayTextbox.Units = Nothing
        Me.endOffsetUnitNumericDisplayTextbox.Value = 0.0R
        '
        'startOffsetUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.startOffsetUnitNumericDisplayTextbox, "startOffsetUnitNumericDisplayTextbox")
        Me.startOffsetUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.startOffsetUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.startOffsetUnitNumericDisplayTextbox.IsEditable = True
        Me.startOffsetUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.startOffsetUnitNumericDisplayTextbox.Name = "startOffsetUnitNumericDisplayTextbox"
        Me.startOffsetUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.startOffsetUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.startOffsetUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.startOffsetUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.startOffsetUnitNumericDisplayTextbox.Units = Nothing
        Me.startOffsetUnitNumericDisplayTextbox.Value = 0.0R
        '
        'burdenUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.burdenUnitNumericDisplayTextbox, "burdenUnitNumericDisplayTextbox")
        Me.burdenUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.burdenUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.burdenUnitNumericDisplayTextbox.IsEditable = True
        Me.burdenUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.burdenUnitNumericDisplayTextbox.Name = "burdenUnitNumericDisplayTextbox"
        Me.burdenUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.burdenUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.burdenUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.burdenUnitNumericDisplayTextbox.Units = Nothing
        Me.burdenUnitNumericDisplayTextbox.Values = Nothing
        '
        'useRingLimitCheckBox
        '
        resources.ApplyResources(Me.useRingLimitCheckBox, "useRingLimitCheckBox")
        Me.useRingLimitCheckBox.Name = "useRingLimitCheckBox"
        Me.useRingLimitCheckBox.UseVisualStyleBackColor = True
        '
        'ringLimitIntegerTextBox
        '
        resources.ApplyResources(Me.ringLimitIntegerTextBox, "ringLimitIntegerTextBox")
        CType(Me.ringLimitIntegerTextBox, CalteNor.Common.BindingComponents.IntegerTextBox).IntegerValue = 3
        CType(Me.ringLimitIntegerTextBox, CalteNor.Common.BindingComponents.IntegerTextBox).KeyPressEventHandler = Nothing
        CType(Me.ringLimitIntegerTextBox, CalteNor.Common.BindingComponents.IntegerTextBox).MaximumValue = 2147483647
        CType(Me.ringLimitIntegerTextBox, CalteNor.Common.BindingComponents.IntegerTextBox).MinimumValue = 1
        Me.ringLimitIntegerTextBox.Name = "ringLimitIntegerTextBox"
        CType(Me.ringLimitIntegerTextBox, CalteNor.Common.BindingComponents.IntegerTextBox).PasteEventHandler = Nothing
        CType(Me.ringLimitIntegerTextBox, CalteNor.Common.BindingComponents.IntegerTextBox).ValidatingEventHandler = Nothing
        '
        'PictureBox7
        '
        resources.ApplyResources(Me.PictureBox7, "PictureBox7")
        Me.PictureBox7.Image = Global.Aegis.My.Resources.Resources.ring_48x48
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.TabStop = False
        '
        'PlaceRingsPerpendicularCheckBox
        '
        resources.ApplyResources(Me.PlaceRingsPerpendicularCheckBox, "PlaceRingsPerpendicularCheckBox")
        Me.PlaceRingsPerpendicularCheckBox.Name = "PlaceRingsPerpendicularCheckBox"
        Me.PlaceRingsPerpendicularCheckBox.UseVisualStyleBackColor = True
        '
        'StopeLayoutParametersControl2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PlaceRingsPerpendicularCheckBox)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.ringLimitIntegerTextBox)
        Me.Controls.Add(Me.useRingLimitCheckBox)
        Me.Controls.Add(Me.flipLookCheckBox)
        Me.Controls.Add(Me.EndDumpTextbox)
        Me.Controls.Add(Me.StartDumpTextbox)
        Me.Controls.Add(Me.EndAzimuthAngleTextbox)
        Me.Controls.Add(Me.StartAzimuthAngleTextbox)
        Me.Controls.Add(Me.diceCheckBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.endOffsetUnitNumericDisplayTextbox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.startOffsetUnitNumericDisplayTextbox)
        Me.Controls.Add(Me.toeSpacingLabel)
        Me.Controls.Add(Me.burdenUnitNumericDisplayTextbox)
        Me.Name = "StopeLayoutParametersControl2"
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents toeSpacingLabel As Label
    Friend WithEvents burdenUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox
    Friend WithEvents Label1 As Label
    Friend WithEvents startOffsetUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label2 As Label
    Friend WithEvents endOffsetUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents diceCheckBox As CheckBox
    Friend WithEvents flipLookCheckBox As CheckBox
    Friend WithEvents StartAzimuthAngleTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents EndAzimuthAngleTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents StartDumpTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents EndDumpTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents useRingLimitCheckBox As CheckBox
    Friend WithEvents ringLimitIntegerTextBox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents PlaceRingsPerpendicularCheckBox As CheckBox
End Class
