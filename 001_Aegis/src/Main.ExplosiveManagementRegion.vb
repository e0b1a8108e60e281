Imports DevComponents.DotNetBar.Metro
Imports DevComponents.Editors
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports CalteNor
Imports UU_CAD.VectorKit
Imports Serilog
Imports Serilog.Core
Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#Region "<Explosive Management Events>"

#Region "Print Preview"


#End Region

#Region "Copy To Clipboard"
#End Region

#Region "Settings"

#End Region
#Region "Contact Us"

#End Region



#End Region
End Class
