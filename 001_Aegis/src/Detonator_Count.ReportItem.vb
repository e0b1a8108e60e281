Imports System.ComponentModel
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

''' <summary>
''' Shows a table of detonator counts.
''' </summary>
Public Class DetonatorCountTable
    Inherits GenericSortableTableItem(Of PerDetonatorCountTableHeader.TableField)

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
    ''' Selects which of the blast, ring set, ring, scenario or project supplies the counts. It is
    ''' saved as an Int32 after the version number.
    ''' </summary>
    Private _context As IReportItem.ItemContext
    Private _CURRENT_VERSION As Integer = 2

    ''' <summary>
    ''' Gets the columns collection.
    ''' </summary>
    ''' <value>Returns the sorted columns collection.</value>
    <Editor(GetType(PerDetonatorCountTableHeader.CollectionEditor), GetType(Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property
#End Region

#Region "Constructors"
#End Region

#Region "Properties"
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
            Return My.Resources.UI_Strings.str_Blast_Detonator_Table_By_Leg_Length1
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' 6/5/2017 - Added CType because it is lost in the stream and needs to be re-created.
    ''' </summary>
    Public Overrides Sub LaunchEditor()
        With CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerDetonatorCountTableHeader)), GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
            Dim sp As New RuntimeServiceProvider
            .EditValue(sp, sp, _headers)
        End With
    End Sub


    ''' <summary>
    ''' Gets the text shown in the totals row for a column whose total is not calculated.
    ''' </summary>
    ''' <param name="columnIndex">The column index</param>
    ''' <returns>The total label for the detonator column, otherwise Nothing</returns>
    ''' <remarks>
    '''     10/6/2017 - Add a "total" field to the end of every column.
    ''' </remarks>
    Public Overrides Function GetNonCalculatedTotalValue(columnIndex As Integer) As String
        Dim TFH As PerDetonatorCountTableHeader

        ' An index outside the header list returns Nothing instead of throwing.
        If columnIndex < 0 OrElse columnIndex >= _headers.Count Then Return Nothing

        ' TryCast leaves any header of another type as Nothing, so it gets no total label.
        TFH = TryCast(_headers(columnIndex), PerDetonatorCountTableHeader)

        If TFH Is Nothing Then Return Nothing

        ' Only the Detonator column shows the total label. Every other column returns Nothing.
        If TFH.ColumnValue = PerDetonatorCountTableHeader.TableField.Detonator Then Return My.Resources.UI_Strings.str_Total

        Return Nothing

    End Function


    ''' <summary>
    ''' Gets the unformatted rows of detonator counts.
    ''' </summary>
    ''' <returns>Returns the rows.</returns>
    Public Overrides Function GetUnformattedObjectRows() As List(Of TableItemRow)
        Dim rows As New List(Of TableItemRow)
        Dim rawData As New List(Of Tuple(Of Detonator, Integer))
        Dim total As Integer = 0
        ' Any context other than Blast, RingSet, Ring or Scenario falls through to the project
        ' branch.
        If Context = IReportItem.ItemContext.Blast Then
            ' A missing source object gives an empty table, not an error.
            If _blast Is Nothing Then Return rows
            BlastExtensions.GetCountByDetonator(_blast)

            For Each kvp In BlastExtensions.GetCountByDetonator(_blast)
                rawData.Add(New Tuple(Of Detonator, Integer)(kvp.Key, kvp.Value))
                total += kvp.Value
            Next
        ElseIf Context = IReportItem.ItemContext.RingSet Then
            If _ringSet Is Nothing Then Return rows
            For Each kvp In _ringSet.CountByDetonator
                rawData.Add(New Tuple(Of Detonator, Integer)(kvp.Key, kvp.Value))
                total += kvp.Value
            Next
        ElseIf Context = IReportItem.ItemContext.Ring Then
            If _ring Is Nothing Then Return rows
            ' With a blast set, the ring's counts are limited to that blast's index. Otherwise the
            ' whole ring is counted.
            Dim countByDetonator As Dictionary(Of Detonator, Integer) = If(_blast Is Nothing, RingEntityCalculations.GetCountByDetonator(_ring), RingEntityCalculations.GetCountByDetonator(_ring, _blast.Index))
            For Each kvp In countByDetonator
                rawData.Add(New Tuple(Of Detonator, Integer)(kvp.Key, kvp.Value))
                total += kvp.Value
            Next
        ElseIf Context = IReportItem.ItemContext.Scenario Then
            If _scenario Is Nothing Then Return rows
            ' Ring sets are not merged. If ring set A has 10 of detonator D and ring set B has 5,
            ' the table shows two rows for D, one with 10 and one with 5.
            For Each rs In _scenario.RingSets
                For Each kvp In rs.CountByDetonator
                    rawData.Add(New Tuple(Of Detonator, Integer)(kvp.Key, kvp.Value))
                    total += kvp.Value
                Next
            Next
        Else
            If _project Is Nothing Then Return rows
            For Each sc In _project.Scenarios
                For Each rs In sc.RingSets
                    For Each kvp In rs.CountByDetonator
                        rawData.Add(New Tuple(Of Detonator, Integer)(kvp.Key, kvp.Value))
                        total += kvp.Value
                    Next
                Next
            Next
        End If
        If rawData.Count = 0 Then Return rows
        For Each kvp In rawData
            ' One cell per header, in header order. CType throws if a header is not a
            ' PerDetonatorCountTableHeader.
            Dim rowValue(_headers.Count - 1) As Object
            For i As Integer = 0 To _headers.Count - 1
                rowValue(i) = CType(_headers(i), PerDetonatorCountTableHeader).getValue(kvp.Item1, kvp.Item2)
            Next
            ' The detonator is stored as the row's key object.
            rows.Add(New TableItemRow((rowValue.ToList), kvp.Item1))
        Next
        Return rows
    End Function


    ''' <summary>
    ''' Reads the table settings from the stream.
    ''' </summary>
    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        ' Parent settings come first, then this class's data. The order must match writeToStream.
        ReadParentFromStream(inputStream, GetType(PerDetonatorCountTableHeader))
        Dim br As New System.IO.BinaryReader(inputStream)
        Dim ver As Integer = br.ReadInt32()
        VersionHelpers.CheckVersion(_CURRENT_VERSION, ver, Me.GetType.Name)
        ' Enum.Parse of a numeric string does not reject undefined values. Such a value would
        ' reach the project branch when rows are built.
        _context = [Enum].Parse(GetType(IReportItem.ItemContext), br.ReadInt32.ToString)
        ' Version 1 files hold no sort settings, so a sort on the Detonator column is added.
        If ver = 1 Then
            SortingColumns.Add(New SortingColumn(Of PerDetonatorCountTableHeader.TableField)(PerDetonatorCountTableHeader.TableField.Detonator, True))
        End If
        If ver >= 2 Then
            ' Child data is read only when the writer stored True here.
            If br.ReadBoolean Then
                Me.ReadFromChild(inputStream)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Writes the table settings to the stream.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' Parent data is written first to match the read order.
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        Dim bw As System.IO.BinaryWriter
        Dim lVersion As Integer
        bw = New System.IO.BinaryWriter(outputStream)
        ' Up to Aegis_2021_2 writes layout 1, Aegis_2021_3 or later writes layout 2, and any release in between
        ' throws. Layout 2 is version, context, True, then child data.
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
            bw.Write(True)
            Me.WriteFromChild(outputStream, saveAsReleaseVersion)
        End If
        ' The writer is flushed but not disposed, because disposing a BinaryWriter closes the
        ' caller's stream.
        bw.Flush()
    End Sub

    'The items name.
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Detonator_Count
        End Get
    End Property

    'Determines if the filter new item button should be visible.
    Public Overrides Function ShowFiltering() As Boolean
        ' The filter button is always shown for this table.
        Return True
    End Function

#End Region

End Class
