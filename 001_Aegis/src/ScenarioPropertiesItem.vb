' Builds a two-column property table for the current scenario. Each configured header adds a row
' holding its label and the scenario's value, both rendered with the project's metric setting.
' Headers are restored from a stream as PerScenarioTableHeader objects. They are edited through
' Rows in the property grid or through LaunchEditor, then read by populate to build _data before
' the base class finishes.
Imports DevComponents.AdvTree
Imports System.IO
Imports UUBase

Public Class ScenarioPropertiesItem
    Inherits CustomTableItem

    ''' <summary>The item as the report editor's menus insert it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As Stream)
        MyBase.ReadFromStreamAndReadHeaders(inputStream, GetType(PerScenarioTableHeader))
    End Sub

    ''' <summary>
    ''' Only forwards to the base write, passing the release version through unchanged.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
    End Sub

    Protected Overrides Sub populate()
        ' Without a scenario or a project, the table is one row with one message cell, and the
        ' early return skips MyBase.populate.
        If _scenario Is Nothing Or _project Is Nothing Then
            ReDim _data(0)
            _data(0) = {My.Resources.UI_Strings.str_No_Scenario_Set}
            Return
        Else
            Dim d_list As New List(Of String())
            ' Each header yields a row of label and value, so four headers give four rows of two
            ' cells each.
            For Each c As PerScenarioTableHeader In _headers
                d_list.Add({c.getHeader(_project.Metric), c.getValue(_scenario, _project.Metric)})
            Next

            _data = d_list.ToArray
        End If
        MyBase.populate()
    End Sub

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Scenario_Properties_Table
        End Get
    End Property

    <ComponentModel.Editor(GetType(PerScenarioTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Rows() As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for the PerScenarioTableHeader collection type and lets
        ' it change _headers in place, since the value EditValue returns is discarded.
        Dim editor As System.Drawing.Design.UITypeEditor = ComponentModel.TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PerScenarioTableHeader)), GetType(System.Drawing.Design.UITypeEditor))
        Dim provider As New RuntimeServiceProvider
        editor.EditValue(provider, provider, _headers)
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Scenario_Properties
        End Get
    End Property

End Class
