Imports System.ComponentModel
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

''' <summary>
''' Shows a table of detonator counts by delay.
''' </summary>
Public Class DetonatorByDelayTable
    Inherits GenericSortableTableItem(Of PerDetonatorByDelayTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>The table of a context (IReportItem.ItemContext as a number), as the report editor's menus insert it.</summary>
    Public Sub New(context As Integer)
        Me.New()
        _context = CType(context, IReportItem.ItemContext)
    End Sub

#Region "Private Variables"
    ''' <summary>
    ''' Selects the source of the counts. It is saved as an Int32 after the version number.
    ''' </summary>
    Private _context As IReportItem.ItemContext
    Private _CURRENT_VERSION As Integer = 2
#End Region

#Region "Constructors"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Gets the columns collection.
    ''' </summary>
    ''' <value>Returns the sorted columns collection.</value>
    <Editor(GetType(PerDetonatorByDelayTableHeader.CollectionEditor), GetType(Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property


    ''' <summary>
    ''' The context of this table.
    ''' </summary>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property

    ''' <summary>
    ''' The NAME of this table.
    ''' </summary>
    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Detonator_Table_by_Delay
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Handles when a delay header is updated, resetting its rounding when its unit changes.
    ''' </summary>
    Private Sub Headers_updated(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of TableHeader).ElementPropertyChangedEventArgs)
        ' DirectCast throws if the changed element is not a PerDetonatorByDelayTableHeader.
        Dim changed_header = DirectCast(e.Element, PerDetonatorByDelayTableHeader)
        ' A unit change on any other column leaves its rounding as it is.
        If changed_header.ColumnValue = PerDetonatorByDelayTableHeader.TableField.DelayNumber OrElse changed_header.ColumnValue = PerDetonatorByDelayTableHeader.TableField.Delay Then
            If e.PropertyName = "MeasureIn" Then changed_header.RoundTo = 1 ' reset the milliseconds precision from field down to 1 so the number is an integer.
        End If
    End Sub

    ''' <summary>
    ''' 6/5/2017 - Added CType because it is lost in the stream and needs to be re-created.
    ''' </summary>
    Public Overrides Sub LaunchEditor()
        With CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerDetonatorByDelayTableHeader)), GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
            Dim sp As New RuntimeServiceProvider
            .EditValue(sp, sp, _headers)
        End With
    End Sub


    ''' <summary>
    ''' Gets the text shown in the totals row for a column whose total is not calculated.
    ''' </summary>
    ''' <param name="columnIndex">The column index</param>
    ''' <returns>The total label for the detonator column, an empty string for delay columns, otherwise Nothing</returns>
    ''' <remarks>
    '''     10/6/2017 - Add a "total" field to the end of every column.
    ''' </remarks>
    Public Overrides Function GetNonCalculatedTotalValue(columnIndex As Integer) As String
        Dim TFH As PerDetonatorByDelayTableHeader

        ' An index outside the header list returns Nothing instead of throwing.
        If columnIndex < 0 OrElse columnIndex >= _headers.Count Then Return Nothing

        TFH = TryCast(_headers(columnIndex), PerDetonatorByDelayTableHeader)

        If TFH Is Nothing Then Return Nothing

        If TFH.ColumnValue = PerDetonatorByDelayTableHeader.TableField.Detonator Then Return My.Resources.UI_Strings.str_Total

        ' Both delay columns return an empty string rather than Nothing. Any column not matched
        ' here returns Nothing.
        If TFH.ColumnValue = PerDetonatorByDelayTableHeader.TableField.DelayNumber Then Return String.Empty

        If TFH.ColumnValue = PerDetonatorByDelayTableHeader.TableField.Delay Then Return String.Empty

        Return Nothing
    End Function

    ''' <summary>
    ''' 7/14/2017 - Add delay number as second (or later) sort column
    ''' 7/14/2017 - Added hidden-column primary key value 
    ''' </summary>
    Public Overrides Function GetUnformattedObjectRows() As List(Of TableItemRow)
        Dim rows As New List(Of TableItemRow)
        ' Each entry holds a detonator, a delay and a count.
        Dim rawData As New List(Of Tuple(Of Detonator, Double, Integer))
        If Context = IReportItem.ItemContext.Blast Then
            If _blast Is Nothing Then Return rows
            ' Counts are keyed by the detonator and delay pair. For example, 8 of detonator D at
            ' delay 25 and 4 of D at delay 50 give two rows.
            Dim countList As Dictionary(Of Tuple(Of Detonator, Double), Integer) = _blast.GetCountByDetonatorDelay
            For Each kvp In countList
                rawData.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
            Next
        ElseIf Context = IReportItem.ItemContext.RingSet Then
            If _ringSet Is Nothing Then Return rows
            For Each kvp In _ringSet.CountByDetonatorAndDelay
                rawData.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
            Next
        ElseIf Context = IReportItem.ItemContext.Ring Then
            If _ring Is Nothing Then Return rows
            ' With a blast set, the ring's counts are limited to that blast's index.
            Dim countList As Dictionary(Of Tuple(Of Detonator, Double), Integer) = If(_blast Is Nothing, RingEntityCalculations.GetCountByDetonatorAndDelay(_ring), RingEntityCalculations.GetCountByDetonatorAndDelay(_ring, _blast.Index))
            For Each kvp In countList
                rawData.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
            Next
        ElseIf Context = IReportItem.ItemContext.Scenario Then
            If _scenario Is Nothing Then Return rows
            ' Ring sets are not merged, so the same detonator and delay in two ring sets gives two
            ' rows.
            For Each rs In _scenario.RingSets
                For Each kvp In rs.CountByDetonatorAndDelay
                    rawData.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
                Next
            Next
        Else
            If _project Is Nothing Then Return rows
            For Each sc In _project.Scenarios
                For Each rs In sc.RingSets
                    For Each kvp In rs.CountByDetonatorAndDelay
                        rawData.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
                    Next
                Next
            Next
        End If
        If rawData.Count = 0 Then Return rows
        For Each kvp In rawData
            Dim rowValue(_headers.Count - 1) As Object
            For i As Integer = 0 To _headers.Count - 1
                ' The project's Metric setting is passed for every context, not only the project
                ' context.
                rowValue(i) = CType(_headers(i), PerDetonatorByDelayTableHeader).getValue(kvp.Item1, kvp.Item2, kvp.Item3, _project.Metric)
            Next
            ' The row is keyed by the detonator alone, not by the delay.
            rows.Add(New TableItemRow((rowValue.ToList), kvp.Item1))
        Next
        Return rows
    End Function


    ''' <summary>
    ''' Reads the table settings from the stream.
    ''' </summary>
    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        Dim br As System.IO.BinaryReader
        Dim ver As Integer
        ' Parent settings come first. The order must match writeToStream.
        ReadParentFromStream(inputStream, GetType(PerDetonatorByDelayTableHeader))
        br = New System.IO.BinaryReader(inputStream)
        ver = br.ReadInt32()
        VersionHelpers.CheckVersion(_CURRENT_VERSION, ver, Me.GetType.Name)

        ' Enum.Parse of a numeric string does not reject undefined values. Such a value would
        ' reach the project branch.
        _context = [Enum].Parse(GetType(IReportItem.ItemContext), br.ReadInt32.ToString)

        If ver = 1 Then
            ' Version 1 files hold no sort settings. Detonator is added as the first sort column
            ' and Delay as the second.
            SortingColumns.Add(New SortingColumn(Of PerDetonatorByDelayTableHeader.TableField)(PerDetonatorByDelayTableHeader.TableField.Detonator, True))
            SortingColumns.Add(New SortingColumn(Of PerDetonatorByDelayTableHeader.TableField)(PerDetonatorByDelayTableHeader.TableField.Delay, False))
        End If

        If ver >= 2 Then
            ' Child data is read only when the writer stored True here.
            If br.ReadBoolean Then
                ReadFromChild(inputStream)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Writes the table settings to the stream.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim bw As System.IO.BinaryWriter
        Dim lVersion As Integer
        ' Parent data is written first to match the read order.
        WriteParentToStream(outputStream, saveAsReleaseVersion)

        bw = New System.IO.BinaryWriter(outputStream)
        ' Up to Aegis_2021_2 writes layout 1, Aegis_2021_3 or later writes layout 2, and any release in between
        ' throws.
        If saveAsReleaseVersion <= calmeZo.Aegis.Base.Version.Aegis_2021_2 Then
            lVersion = 1
        ElseIf saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            lVersion = 2
        Else
            Throw New VersionToWriteNotSupportedException(Me)
        End If

        bw.Write(lVersion)

        If lVersion >= 1 Then
            Dim IntContext As Integer = _context
            bw.Write(IntContext)
        End If
        If lVersion >= 2 Then
            ' ReadFromStream checks this flag before it reads the child data.
            bw.Write(True)
            Me.WriteFromChild(outputStream, saveAsReleaseVersion)
        End If
        ' The writer is flushed but not disposed, so the caller's stream stays open.
        bw.Flush()
    End Sub

    'the items name.
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Detonator_by_Delay1
        End Get
    End Property

    'Determines if the filter new item button should be visible.
    Public Overrides Function ShowFiltering() As Boolean
        Return True
    End Function
#End Region

End Class
