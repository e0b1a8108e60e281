Imports System.ComponentModel
Imports calmeZo.Aegis.Base

Public Class BlastSummaryTableItem
    Inherits CustomTableWithTotalsItem

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerBlastTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerBlastTableHeader))
    End Sub


#Region "Properties"
    ''' <summary>
    ''' The columns share the per-blast header type with the blast properties table, so the same
    ''' header editor applies.
    ''' </summary>
    <[Editor](GetType(PerBlastTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns() As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' This method benefits a great deal from using some code stolen from:
        '    http://www.codeproject.com/Articles/19561/PropertyGrid-Editing-Collections-in-Place#Launch
        ' The UITypeEditor class report the IEnumerable object 
        ' it is responsible for editing and provides a  
        ' method to edit objects in a list control. 
        Dim serviceProvider As New RuntimeServiceProvider()
        ' The returned value of EditValue is ignored, so the editor must change _headers in place.
        Dim Editor = CType(TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PerBlastTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Editor.EditValue(serviceProvider, serviceProvider, _headers)
    End Sub

#End Region 'Properties

    Protected Overrides Function getRows() As String()()

        ' Populate the table with data:
        Dim rows As New List(Of String())

        ' Populate the 'rows':
        For Each blast As Blast In _scenario.Blasts
            ' There is one cell per header, and cells follow the header order. Every header must
            ' be a PerBlastTableHeader or the cast below throws.
            Dim row(_headers.Count - 1) As String

            ' Populate the 'columns':
            For colIndex As Integer = 0 To _headers.Count - 1
                row(colIndex) = CType(_headers(colIndex), PerBlastTableHeader).getValue(blast, _project.Metric)
            Next

            rows.Add(row)
        Next

        ' The totals row is appended after all blast rows, so it is always the last row. A
        ' scenario with no blasts still gets a totals row.
        If _showTotals Then

            Dim totalRow(_headers.Count - 1) As String

            For totalIndex As Integer = 0 To _headers.Count - 1
                totalRow(totalIndex) = CType(_headers(totalIndex), PerBlastTableHeader).getTotal(_scenario, _project.Metric)
            Next

            rows.Add(totalRow)
        End If

        Return rows.ToArray()
    End Function

    Protected Overrides Function getError() As String
        ' Check for a project/scenario
        If _scenario Is Nothing Or _project Is Nothing Then
            ' Returning Nothing means the table can be built, and getRows then relies on both
            ' _scenario and _project being set.
            Return My.Resources.UI_Strings.str_No_Project_or_Scenario
        End If

        ' No error was found
        Return Nothing
    End Function

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_Summary_Table
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_Summary_Table
        End Get
    End Property
End Class
