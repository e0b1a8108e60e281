' Grid combo-box column whose cells are edited with the SurveyedHole multi-column drop-down in
' place of the default editor.
Imports Aegis.StromaSuperGrid.CellEditor

Namespace StromaSuperGrid.Columns
Public Class SurveyedHole_ComboColumn
    Inherits CalteNor.StromaSuperGrid.Columns.ColumnComboBox

    Public Sub New(ByVal text As String, ByVal dataSource As System.ComponentModel.BindingList(Of Object))
        MyBase.New(text, dataSource)
        MyBase.EditorType = GetType(SurveyedHole_MultiColumnComboBox)
    End Sub
End Class
End Namespace
