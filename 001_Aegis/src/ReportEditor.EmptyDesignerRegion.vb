Imports System.Math
Imports System.Management
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports DevExpress.DataAccess.Native.Web
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports calmeZo
Imports calmeZo.Tools
Imports calmeZo.Tools.calmeZoTools
Imports calmeZo.UI.Controls
Imports calmeZo.Utilities
Imports Microsoft.VisualBasic.CompilerServices
Imports Newtonsoft.Json
Imports calmeZo.Aegis.Base
Imports CalculationEngine

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass


#Region " Windows Form Designer generated code "

#End Region


End Class
