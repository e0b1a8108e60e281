<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BulkOpSplitCharge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BulkOpSplitCharge))
        Me.DistanceFromCollarTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox()
        Me.StemmingLengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'DistanceFromCollarTextbox
        '
        resources.ApplyResources(Me.DistanceFromCollarTextbox, "DistanceFromCollarTextbox")
        Me.DistanceFromCollarTextbox.DefaultUnit = ""
        Me.DistanceFromCollarTextbox.DisplayBaseUnits = True
        Me.DistanceFromCollarTextbox.IsEditable = True
        Me.DistanceFromCollarTextbox.MinMaxCompare = Nothing
        Me.DistanceFromCollarTextbox.Name = "DistanceFromCollarTextbox"
        Me.DistanceFromCollarTextbox.NumericTextBoxWidth = 55
        Me.DistanceFromCollarTextbox.RoundingProvider = Nothing
        Me.DistanceFromCollarTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.DistanceFromCollarTextbox.Units = Nothing
        Me.DistanceFromCollarTextbox.Values = Nothing
        '
        'StemmingLengthTextbox
        '
        resources.ApplyResources(Me.StemmingLengthTextbox, "StemmingLengthTextbox")
        Me.StemmingLengthTextbox.DefaultUnit = ""
        Me.StemmingLengthTextbox.DisplayBaseUnits = True
        Me.StemmingLengthTextbox.IsEditable = True
        Me.StemmingLengthTextbox.MinMaxCompare = Nothing
        Me.StemmingLengthTextbox.Name = "StemmingLengthTextbox"
        Me.StemmingLengthTextbox.NumericTextBoxWidth = 55
        Me.StemmingLengthTextbox.RoundingProvider = Nothing
        Me.StemmingLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.StemmingLengthTextbox.TextboxEnabled = True
        Me.StemmingLengthTextbox.Units = Nothing
        Me.StemmingLengthTextbox.Value = 0R
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        Me.LabelX2.WordWrap = True
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        Me.LabelX1.WordWrap = True
        '
        'BulkOpSplitCharge
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DistanceFromCollarTextbox)
        Me.Controls.Add(Me.StemmingLengthTextbox)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "BulkOpSplitCharge"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DistanceFromCollarTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox
    Friend WithEvents StemmingLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX

End Class
