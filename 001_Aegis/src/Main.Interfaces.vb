Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Layout
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports DevExpress.Charts.Native
Imports DevExpress.Spreadsheet
Imports IREDES.RingsValidator
Imports calmeZo
Imports calmeZo.IO
Imports calmeZo.UI
Imports calmeZo.Utilities
Imports calmeZo.UI.Controls
Imports calmeZo.UI.Converter
Imports System.Security
Imports calmeZo.Aegis.Controls
Imports System.ServiceModel
Imports System.Management
Imports calmeZo.Aegis.Service
Imports calmeZo.Database
Imports calmeZo.Aegis.Presentation
Imports Stroma.Grid
Imports DevExpress.Pdf

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm
    Implements System.ComponentModel.INotifyPropertyChanged

End Class
