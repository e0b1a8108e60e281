Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Aegis.UI
Imports calmeZo.Licensing.Client

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#Region "Properties"

#Region "UI"

#End Region

#Region "Licensing"

#End Region

#End Region

End Class
