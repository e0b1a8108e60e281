' Grid combo-box column whose cells use SurveyedRing_MultiColumnComboBox, so already-paired rings
' appear disabled in its drop-down.
Imports Aegis.StromaSuperGrid.CellEditor

Namespace StromaSuperGrid.Columns
Public Class SurveyedRing_ComboColumn
    Inherits CalteNor.StromaSuperGrid.Columns.ColumnComboBox

    Public Sub New(ByVal text As String, ByVal dataSource As System.ComponentModel.BindingList(Of Object))
        MyBase.New(text, dataSource)
        MyBase.EditorType = GetType(SurveyedRing_MultiColumnComboBox)
    End Sub
End Class
End Namespace
