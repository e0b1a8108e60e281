' Options form that shows one bulk-operation display section, which it builds from the given
' context, operation and settings.
Partial Public Class BulkOpTreeViewDisplaySettings
    Inherits AbstractTreeBasedOptionsForm

    ''' <summary>The options form showing the one section given.</summary>
    Public Sub New(ByVal gs As GlobalSettings, ByVal section As BulkOpTreeViewDisplaySettingsSection)
        MyBase.New(gs)
        InitializeComponent()
        _subSections.Add(section)
        AddControls()
    End Sub
    ''' <summary>
    ''' Builds the section first and then passes it to the constructor.
    ''' </summary>
    Public Shared Function Create(ByVal gs As GlobalSettings, ByVal context As BulkOpForm.ContextLevel, ByVal bulkOp As BulkOpForm.BulkOperation, ByVal settings As BulkOpForm.Settings) As BulkOpTreeViewDisplaySettings
        Dim sect = New BulkOpTreeViewDisplaySettingsSection(gs, context, bulkOp, settings)
        Return New BulkOpTreeViewDisplaySettings(gs, sect)
    End Function
End Class
