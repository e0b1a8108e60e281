' Fills the ring-match combo-box drop-down and greys out choices that would pair a ring twice.
' Each drop-down row holding a RingMatch is checked against every RingMatch in the grid panel that
' owns the edited cell. Drop-down rows with other data are left enabled.
Imports Aegis.SureveyedHoles

Namespace StromaSuperGrid.CellEditor
Public Class SurveyedRing_MultiColumnComboBox
    Inherits CalteNor.StromaSuperGrid.CellEditor.CellEditor_MultiColumnComboBox

    Public Sub New(ByVal args As CalteNor.StromaSuperGrid.CellEditor.MultiColumnComboBoxInputArgument)
        MyBase.New(args)
    End Sub

    Protected Overrides Sub ComboBox_RowInDropDownCreated(sender As Object, e As DevComponents.DotNetBar.Controls.DataNodeEventArgs)
        Dim match As RingMatch = TryCast(e.DataItem, RingMatch)
        If match Is Nothing Then
            Return
        End If

        Dim plannedRing As RingEntity = match.PlannedRing
        Dim surveyedRing As RingEntity = match.SurveyedRing

        ' Ids are compared with String.Equals, which is case-sensitive. For example, if the item's
        ' planned ring id is P1 and some grid row already pairs P1 with surveyed ring S3, the item
        ' is disabled. The first hit ends the scan.
        For Each row As DevComponents.DotNetBar.SuperGrid.GridRow In EditorCell.GridPanel.Rows
            Dim otherMatch As RingMatch = CType(row.DataItem, RingMatch)

            If plannedRing IsNot Nothing AndAlso otherMatch.PlannedRing IsNot Nothing AndAlso String.Equals(otherMatch.PlannedRing.Id, plannedRing.Id) AndAlso otherMatch.SurveyedRing IsNot Nothing Then
                e.Node.Enabled = False
                Return
            End If

            If surveyedRing IsNot Nothing AndAlso otherMatch.SurveyedRing IsNot Nothing AndAlso String.Equals(otherMatch.SurveyedRing.Id, surveyedRing.Id) AndAlso otherMatch.PlannedRing IsNot Nothing Then
                e.Node.Enabled = False
                Return
            End If
        Next
    End Sub
End Class
End Namespace
