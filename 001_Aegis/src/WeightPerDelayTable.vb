' Builds a report table for one blast that groups its charges by detonation delay and emits one
' text row per distinct delay key, with each cell produced by a per-delay header. getRows runs in
' two passes over the same ring, hole and charge nesting: the first collects the distinct keys,
' and the second collects each key's charges and hands them to every header. Rows are then ordered
' by the sorting columns, and an optional totals row is appended last. The grouping mode, the
' separate-explosives option and the sorting columns are stored in a binary stream after the base
' data, and ReadFromStream must read them in exactly the order writeToStream writes them.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports DevComponents.DotNetBar
Imports Newtonsoft.Json
Imports UU
Imports UU.UnitConversions
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports calmeZo.Utilities.EqualityComparers
Imports calmeZo.Utilities.Serialization.Binary
Imports Version = calmeZo.Aegis.Base.Version

Public Class WeightPerDelayTable
    Inherits CustomTableWithTotalsItem

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        ' Chains to the parameterless constructor first, so the base setup is in place before the
        ' stream is read into this instance.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for the header collection type and edits _headers in
        ' place. The same runtime service provider serves as both the type-descriptor context and
        ' the service provider.
        Dim editor As UITypeEditor = DirectCast(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerWeightPerDelayTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim serviceProvider As New RuntimeServiceProvider
        editor.EditValue(serviceProvider, serviceProvider, _headers)
    End Sub

    ''' <summary>
    ''' Exposes the same collection that LaunchEditor edits; the attribute makes property grids open
    ''' the per-delay header collection editor.
    ''' </summary>
    <Editor(GetType(PerWeightPerDelayTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Weight_Per_Delay_Table
        End Get
    End Property

    ''' <summary>
    ''' Hidden from property grids; the table always reports a blast context.
    ''' </summary>
    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Blast
        End Get
    End Property

    ''' <summary>
    ''' The properties by which we're sorting if any
    ''' </summary>
    Private _sortingColumns As ObservableCollectionWithElementPropertyChanged(Of SortingColumn(Of PerWeightPerDelayTableHeader.TableField))

    ''' <summary>
    ''' The value matches the property name, because it is used both for change notifications and as
    ''' the key for the property settings registered in buildPropertySettingsList.
    ''' </summary>
    Public Const PI_SORTING_COLUMNS = "SortingColumns"

    Public ReadOnly Property SortingColumns As ObservableCollectionWithElementPropertyChanged(Of SortingColumn(Of PerWeightPerDelayTableHeader.TableField))
        Get
            ' Created lazily, so the first access raises a change notification. Both element edits
            ' and add or remove operations go to one handler, so any change to a sort column
            ' reports SortingColumns as changed.
            If _sortingColumns Is Nothing Then
                _sortingColumns = New ObservableCollectionWithElementPropertyChanged(Of SortingColumn(Of PerWeightPerDelayTableHeader.TableField))()
                AddHandler _sortingColumns.ElementPropertyChanged, AddressOf _sortingColumns_CollectionChanged
                AddHandler _sortingColumns.CollectionChanged, AddressOf _sortingColumns_CollectionChanged
                OnPropertyChanged(PI_SORTING_COLUMNS)
            End If
            Return _sortingColumns
        End Get
    End Property

    ''' <summary>
    ''' Takes plain EventArgs so a single method can handle both the element-changed and
    ''' collection-changed events.
    ''' </summary>
    Private Sub _sortingColumns_CollectionChanged(sender As Object, e As EventArgs)
        OnPropertyChanged(PI_SORTING_COLUMNS)
    End Sub

    Private _separateExplosives As Boolean
    Public Const PI_SEPARATE_EXPLOSIVES = "SeparateExplosives"
    Public Property SeparateExplosives As Boolean
        Get
            Return _separateExplosives
        End Get
        Set(value As Boolean)
            _separateExplosives = value
            OnPropertyChanged(PI_SEPARATE_EXPLOSIVES)
        End Set
    End Property

    Private _groupDelays As ChargeDelayGrouping
    Public Const PI_GROUP_DELAYS = "GroupDelays"
    Public Property GroupDelays As ChargeDelayGrouping
        Get
            Return _groupDelays
        End Get
        Set(value As ChargeDelayGrouping)
            _groupDelays = value
            OnPropertyChanged(PI_GROUP_DELAYS)
        End Set
    End Property

    ''' <summary>
    ''' Returns one string array per delay group, each as long as _headers. When totals are enabled,
    ''' a totals row follows the sorted rows.
    ''' </summary>
    Protected Overrides Function getRows() As String()()
        Dim returnList As New List(Of String())

        Dim noRowError As String = String.Empty
        ' Without a blast there is nothing to group, so the result is a single row with the
        ' message in the first cell and Nothing in every other cell.
        If _blast Is Nothing Then
            noRowError = My.Resources.UI_Strings.str_No_blast
        End If
        If Not String.IsNullOrEmpty(noRowError) Then
            Dim entry As String() = New String(_headers.Count - 1) {}
            entry(0) = noRowError
            returnList.Add(entry)
            Return returnList.ToArray()
        End If

        ' Each key is a list of delay times. The list keeps keys distinct under
        ' DoubleListEqualityComparer, in the order their charges are first encountered.
        Dim delayGroupings As New List(Of List(Of Double))
        Select Case GroupDelays
            ' Keys each charge by its earliest prime time; priming points at 25 and 50 give the
            ' key {25}. A null priming point counts as NaN, and Enumerable.Min of doubles returns
            ' NaN when any element is NaN, so such a charge is keyed {NaN}. Charges with no
            ' priming points produce no key.
            Case ChargeDelayGrouping.MinimumDelay
                For Each blastSeg In _blast.RingEntities
                    If blastSeg?.Ring?.Holes Is Nothing Then
                        Continue For
                    End If
                    For Each ringHole In blastSeg.Ring.Holes
                        If ringHole?.Charges Is Nothing Then
                            Continue For
                        End If
                        For Each holeCharge In ringHole.Charges
                            ' Only charges whose BlastId equals this blast's Index count, so
                            ' charges in these rings that belong to other blasts are left out of
                            ' every row.
                            If holeCharge?.primingPoints IsNot Nothing AndAlso holeCharge.BlastId = _blast.Index Then
                                Dim detonationTimes As List(Of Double) = New List(Of Double)
                                For Each detPoint In holeCharge.primingPoints
                                    detonationTimes.Add(If(detPoint?.PrimeTime, Double.NaN))
                                Next
                                If detonationTimes.Count > 0 Then
                                    detonationTimes = New List(Of Double)({detonationTimes.Min})
                                    If Not delayGroupings.Contains(detonationTimes, New DoubleListEqualityComparer) Then
                                        delayGroupings.Add(detonationTimes)
                                    End If
                                End If
                            End If
                        Next
                    Next
                Next
            ' Keys each charge by its distinct prime times in priming-point order; times 25, 50,
            ' 25 give {25, 50}. List.Contains uses Double.Equals, which treats NaN as equal to
            ' NaN, so repeated missing times collapse to one NaN.
            Case ChargeDelayGrouping.AllDelays
                For Each blastSeg In _blast.RingEntities
                    If blastSeg?.Ring?.Holes Is Nothing Then
                        Continue For
                    End If
                    For Each ringHole In blastSeg.Ring.Holes
                        If ringHole?.Charges Is Nothing Then
                            Continue For
                        End If
                        For Each holeCharge In ringHole.Charges
                            If holeCharge?.primingPoints IsNot Nothing AndAlso holeCharge.BlastId = _blast.Index Then
                                Dim detonationTimes As List(Of Double) = New List(Of Double)
                                For Each detPoint In holeCharge.primingPoints
                                    Dim tDel As Double = If(detPoint?.PrimeTime, Double.NaN)
                                    If detonationTimes.Contains(tDel) Then
                                        Continue For
                                    End If
                                    detonationTimes.Add(tDel)
                                Next
                                If detonationTimes.Count > 0 AndAlso Not delayGroupings.Contains(detonationTimes, New DoubleListEqualityComparer) Then
                                    delayGroupings.Add(detonationTimes)
                                End If
                            End If
                        Next
                    Next
                Next
        End Select

        ' Second pass: for each key, the whole blast is scanned again to gather the charges whose
        ' own key matches. The work therefore grows with the number of groups times the number of
        ' charges.
        For Each detTimeGroup In delayGroupings
            Dim cells As New List(Of String)
            Dim charges As New List(Of Charge)
            Select Case GroupDelays
                Case ChargeDelayGrouping.MinimumDelay
                    For Each blastSeg In _blast.RingEntities
                        If blastSeg?.Ring?.Holes Is Nothing Then
                            Continue For
                        End If
                        For Each ringHole In blastSeg.Ring.Holes
                            If ringHole?.Charges Is Nothing Then
                                Continue For
                            End If
                            For Each holeCharge In ringHole.Charges
                                If holeCharge?.primingPoints IsNot Nothing AndAlso holeCharge.BlastId = _blast.Index Then
                                    ' The key is rebuilt exactly as in the first pass, so a charge
                                    ' matches the group it created.
                                    Dim minDelay As Double
                                    Dim detonationTimes As New List(Of Double)
                                    For Each detPoint In holeCharge.primingPoints
                                        detonationTimes.Add(If(detPoint?.PrimeTime, Double.NaN))
                                    Next
                                    If detonationTimes.Count > 0 Then
                                        minDelay = detonationTimes.Min

                                        ' A charge joins the row whose single time matches its
                                        ' earliest delay under the comparer that built the groups.
                                        If New DoubleListEqualityComparer().Equals(New List(Of Double)({minDelay}), detTimeGroup) Then
                                            charges.Add(holeCharge)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    Next
                Case ChargeDelayGrouping.AllDelays
                    For Each blastSeg In _blast.RingEntities
                        If blastSeg?.Ring?.Holes Is Nothing Then
                            Continue For
                        End If
                        For Each ringHole In blastSeg.Ring.Holes
                            If ringHole?.Charges Is Nothing Then
                                Continue For
                            End If
                            For Each holeCharge In ringHole.Charges
                                If holeCharge?.primingPoints IsNot Nothing AndAlso holeCharge.BlastId = _blast.Index Then
                                    Dim detonationTimes As New List(Of Double)
                                    For Each detPoint In holeCharge.primingPoints
                                        Dim tDel As Double = If(detPoint?.PrimeTime, Double.NaN)
                                        If detonationTimes.Contains(tDel) Then
                                            Continue For
                                        End If
                                        detonationTimes.Add(tDel)
                                    Next
                                    ' Uses the same comparer that deduplicated the keys, so
                                    ' membership agrees with how the groups were formed.
                                    Dim doublesComp As New DoubleListEqualityComparer
                                    If detonationTimes.Count > 0 AndAlso doublesComp.Equals(detonationTimes, detTimeGroup) Then
                                        charges.Add(holeCharge)
                                    End If
                                End If
                            Next
                        Next
                    Next
            End Select

            'if there are no priming points we shouldn't have a row in the table
            'otherwise build one and add it to the rows list
            For Each header As PerWeightPerDelayTableHeader In _headers
                ' Each header turns the group's delay key, the blast, the project's Metric
                ' setting, the matched charges and the separate-explosives option into one cell.
                ' Cell order follows _headers, which SortRows also receives.
                cells.Add(header.getValue(detTimeGroup, _blast, _project.Metric, charges.ToList, SeparateExplosives))
            Next

            returnList.Add(cells.ToArray)
        Next
        ' SortRows returns Nothing on failure, and that case is handled below. The totals row is
        ' added after sorting so that it stays last.
        returnList = SortingColumn(Of PerWeightPerDelayTableHeader.TableField).SortRows(returnList, _headers.ToList, SortingColumns.ToList)

        ' A sorting failure replaces all the data rows with a single error row, and no totals row
        ' is added.
        If returnList Is Nothing Then
            returnList = New List(Of String())
            Dim sortingRow As String() = New String(_headers.Count - 1) {}
            sortingRow(0) = My.Resources.UI_Strings.str_Error_sorting_table_items
            returnList.Add(sortingRow)
            Return returnList.ToArray()
        End If

        If _showTotals Then
            Dim values As String() = New String(_headers.Count - 1) {}
            For i = 0 To _headers.Count - 1
                ' Totals are computed per header from the whole blast, not by summing the grouped
                ' rows above.
                values(i) = DirectCast(_headers(i), PerWeightPerDelayTableHeader).getTotal(_blast, _project.Metric, SeparateExplosives)
            Next
            returnList.Add(values)
        End If

        Return returnList.ToArray()
    End Function

    Public Overrides Sub ReadFromStream(inputStream As Stream)
        ' The base data and headers come first in the stream, followed by this class's own version
        ' number and fields.
        MyBase.ReadFromStreamAndReadHeaders(inputStream, GetType(PerWeightPerDelayTableHeader))

        ' The reader is not disposed, because disposing a BinaryReader closes the stream that the
        ' caller and the base class share.
        Dim reader As New BinaryReader(inputStream)
        Dim fileVersion As Integer = reader.ReadInt32

        VersionHelpers.CheckVersion(_CURRENT_VERSION, fileVersion, Me.GetType.Name)

        ' A leading flag tells whether a count and that many sorting columns follow; it mirrors
        ' the flag that writeToStream writes. Columns are appended through the property, which
        ' creates the collection if needed.
        If reader.ReadBoolean Then
            'we have sorting columns
            Dim count = reader.ReadInt32
            For i = 0 To count - 1
                ' Each sorting column reads its own data directly from the shared stream,
                ' continuing at the position the reader has reached.
                Dim column As New SortingColumn(Of PerWeightPerDelayTableHeader.TableField)(inputStream)
                SortingColumns.Add(column)
            Next
        End If
        ' The stored Integer converts implicitly to the enum, and the setters raise change
        ' notifications for both values.
        GroupDelays = reader.ReadInt32
        SeparateExplosives = reader.ReadBoolean
    End Sub

    ''' <summary>
    ''' Written right after the base data and compared by CheckVersion against the number found in a
    ''' file being read.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 1

    ''' <summary>
    ''' Writes in the order ReadFromStream reads: base data, version, sorting flag, optional count
    ''' and columns, grouping mode, then separate-explosives.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(_CURRENT_VERSION)

        'do we have sorting columns?
        writer.Write(Not _sortingColumns Is Nothing AndAlso _sortingColumns.Count > 0)
        If Not _sortingColumns Is Nothing AndAlso _sortingColumns.Count > 0 Then
            'give them the number of items in the collection
            writer.Write(_sortingColumns.Count)
            'loop through our sorting columns, writing them one by one
            For Each column In _sortingColumns
                column.Write(outputStream, saveAsReleaseVersion)
            Next
        End If

        ' The enum is written as its underlying Integer, the four bytes that ReadInt32 reads back.
        writer.Write(GroupDelays)
        writer.Write(SeparateExplosives)
        ' Flushing pushes the buffered bytes into the stream, so whatever is written to the stream
        ' next follows them in order.
        writer.Flush()
    End Sub

    ''' <summary>
    ''' Registers display names and categories for the three options, keyed by the same names used
    ''' in change notifications.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        _propertySettingsList.Add(New PropertySettings(PI_GROUP_DELAYS) With
            {.DisplayName = My.Resources.UI_Strings.str_Delay_Groupings,
             .Category = My.Resources.UI_Strings.str_Options})
        _propertySettingsList.Add(New PropertySettings(PI_SEPARATE_EXPLOSIVES) With
            {.DisplayName = My.Resources.UI_Strings.str_Separate_Explosives,
             .Category = My.Resources.UI_Strings.str_Options})
        _propertySettingsList.Add(New PropertySettings(PI_SORTING_COLUMNS) With
            {.DisplayName = My.Resources.UI_Strings.str_Sorting_Columns,
             .Category = My.Resources.UI_Strings.str_Table})
    End Sub

    ''' <summary>
    ''' These numeric values are what the stream stores, so renumbering them would change the
    ''' meaning of tables already saved.
    ''' </summary>
    Public Enum ChargeDelayGrouping
        <LocalizableDescription("str_minimum_delay")> MinimumDelay = 0
        <LocalizableDescription("str_all_delays")> AllDelays = 1
    End Enum

#Region "UITypeEditor"

    ''' <summary>
    ''' Returns the same localized name as tableName.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Weight_Per_Delay_Table
        End Get
    End Property

#End Region

End Class
