Namespace Serialization
''' <summary>
''' Data package class for <seealso cref="Aegis.PrimingRuleGridDisplaySettings"/>.
''' </summary>
Public Class PrimingRuleGridDisplaySettingsDP
    ''' <summary> General column sort settings. A dictionary of the column name and the priority of sort order. </summary>
    Public Property ColumnSortDictionary As Dictionary(Of String, Integer)

    ''' <summary> Settings for the measurement unit, e.g. meter. </summary>
    Public Property Units As Integer
    ''' <summary> Number of decimal places displayed. </summary>
    Public Property DecimalDigits As Integer
    ''' <summary> If all the Trailing zeros should be displayed. Trailing Zeroes means the 0 at the end after the decimal places. </summary>
    Public Property ShowTrailingZeros As Boolean

    ''' <summary> The name of the Grid Column upon which the sort data is coming from. It will be one of the column names. </summary>
    Public Property SortingColumn As String

    ''' <summary> Creates a data package that contains all the required information. </summary>
    Public Shared Function GetDataPackage(p As Aegis.PrimingRuleGridDisplaySettings) As PrimingRuleGridDisplaySettingsDP
        Dim dp As New PrimingRuleGridDisplaySettingsDP
        dp.ColumnSortDictionary = New Dictionary(Of String, Integer)
        ' A missing source dictionary makes this test false, as does an empty one. The package
        ' then always gets an empty dictionary, never Nothing.
        If (p.ColumnSortDictionary?.Count > 0) Then
            For Each keyvalue As KeyValuePair(Of String, DevComponents.DotNetBar.SuperGrid.SortDirection) In p.ColumnSortDictionary
                ' Sort directions are stored as their integer value so the package holds only
                ' plain data.
                dp.ColumnSortDictionary.Add(keyvalue.Key, CInt(keyvalue.Value))
            Next
        End If

        dp.DecimalDigits = p.DisplayedDigits
        dp.ShowTrailingZeros = p.ShowTrailingZeros
        dp.Units = p.Units

        dp.SortingColumn = p.SortingColumn

        Return dp
    End Function

    ''' <summary> Returns a PrimingRuleGridDisplaySettings loaded from the data package. </summary>
    Public Shared Function LoadFromDataPackage(dp As PrimingRuleGridDisplaySettingsDP) As Aegis.PrimingRuleGridDisplaySettings
        ' A missing package gives Nothing, not a settings object with defaults.
        If dp Is Nothing Then
            Return Nothing
        End If

        Dim settings As New PrimingRuleGridDisplaySettings()

        settings.ColumnSortDictionary = New Dictionary(Of String, DevComponents.DotNetBar.SuperGrid.SortDirection)
        If dp.ColumnSortDictionary?.Count > 0 Then
            For Each kvp In dp.ColumnSortDictionary
                ' A stored integer with no SortDirection member is skipped. Only that column loses
                ' its sort entry, and the rest of the load goes on.
                If [Enum].IsDefined(GetType(DevComponents.DotNetBar.SuperGrid.SortDirection), kvp.Value) Then
                    settings.ColumnSortDictionary.Add(kvp.Key, CType(kvp.Value, DevComponents.DotNetBar.SuperGrid.SortDirection))
                End If
            Next
        End If

        settings.DisplayedDigits = dp.DecimalDigits
        settings.ShowTrailingZeros = dp.ShowTrailingZeros
        settings.SortingColumn = dp.SortingColumn
        ' An unknown unit integer falls back to Meters instead of failing the load.
        If [Enum].IsDefined(GetType(CalteNor.AwesomeGridEnumerations.GridUnits), dp.Units) Then
            settings.Units = CType(dp.Units, CalteNor.AwesomeGridEnumerations.GridUnits)
        Else
            settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        End If

        Return settings
    End Function

    ''' <summary>
    ''' Full type name of the settings class this package converts.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(PrimingRuleGridDisplaySettings).FullName}
    End Function
End Class
End Namespace
