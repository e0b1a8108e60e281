<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BlastManagementSettingsForm
    Inherits AbstractTreeBasedOptionsForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastManagementSettingsForm))
        Me.SuspendLayout()
        '
        'lable_title
        '
        Me.lable_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lable_title, "lable_title")
        '
        'BlastManagementSettingsForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "BlastManagementSettingsForm"
        Me.ResumeLayout(False)

    End Sub

End Class
