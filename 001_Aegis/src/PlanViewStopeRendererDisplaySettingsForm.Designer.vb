<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlanViewStopeRendererDisplaySettingsForm
    Inherits AbstractTreeBasedOptionsForm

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

    Private components As System.ComponentModel.IContainer

#Region "    *****     Windows Form Designer generated code    *****"

    '''<summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    '''</summary>
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanViewStopeRendererDisplaySettingsForm))
        Me.SuspendLayout()
        '
        'lable_title
        '
        Me.lable_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        '
        'PlanViewStopeRendererDisplaySettingsForm
        '
        Me.Name = "PlanViewStopeRendererDisplaySettingsForm"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
