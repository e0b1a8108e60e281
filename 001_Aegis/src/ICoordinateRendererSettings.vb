' Declares a pair of calls that start and stop watching for changes.
Imports UUBase.Common.Components.SettingsEnumerations

Public Interface ICoordinateRendererSettings

    Sub BeginMonitoringChanges()
    Sub StopMonitoringChanges()

End Interface
