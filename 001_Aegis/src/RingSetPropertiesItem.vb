' Builds a two-column property table for a single ring set in a report. Each configured header
' adds a row holding its label and that ring set's value, both rendered with the project's metric
' setting. Headers are restored from a stream as PerRingSetTableHeader objects. They are edited
' through Rows in the property grid or through LaunchEditor, then read by populate to build _data
' before the base class finishes.
Imports DevComponents.AdvTree
Imports UUBase

Public Class RingSetPropertiesItem
    Inherits CustomTableItem

    ''' <summary>The item as the report editor's menus insert it.</summary>
    Public Sub New()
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

    Protected Overrides Sub populate()

        ' With no ring set or no project, the table becomes one row holding one message cell, and
        ' the early return means MyBase.populate does not run.
        If _ringSet Is Nothing Or _project Is Nothing Then
            ReDim _data(0)
            _data(0) = {My.Resources.UI_Strings.str_No_Ring_Set}
            Return
        Else
            Dim d_list As New List(Of String())
            ' Each header yields a row of label and value, so three headers give three rows of two
            ' cells each.
            For Each c As PerRingSetTableHeader In _headers
                d_list.Add({c.getHeader(_project.Metric), c.getValue(_ringSet, _project.Metric)})
            Next

            _data = d_list.ToArray
        End If
        MyBase.populate()
    End Sub

    <ComponentModel.Editor(GetType(PerRingSetTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Rows() As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' The editor is looked up for the PerRingSetTableHeader collection type and must change
        ' _headers in place, since the value EditValue returns is discarded.
        Dim editor As System.Drawing.Design.UITypeEditor = ComponentModel.TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PerRingSetTableHeader)), GetType(System.Drawing.Design.UITypeEditor))
        Dim provider As New RuntimeServiceProvider
        editor.EditValue(provider, provider, _headers)
    End Sub

    <ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Set_Properties_Table
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Ringset_Properties
        End Get
    End Property

End Class
