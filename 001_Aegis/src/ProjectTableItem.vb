' Builds a project-level table whose first row holds the column header texts and whose later rows
' hold one scenario each. populate writes the result into the inherited _data. It asks each
' PerScenarioTableHeader in _headers for its header text and for its value per scenario, both
' using the project's Metric setting. Headers come back from a stream as PerScenarioTableHeader,
' which the casts in populate rely on. LaunchEditor edits the same _headers collection in place.
Imports System.ComponentModel
Imports UUBase

Public Class ProjectTableItem
    Inherits CustomTableItem

    ''' <summary>A table of the project's scenarios, one row each; its headers are its columns.</summary>
    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the parameterless constructor first, so the base is set up the same way as for a
        ' new item before the stream is read.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerScenarioTableHeader, as populate casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ' populate casts every header to PerScenarioTableHeader, so the headers are restored as
        ' that type.
        MyBase.ReadFromStreamAndReadHeaders(inputStream, GetType(PerScenarioTableHeader))
    End Sub

    <Editor(GetType(PerScenarioTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' The editor is found through TypeDescriptor for the typed collection of
        ' PerScenarioTableHeader. It then edits _headers itself, with one RuntimeServiceProvider
        ' serving as both context and service provider.
        Dim editor As Drawing.Design.UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PerScenarioTableHeader)), GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
        Dim p As New RuntimeServiceProvider
        editor.EditValue(p, p, _headers)
    End Sub

#Region "   Populate"

    Protected Overrides Sub populate()
        Dim rows As List(Of String()) = Nothing
        Dim row() As String = Nothing

        Select Case True
            Case _project Is Nothing
                ' With no project, the whole table becomes a single one-cell row holding the
                ' no-project message.
                ReDim _data(0)
                _data(0) = New String() {My.Resources.UI_Strings.str_No_Project1}
                Exit Sub
            Case Else
                rows = New List(Of String())
                ' The header row has one cell per header; with no headers it is an empty array.
                ReDim row(_headers.Count - 1)
                For c As Integer = 0 To _headers.Count - 1
                    row(c) = CType(_headers(c), PerScenarioTableHeader).getHeader(_project.Metric)
                Next
                rows.Add(row)
        End Select

        For Each scenario As Scenario In _project.Scenarios
            ' A fresh array per scenario is needed because rows keeps references; reusing one
            ' array would make every row show the last scenario.
            ReDim row(_headers.Count - 1)
            For c As Integer = 0 To _headers.Count - 1
                row(c) = CType(_headers(c), PerScenarioTableHeader).getValue(scenario, _project.Metric)
            Next
            rows.Add(row)
        Next

        ' For 3 headers and 2 scenarios, _data ends up as 3 rows of 3 cells, the first row holding
        ' the header texts.
        _data = rows.ToArray
    End Sub

#End Region

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Project
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Project_Table
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Project_Table
        End Get
    End Property
End Class
