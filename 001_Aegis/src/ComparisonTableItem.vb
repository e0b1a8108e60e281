' Builds a report table of scenario comparisons for the current project. populate asks getError
' whether a project is set, then stacks the heading row from getHeader on top of one row per
' comparison from getRows. Each cell comes from the matching column header. Columns are edited in
' place through LaunchEditor or a property grid, and are read back from a stream as comparison
' headers, which the cast in getRows depends on.
Imports System.ComponentModel
Imports Aegis.CostModelTableItemHelper
Imports Aegis.ProjectTree
Imports UUBase

Public Class ComparisonTableItem : Inherits CustomTableItem

    ''' <summary>The item as the report editor's menus insert it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the parameterless constructor first, so base initialisation is done before the
        ' stream replaces headers and settings.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as ComparisonTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(ComparisonTableHeader))
    End Sub

    ''' <summary>
    ''' Makes a property grid open the comparison header collection editor for this list.
    ''' </summary>
    <Editor(GetType(ComparisonTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' Fetches the editor registered for a collection of comparison headers and lets it change
        ' _headers in place, with one RuntimeServiceProvider serving as both the descriptor
        ' context and the service provider.
        Dim uiTypeEditor As System.Drawing.Design.UITypeEditor = TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of ComparisonTableHeader)), GetType(System.Drawing.Design.UITypeEditor))
        Dim service = New RuntimeServiceProvider()
        uiTypeEditor.EditValue(service, service, _headers)
    End Sub

    ''' <summary>
    ''' Expects _project to be set, which populate checks first. With no comparisons this
    ''' returns an empty array, leaving only the heading row.
    ''' </summary>
    ''' <summary>Whether the licence of the program allows scenario comparisons (no licence: no).</summary>
    Private Function HasComparisonLicense() As Boolean
        ' Read anew for every cell, so a missing project, settings or licence all count as not
        ' allowed.
        Dim license = _project?.GlobalSettings?.License
        Return license IsNot Nothing AndAlso license.AllowComparisons
    End Function

    ''' <summary>
    ''' One row per comparison, one cell per column in column order. Example: three columns and two
    ''' comparisons without the licence give {notice, "", ""} and {"", "", ""}, since only the first
    ''' comparison's first cell carries the notice.
    ''' </summary>
    Protected Overridable Function getRows() As String()()
        Dim rows As List(Of String()) = Nothing
        If True Then
            Dim row As String() = Nothing
            If True Then
                rows = New List(Of String())()
            End If

            row = New String(_headers.Count - 1) {}

            For Each comparison In _project.Comparisons
                row = New String(_headers.Count - 1) {}

                For i = 0 To _headers.Count - 1
                    If HasComparisonLicense() Then
                        ' DirectCast needs every header to be a ComparisonTableHeader; any other
                        ' TableHeader throws InvalidCastException here.
                        row(i) = DirectCast(_headers(i), ComparisonTableHeader).getValue(comparison, _project.Metric)
                    Else
                        row(i) = If(i = 0 AndAlso comparison Is _project.Comparisons.First(), My.Resources.UI_Strings.str_No_License, "")
                    End If
                Next

                rows.Add(row)
            Next
        End If

        Return rows.ToArray()
    End Function

    ''' <summary>
    ''' Nothing means no error to populate; only a missing project yields a message.
    ''' </summary>
    Protected Overridable Function getError() As String
        Dim error_str As String = String.Empty
        If True Then
            If _project Is Nothing Then
                error_str = My.Resources.UI_Strings.str_No_Project1
            Else
                error_str = Nothing
            End If
        End If

        Return error_str
    End Function

    ''' <summary>
    ''' Reads _project.Metric, so it needs a project.
    ''' </summary>
    Protected Function getHeader() As String()
        Dim headers As String() = Nothing
        If True Then
            headers = New String(_headers.Count - 1) {}
            For i = 0 To _headers.Count - 1
                Dim header As TableHeader = _headers(i)
                headers(i) = header.getHeader(_project.Metric)
            Next
        End If

        Return headers
    End Function

    ''' <summary>
    ''' On error the table becomes one row with one cell holding the message, and it returns before
    ''' MyBase.populate. Otherwise the heading row goes first, then the data rows, and the base runs
    ''' with _data filled.
    ''' </summary>
    Protected NotOverridable Overrides Sub populate()
        Dim _getError As String = getError()

        ' Repeated here because getHeader and getRows read _project, even if an override of
        ' getError returns Nothing.
        If _project Is Nothing Then
            _getError = My.Resources.UI_Strings.str_No_Project1
        End If

        If _getError IsNot Nothing Then
            _data = New String(0)() {}
            _data(0) = New String(0) {}
            _data(0)(0) = _getError
            Return
        Else
            Dim rows As List(Of String()) = New List(Of String())()
            rows.Add(getHeader())
            rows.AddRange(getRows())

            _data = rows.ToArray()
        End If

        MyBase.populate()
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Project
        End Get
    End Property

    ''' <summary>
    ''' tableName and ItemName return the same resource string.
    ''' </summary>
    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Comparison_Table
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Comparison_Table
        End Get
    End Property
End Class
