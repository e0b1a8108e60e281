' Disables drop-down entries in the surveyed-hole combo box when their planned or surveyed hole is
' already paired in a grid row, so an already matched hole cannot be picked again.
Imports CalteNor.StromaSuperGrid.CellEditor
Imports UUBase.Common.Core

Namespace StromaSuperGrid.CellEditor

    Public Class SurveyedHole_MultiColumnComboBox : Inherits CellEditor_MultiColumnComboBox

        Public Sub New(args As MultiColumnComboBoxInputArgument)
            MyBase.New(args)
        End Sub

        Protected Overrides Sub ComboBox_RowInDropDownCreated(sender As Object, e As DevComponents.DotNetBar.Controls.DataNodeEventArgs)
            ' Entries whose data item is not a HoleMatch stay enabled.
            Dim row = TryCast(e.DataItem, SureveyedHoles.HoleMatch)
            If row Is Nothing Then Return
            Dim currentPlanned As Hole = row.PlannedHole
            Dim currentSurvey As Hole = row.SurveyedHole

            ' The loop scans the editor cell's own panel rows, and DirectCast expects every row's
            ' data item to be a HoleMatch. The first row that matches disables the node and ends
            ' the scan.
            For Each gridRow As DevComponents.DotNetBar.SuperGrid.GridRow In EditorCell.GridPanel.Rows
                Dim holeMatch = DirectCast(gridRow.DataItem, SureveyedHoles.HoleMatch)
                ' Example: an entry with planned Id P1 and no survey, and a grid row holding
                ' planned P1 with surveyed S3, so the first branch disables the entry.
                If currentPlanned IsNot Nothing AndAlso holeMatch.PlannedHole IsNot Nothing AndAlso String.Equals(holeMatch.PlannedHole.Id, currentPlanned.Id) AndAlso holeMatch.SurveyedHole IsNot Nothing Then
                    e.Node.Enabled = False
                    Return
                ElseIf currentSurvey IsNot Nothing AndAlso holeMatch.SurveyedHole IsNot Nothing AndAlso String.Equals(holeMatch.SurveyedHole.Id, currentSurvey.Id) AndAlso holeMatch.PlannedHole IsNot Nothing Then
                    e.Node.Enabled = False
                    Return
                End If
            Next
        End Sub

    End Class

End Namespace
