' Builds a table with totals, in ring-set context, listing every point of the ring set's reference
' line as one row. getRows reads the points of _ringSet.ReferenceLine as a PiecewiseLinearPath3
' and fills each cell from the getValue of the matching
' PerReferenceLineCoordinateTableHeader_DEPRECATED column. getError reports a missing ring set, a
' missing reference line, a missing points list or an empty points list. It returns Nothing once
' all are present, and those are the conditions getRows reads without checking. Headers are
' restored from a stream as that header type and edited in place through LaunchEditor.
Imports System.ComponentModel
Imports UUBase

Public Class ReferenceLineCoordinateTableItem_DEPRECATED
    Inherits CustomTableWithTotalsItem

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerReferenceLineCoordinateTableHeader_DEPRECATED, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ' Restores each header as PerReferenceLineCoordinateTableHeader_DEPRECATED, the type
        ' getRows casts every header to.
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerReferenceLineCoordinateTableHeader_DEPRECATED))
    End Sub

    <Editor(GetType(PerReferenceLineCoordinateTableHeader_DEPRECATED.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' Looks the editor up through TypeDescriptor by the typed header collection and edits
        ' _headers directly, with one RuntimeServiceProvider as both context and provider.
        Dim editor As Drawing.Design.UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PerReferenceLineCoordinateTableHeader_DEPRECATED)), GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
        Dim p As New RuntimeServiceProvider
        editor.EditValue(p, p, _headers)
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Reference_Line_Coordinate_Table
        End Get
    End Property

#Region "   Rows"

    Protected Overrides Function getRows() As String()()
        Dim rows As List(Of String()) = New List(Of String())
        Dim row() As String = Nothing
        ReDim row(_headers.Count - 1)

        ' The reference line must be a PiecewiseLinearPath3, since CType throws for any other
        ' type; a null points list would throw in the loop.
        Dim coordinates As IList(Of UUBase.Common.Math.Geometry.Point3) = CType(_ringSet.ReferenceLine, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points
        For Each coordinate As UUBase.Common.Math.Geometry.Point3 In coordinates
            ' Each point gets its own array, since rows holds references and a shared array would
            ' repeat the last point in every row.
            ReDim row(_headers.Count - 1)
            For c As Integer = 0 To _headers.Count - 1
                ' _project.Metric is passed as the projectIsBaseUnits flag. For example, columns x
                ' and z over a line of 4 points give 4 rows of two formatted cells, with no header
                ' row added here.
                row(c) = CType(_headers(c), PerReferenceLineCoordinateTableHeader_DEPRECATED).getValue(coordinate, _project.Metric)
            Next
            rows.Add(row)
        Next

        Return rows.ToArray
    End Function

#End Region

#Region "   Error Handling"

    Protected Overrides Function getError() As String
        Select Case True
            Case _ringSet Is Nothing
                Return My.Resources.UI_Strings.str_No_Ring_Set
            Case Else
                ' OrElse stops before the cast and the points read when there is no reference
                ' line.
                If _ringSet.ReferenceLine Is Nothing OrElse CType(_ringSet.ReferenceLine, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points Is Nothing Then Return My.Resources.UI_Strings.str_No_Reference_Line
                ' An empty points list gets the same no-reference-line message, since it would
                ' produce a table with no rows.
                If CType(_ringSet.ReferenceLine, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points.Count = 0 Then Return My.Resources.UI_Strings.str_No_Reference_Line
        End Select

        ' Nothing means no error was found.
        Return Nothing
    End Function

#End Region

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Reference_Line_Coordinate_Table
        End Get
    End Property
End Class
