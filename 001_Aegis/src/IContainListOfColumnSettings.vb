' Describes a bindable object that holds the grid units and reports whether units can be set per
' column, raising an event when that flag changes.
Imports UUBase.Common.UI.Controls.DataGrid
Imports UUBase.Common.Core.Types
Imports UUBase.Common.Core.Interfaces
Partial Public Interface IContainListOfColumnSettings
    Inherits IBindableObject

#Region "Public Events"

  Delegate Sub ColumnSpecificUnitsEnabledChangedEventHandler(ByVal sender As Object)

  Event ColumnSpecificUnitsEnabledChanged As ColumnSpecificUnitsEnabledChangedEventHandler

#End Region

  Property Units As CalteNor.AwesomeGridEnumerations.GridUnits
  ReadOnly Property ColumnSpecificUnitsEnabled As Boolean


End Interface
