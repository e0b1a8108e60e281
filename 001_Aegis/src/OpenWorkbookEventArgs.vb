' Event data that hands a workbook identifier from the event's raiser to its handlers.
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Aegis
Imports DevExpress.Diagram.Core
Imports UU_Base.xmlTool
Imports calmeZo.Aegis.Former
Imports calmeZo.Aegis.Base
Imports System.ServiceModel.Security.Tokens
Imports calmeZo.Aegis.Former.LogicManager
Imports System.Reflection.Emit

Public Class OpenWorkbookEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Unvalidated; stays Nothing unless the raiser assigns it.
    ''' </summary>
    Public Property WorkbookToOpen As String
End Class
