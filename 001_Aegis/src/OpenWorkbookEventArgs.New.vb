''' <summary>The rest of OpenWorkbookEventArgs (OpenWorkbookEventArgs.vb): its constructors.</summary>
Partial Public Class OpenWorkbookEventArgs

    Public Sub New()
    End Sub

    ''' <summary>The workbook file (its full path) to open.</summary>
    Public Sub New(workbookToOpen As String)
        Me.WorkbookToOpen = workbookToOpen
    End Sub

End Class
