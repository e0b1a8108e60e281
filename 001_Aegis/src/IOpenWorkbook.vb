' Lets an object announce, through an event, that a workbook was opened.
Imports UUBase.Common.UI.Controls.Forms


Public Interface IOpenWorkbook

    Event WorkbookOpened(ByVal sender As Object, ByVal e As OpenWorkbookEventArgs)

End Interface
