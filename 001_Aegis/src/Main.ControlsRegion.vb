Option Explicit On
Imports System.net.Mail
Imports System.Web.Mail
Imports System.Web.Services.Protocols
Imports System.IO.Compression
Imports Aegis.Delegates
Imports Aegis.UI
Imports DevComponents.DotNetBar
Imports Lansaren.Api
Imports Lansaren.Data.FormatConversion
Imports calmeZo.Utilities.Xml_Serializer
Imports UUBase.PiscesDB
Imports CalteNor
Imports CalteNor.Geometry
Imports System.Data.SqlClient
Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


#Region "Controls"
#End Region


End Class
