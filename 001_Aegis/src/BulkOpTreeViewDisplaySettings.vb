Partial Public Class BulkOpTreeViewDisplaySettings
    Inherits AbstractTreeBasedOptionsForm
    ''' <summary>
    ''' Builds the section for this context, operation and settings, then the form that shows it.
    ''' </summary>
    Public Shared Function Create(ByVal gs As GlobalSettings, ByVal context As BulkOpForm.ContextLevel, ByVal bulkOp As BulkOpForm.BulkOperation, ByVal settings As BulkOpForm.Settings) As BulkOpTreeViewDisplaySettings
        Dim sect = New BulkOpTreeViewDisplaySettingsSection(gs, context, bulkOp, settings)
        Return New BulkOpTreeViewDisplaySettings(gs, sect)
    End Function
End Class
