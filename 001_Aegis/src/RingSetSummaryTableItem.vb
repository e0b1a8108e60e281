' Builds a scenario-wide table with one row per ring set and one column per configured header,
' optionally followed by a totals row. Headers are restored as PerRingSetTableHeader objects and
' edited through Columns in the property grid or through LaunchEditor. getError reports a missing
' project or scenario, and getRows fills the cells using the project's metric setting.
Imports UUBase

Public Class RingSetSummaryTableItem
    Inherits CustomTableWithTotalsItem

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerRingSetTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerRingSetTableHeader))
    End Sub

    <ComponentModel.Editor(GetType(PerRingSetTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns() As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        Dim editor As System.Drawing.Design.UITypeEditor = ComponentModel.TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PerRingSetTableHeader)), GetType(System.Drawing.Design.UITypeEditor))
        Dim provider As New RuntimeServiceProvider
        editor.EditValue(provider, provider, _headers)
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Table
        End Get
    End Property

    ''' <summary>
    ''' Each ring set in the scenario gives one row whose cells come from the headers in order. With
    ''' two ring sets, three headers and totals on, the result is three rows of three cells.
    ''' </summary>
    Protected Overrides Function getRows() As String()()
        Dim d_list As New List(Of String())
        For Each r As RingSet In _scenario.RingSets
            Dim data(_headers.Count - 1) As String
            For column_index As Int32 = 0 To _headers.Count - 1
                ' The cast requires each header to be a PerRingSetTableHeader, the type
                ' ReadFromStream restores them as.
                data(column_index) = CType(_headers(column_index), PerRingSetTableHeader).getValue(r, _project.Metric)
            Next
            d_list.Add(data)
        Next
        ' The totals row is appended last, and each header supplies its total over the whole
        ' scenario rather than one ring set.
        If _showTotals Then
            Dim data(_headers.Count - 1) As String
            For column_index As Int32 = 0 To _headers.Count - 1
                data(column_index) = CType(_headers(column_index), PerRingSetTableHeader).getTotal(_scenario, _project.Metric)
            Next
            d_list.Add(data)
        End If
        Return d_list.ToArray
    End Function

    Protected Overrides Function getError() As String
        ' getRows reads _scenario and _project.Metric, so both must be set. The project is tested
        ' first, so with neither set the no-project message is returned. Nothing means no error.
        If _project Is Nothing Then
            Return My.Resources.UI_Strings.str_No_Project1
        End If
        If _scenario Is Nothing Then
            Return My.Resources.UI_Strings.str_No_Scenario_Set
        End If
        Return Nothing
    End Function

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Ringset_Summary
        End Get
    End Property

End Class
