' Provides a switch editor for survey import rows that shows the switch only when a row has a
' surveyed value and no planned value. The two property names arrive through InputArguments. They
' are resolved late, by name, on each row's data item when the grid prepares the cell.
Imports CalteNor.StromaSuperGrid.CellEditor

Namespace StromaSuperGrid.CellEditor
    Public Class SurveyedImportIgnoreSwitchEditor
        Inherits GenericSwitch

        ''' <summary>
        ''' These are property names on the row's data item. The parameterless constructor leaves
        ''' them Nothing, which makes InitializeContext keep whatever visibility the base set.
        ''' </summary>
        Private m_SurveyProperty As String
        Private m_PlannedProperty As String

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The grid creates the editor from the column's EditorParams: the switch texts and the two
        ''' property names read from each row's data item.
        ''' </summary>
        Public Sub New(args As InputArguments)
            MyBase.New()
            ' Passing Nothing gives the same unconfigured editor as New().
            If args Is Nothing Then Return
            m_SurveyProperty = args.Survey
            m_PlannedProperty = args.Planned
            If args.SwitchArgs IsNot Nothing Then
                Me.OnText = args.SwitchArgs.OnText
                Me.OffText = args.SwitchArgs.OffText
            End If
        End Sub

        Public Overrides Sub InitializeContext(cell As DevComponents.DotNetBar.SuperGrid.GridCell, style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)

            MyBase.InitializeContext(cell, style)

            Dim dataItem = cell.GridRow.DataItem
            ' The base runs first so the switch is set up before visibility is decided. A missing
            ' data item or property name skips the visibility decision.
            If dataItem Is Nothing OrElse String.IsNullOrEmpty(m_SurveyProperty) OrElse String.IsNullOrEmpty(m_PlannedProperty) Then Return
            ' CallByName uses late binding, so the names must match readable properties on the
            ' data item's runtime type or the call throws.
            Dim surveyValue = CallByName(dataItem, m_SurveyProperty, CallType.Get)
            Dim plannedValue = CallByName(dataItem, m_PlannedProperty, CallType.Get)
            ' Example: a survey value with planned Nothing makes the cell visible, while both set,
            ' or survey Nothing, hides it.
            cell.Visible = (surveyValue IsNot Nothing AndAlso plannedValue Is Nothing)
        End Sub

        ''' <summary>
        ''' The parameterless form leaves every property Nothing, which gives an editor with no
        ''' texts and no hiding.
        ''' </summary>
        Public Class InputArguments

            Public Sub New()
            End Sub

            Public Sub New(onText As String, offText As String, onColor As System.Drawing.Color, offColor As System.Drawing.Color,
                           survey As String, planned As String)
                ' This bundles the display texts and colors into the base switch's own argument
                ' type, and the editor's constructor reads the texts from it.
                SwitchArgs = New CalteNor.StromaSuperGrid.CellEditor.GenericSwitch.InputArguments() With {
                    .OnText = onText, .OffText = offText, .OnColor = onColor, .OffColor = offColor}
                Me.Survey = survey
                Me.Planned = planned
            End Sub

            Public Property SwitchArgs As CalteNor.StromaSuperGrid.CellEditor.GenericSwitch.InputArguments
            Public Property Survey As String
            Public Property Planned As String

        End Class
    End Class
End Namespace
