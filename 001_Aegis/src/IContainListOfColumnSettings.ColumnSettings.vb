Partial Public Interface IContainListOfColumnSettings

  ''' <summary>The settings of each column of the grid, in column order.</summary>
  ReadOnly Property ColumnSettings As List(Of BasicColumnDisplaySettings)

End Interface
