Namespace Forms.Create_New_RingSet
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RestoreRingSetParametersButton2

    Inherits DevComponents.DotNetBar.ButtonItem

#Region " Component Designer generated code "


    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RestoreRingSetParametersButton2))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.SuperTooltip1.SetSuperTooltip(Me, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("SupportButton.Text1"), resources.GetString("SupportButton.Text2"), resources.GetString("SupportButton.Text3"), CType(resources.GetObject("SupportButton.Text4"), System.Drawing.Image), CType(resources.GetObject("SupportButton.Text5"), System.Drawing.Image), CType(resources.GetObject("SupportButton.Text6"), DevComponents.DotNetBar.eTooltipColor)))

    End Sub

#End Region

End Class
End Namespace
