' Builds a ring report table with one row per radius in the ring's length-by-radius map, plus an
' optional totals row. The headers are read from the stream as PerDiameterTableHeader, and each
' header supplies the text of its own column. getRows passes each radius times 2000, its length
' and the project's metric flag to every header's getValue. getError reports a missing ring when
' either the ring holder or its Ring is Nothing.
Imports UUBase.Common.DataStructures

Public Class DiameterTableItem
    Inherits CustomTableWithTotalsItem

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the parameterless constructor first, so the base is set up before the stream is
        ' read.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerDiameterTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerDiameterTableHeader))
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Ring
        End Get
    End Property

    <ComponentModel.Editor(GetType(PerDiameterTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for a collection of PerDiameterTableHeader, then hands it
        ' _headers, with one RuntimeServiceProvider acting as both the context and the service
        ' provider.
        Dim e As System.Drawing.Design.UITypeEditor = CType(ComponentModel.TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerDiameterTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim p As New RuntimeServiceProvider
        e.EditValue(CType(p, ComponentModel.ITypeDescriptorContext), p, _headers)
    End Sub

    Protected Overrides Function getRows() As String()()
        Dim rows As New List(Of String())
        Dim r(_headers.Count - 1) As String
        Dim vals As Generic.Dictionary(Of Double, Double) = _ring.LengthByRadius
        Dim drillVals As List(Of UUBase.Common.Core.DrillRigHoleDiameter) = _ringSet.Drill.AvailableHoleDiameters
        For Each v In vals
            drillVals.Where(Function(d) d.HoleDiameter = v.Key * 2000)
            ' Each row needs a fresh array, because rows keeps a reference to r and would
            ' otherwise show the last row's values in every row.
            ReDim r(_headers.Count - 1)
            For h As Integer = 0 To _headers.Count - 1
                ' Each radius key is scaled by 2000 before it reaches the header; for example, a
                ' key of 0.05 reaches getValue as 100.
                r(h) = CType(_headers(h), PerDiameterTableHeader).getValue(v.Key * 2000, v.Value, _project.Metric)
            Next
            rows.Add(r)
        Next
        ' The totals row asks each header for getTotal over the whole ring, not for a sum of the
        ' rows above.
        If _showTotals Then
            ReDim r(_headers.Count - 1)
            For h As Integer = 0 To _headers.Count - 1
                r(h) = CType(_headers(h), PerDiameterTableHeader).getTotal(_ring, _project.Metric)
            Next
            rows.Add(r)
        End If
        Return rows.ToArray
    End Function


    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Diameter_Table
        End Get
    End Property
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Diameter_Table
        End Get
    End Property

    Protected Overrides Function getError() As String
        If _ring Is Nothing Then Return My.Resources.UI_Strings.str_No_Ring
        If _ring.Ring Is Nothing Then Return My.Resources.UI_Strings.str_No_Ring
        Return Nothing
    End Function
End Class
