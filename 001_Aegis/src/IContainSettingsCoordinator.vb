''' <summary>
''' Use this interface to indicate that an object contains a workbook graph type (ICoordinateRendererSettings)
''' </summary>
Public Interface IContainSettingsCoordinator
    ''' <summary>
    ''' Read-only, so holders expose the coordinator but callers cannot replace it.
    ''' </summary>
    ReadOnly Property Coordinator As ICoordinateRendererSettings
End Interface
