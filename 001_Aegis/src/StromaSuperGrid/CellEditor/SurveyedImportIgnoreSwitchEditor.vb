Imports CalteNor.StromaSuperGrid.CellEditor

Namespace StromaSuperGrid.CellEditor
    Public Class SurveyedImportIgnoreSwitchEditor
        Inherits GenericSwitch

        Private m_SurveyProperty As String
        Private m_PlannedProperty As String

        Public Overrides Sub InitializeContext(cell As DevComponents.DotNetBar.SuperGrid.GridCell, style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)

            ' Base setup runs first so the visibility set below is not overwritten by it.
            MyBase.InitializeContext(cell, style)

            Dim dataItem = cell.GridRow.DataItem
            If dataItem Is Nothing Then Return
            ' Properties are read by name at run time. A name the data item lacks fails here, not
            ' at compile time.
            Dim surveyValue = CallByName(dataItem, m_SurveyProperty, CallType.Get)
            Dim plannedValue = CallByName(dataItem, m_PlannedProperty, CallType.Get)
            ' The switch shows only for a row with a surveyed value and no planned value.
            cell.Visible = (surveyValue IsNot Nothing AndAlso plannedValue Is Nothing)
        End Sub

        Public Class InputArguments

            Public Property SwitchArgs As CalteNor.StromaSuperGrid.CellEditor.GenericSwitch.InputArguments
            Public Property Survey As String
            Public Property Planned As String

        End Class
    End Class
End Namespace
