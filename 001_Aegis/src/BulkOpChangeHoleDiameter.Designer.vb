<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BulkOpChangeHoleDiameter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BulkOpChangeHoleDiameter))
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cmbHoleDiameter = New CalteNor.DrillRigHoleDiameterCombBox(Me.components)
        Me.chkLoaded = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkUnLoaded = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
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
        'cmbHoleDiameter
        '
        resources.ApplyResources(Me.cmbHoleDiameter, "cmbHoleDiameter")
        Me.cmbHoleDiameter.DisplayMember = "Text"
        Me.cmbHoleDiameter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbHoleDiameter.FormattingEnabled = True
        Me.cmbHoleDiameter.Name = "cmbHoleDiameter"
        Me.cmbHoleDiameter.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chkLoaded
        '
        resources.ApplyResources(Me.chkLoaded, "chkLoaded")
        '
        '
        '
        Me.chkLoaded.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkLoaded.Name = "chkLoaded"
        Me.chkLoaded.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chkUnLoaded
        '
        resources.ApplyResources(Me.chkUnLoaded, "chkUnLoaded")
        '
        '
        '
        Me.chkUnLoaded.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkUnLoaded.Name = "chkUnLoaded"
        Me.chkUnLoaded.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'BulkOpChangeHoleDiameter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.chkUnLoaded)
        Me.Controls.Add(Me.chkLoaded)
        Me.Controls.Add(Me.cmbHoleDiameter)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "BulkOpChangeHoleDiameter"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmbHoleDiameter As CalteNor.DrillRigHoleDiameterCombBox
    Friend WithEvents chkLoaded As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkUnLoaded As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX

End Class
