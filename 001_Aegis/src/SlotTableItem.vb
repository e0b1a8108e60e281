Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.REDES
Imports calmeZo.Aegis.Base

Public Class SlotTableItem
Inherits CustomTableWithTotalsItem


    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub
    Public Const PI_HOLE_SORT_ORDER = "HoleSortOrder" 'Is supposed to be an enum of type TableSortOptions.SortByOptions

    Private _HoleSortOrder As UUBase.Common.Sorting.TableSortOptions.SortByOptions

    Private _CURRENT_VERSION As Integer = 1

    Public Property HoleSortOrder() As UUBase.Common.Sorting.TableSortOptions.SortByOptions
        Get
            Return _HoleSortOrder
        End Get
        Set(ByVal value As UUBase.Common.Sorting.TableSortOptions.SortByOptions)
            If value = _HoleSortOrder Then Exit Property
            _HoleSortOrder = value
            OnPropertyChanged(PI_HOLE_SORT_ORDER)
        End Set
    End Property

    Public Const SPECIFIC_SLOT_INDEX_PROPERTY_IDENTIFIER As String = "SpecificSlotIndex"

    Private _slotIndex As Integer?
    Public Property SpecificSlotIndex As Integer?
        Get
            Return _slotIndex
        End Get
        Set(value As Integer?)
            ' Both old and new values Nothing is a no-op. Any real change repopulates the table
            ' and raises change notification.
            If value IsNot Nothing OrElse _slotIndex IsNot Nothing Then
                ' When only one side is Nothing, this Nullable comparison yields Nothing, which If
                ' treats as False, so a change to or from Nothing always goes through.
                If value = _slotIndex Then Exit Property
                _slotIndex = value
                ' Clearing the index puts the item back in ring context, so the context is
                ' reassigned before repopulating.
                If _slotIndex Is Nothing Then assignContext()
                populate()

                OnPropertyChanged(SPECIFIC_SLOT_INDEX_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property tableName() As String
        Get
            Return My.Resources.UI_Strings.str_Slot_Table
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName() As String
        Get
            Return My.Resources.UI_Strings.str_Slot_Table
        End Get
    End Property

    Public Const RING_CONTEXT_PROPERTY_IDENTIFIER As String = "RingContext"

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property RingContext As Boolean
        Get
            ' Ring context needs an assigned ring and no specific slot index. A fixed index
            ' overrides any ring in context.
            Return _ring IsNot Nothing AndAlso _slotIndex Is Nothing
        End Get
    End Property


    Public Overrides ReadOnly Property Context() As IReportItem.ItemContext
        Get
            ' A fixed slot index means the item needs no context. Without one it takes its slot
            ' from the ring in context.
            If _slotIndex IsNot Nothing Then
                Return IReportItem.ItemContext.None
            Else
                Return IReportItem.ItemContext.Slot
            End If
        End Get
    End Property

    <System.ComponentModel.Editor(GetType(PerSlotHoleTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Private Sub Headers_updated(sender As Object, e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader).ElementPropertyChangedEventArgs)
        Dim header = CType(e.Element, PerSlotHoleTableHeader)
        ' The Delay column always rounds to 1, whatever RoundTo the user sets.
        If header.ColumnValue = PerSlotHoleTableHeader.TableField.Delay AndAlso e.PropertyName = NameOf(PerSlotHoleTableHeader.RoundTo) Then
            header.RoundTo = 1
        End If
    End Sub

    Public Overrides Sub LaunchEditor()
        Dim t As Drawing.Design.UITypeEditor = CType(ComponentModel.TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PerSlotHoleTableHeader)), GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)

        Dim rsp As New RuntimeServiceProvider

        t.EditValue(rsp, rsp, _headers)
    End Sub

    Protected Overrides Sub buildPropertySettingsList()
        Dim ps As PropertySettings

        MyBase.buildPropertySettingsList()

        _propertySettingsList.Add(New PropertySettings(PI_HOLE_SORT_ORDER) With {
        .DisplayName = My.Resources.UI_Strings.str_Row_Sort_Order,
        .Description = My.Resources.UI_Strings.str_This_option_controls_how_rows_in_the,
        .Category = My.Resources.UI_Strings.str_Sorting
        })

        ps = New PropertySettings(SPECIFIC_SLOT_INDEX_PROPERTY_IDENTIFIER) With {.DisplayName = My.Resources.UI_Strings.str_Specific_Slot_Index}

        ps.Description = My.Resources.UI_Strings.str_Enter_the_index_of_the_slot_that_needs
        ps.Category = My.Resources.UI_Strings.str_Slot
        _propertySettingsList.Add(ps)
    End Sub

    Protected Overrides Function getRows() As String()()
        Dim rows = New List(Of String())
        Dim row As String()
        Dim ring As RingEntity
        Dim slot As Slot
        Dim slotPattern As SlotPattern

        ' With no matching ring, this row is never added, and an empty array is returned.
        row = New String(_headers.Count - 1) {}
        If _slotIndex IsNot Nothing Then
            ring = _ringSet?.FindRingWithSlotIndex(_slotIndex.Value)
        Else
            ring = _ring
        End If
        If ring Is Nothing Then
            GoTo lExit
        End If

        slot = ring.Ring.Slot
        slotPattern = ring.SlotParameters.SlotPattern

        ' The converter is Nothing when the ring set, its drill or the drill's rotation convention
        ' is missing.
        Dim converter As UUBase.Common.Classes.AngularConverter = If(_ringSet IsNot Nothing AndAlso _ringSet.Drill IsNot Nothing AndAlso _ringSet.Drill.RotationAngularConvention IsNot Nothing, _ringSet.Drill.RotationAngularConvention, Nothing)

        Dim holes As New List(Of Hole)
        holes.AddRange(slot.Holes) 'slot.Holes is a ReadOnlyCollection
        ' Any order other than Ascending sorts hole names descending.
        If HoleSortOrder = UUBase.Common.Sorting.TableSortOptions.SortByOptions.Ascending Then
            holes.Sort(New UUBase.Common.Sorting.HoleNameNaturalSortComparer(True))
        Else
            holes.Sort(New UUBase.Common.Sorting.HoleNameNaturalSortComparer(False))
        End If

        '
        ' * add rows for all the holes
        ' 
        Dim slotPatternHole As SlotPatternHole
        Dim toLastCol As Integer
        ' This is worked out once per slot. When true, every cell gets the reapply message with
        ' the ring id.
        Dim ringHasAppliedSlotPatternWithIssuesOfMapping As Boolean = slot.HasIssueOfMapping(slotPattern)

        For Each hole In holes
            slotPatternHole = slot.GetSlotPatternHole(hole, slotPattern)

            ' Unmapped holes still get a row, so the table has one row per hole.
            If slotPatternHole Is Nothing Then 'We are here when the hole is not mapped as per the applied slot pattern. Happens when user diliberately maps a hole differently from slot pattern mapping 
                row = New String(_headers.Count - 1) {} : toLastCol = _headers.Count - 1
                For col = 0 To toLastCol
                    row(col) = String.Empty 'blank row for a hole that is not mapped as per the slot pattern
                Next
            Else
                row = New String(_headers.Count - 1) {} : toLastCol = _headers.Count - 1
                For col = 0 To toLastCol
                    row(col) = CType(_headers(col), PerSlotHoleTableHeader).getValue(hole, ring, converter, slotPatternHole, _project.Metric, If(ringHasAppliedSlotPatternWithIssuesOfMapping, String.Format(My.Resources.UI_Strings.str_Reapplying_slot_is_required, ring.Ring.Id), ""))
                Next
            End If

            'add the latest row to the list of rows
            rows.Add(row)
        Next
        '
        ' * add a row for totals (if at all the item is supposed to be visible)
        ' 
        If _showTotals = False Then Return rows.ToArray
        ' The totals row is added after all hole rows, with one total per column.
        row = New String(_headers.Count - 1) {} : toLastCol = _headers.Count - 1
        For col = 0 To toLastCol
            row(col) = CType(_headers(col), PerSlotHoleTableHeader).getTotal(slot, ring, slotPattern, _project.Metric)
        Next
        rows.Add(row)

lExit:
        Return rows.ToArray
    End Function

    Protected Overrides Function getError() As String
        If _project Is Nothing Then Return My.Resources.UI_Strings.str_No_Project1 'Report generation seems to occur of a type of report item whose original report/data was deleted after the report item was added to the template. This causes _project to be nulled. No previewing/printing can be done.
        If _slotIndex IsNot Nothing Then 'considered in the context of a Slot
            Dim ring As RingEntity = _ringSet?.FindRingWithSlotIndex(_slotIndex.Value)
            ' A missing ring or slot gives String.Empty, not Nothing. Only Nothing means there is
            ' no error.
            If ring Is Nothing Then
                '
                ' * the ringset does not have this slot
                ' 
                Return String.Empty
            End If
            If ring.Ring.Slot Is Nothing Then
                Return String.Empty
            End If
        Else 'intended for use in the context of a Ring
            If _ring Is Nothing OrElse _ring.Ring Is Nothing OrElse _ring.Ring.Slot Is Nothing Then
                Return String.Empty
            End If
        End If

        Return Nothing 'setting the error to Nothing here allows the TView control to keep the screen as is and not attempt to reset it
    End Function

    Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
        Const OLDEST_VERSION_WITH_AN_INITIALIZABLE_ITEM = 1
        Dim br As System.IO.BinaryReader

        MyBase.ReadFromStreamAndReadHeaders(inputStream, GetType(PerSlotHoleTableHeader))
        ' Base versions up to 2 store no settings for this item, so the defaults stay.
        If _base_version <= 2 Then
            GoTo lExit
        End If

        ' The reader is not disposed, since that would close the shared stream.
        br = New System.IO.BinaryReader(inputStream)
        ' An item version below 1 means no settings follow, so the rest is not read.
        If br.ReadInt32 < OLDEST_VERSION_WITH_AN_INITIALIZABLE_ITEM Then
            GoTo lExit
        End If

        'to  read in binary
        If br.ReadBoolean = True Then
            ' Setting through the property repopulates the table and raises change notification.
            ' It is not just a field assignment.
            SpecificSlotIndex = br.ReadInt32
        End If
        HoleSortOrder = CType(br.ReadInt32(), UUBase.Common.Sorting.TableSortOptions.SortByOptions)

lExit:
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim bw As System.IO.BinaryWriter

        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        'non Excel template format (binary)
        bw = New System.IO.BinaryWriter(outputStream)
        bw.Write(_CURRENT_VERSION)

        ' The layout is version, has-index flag, index only when the flag is True, then sort order
        ' as Int32. ReadFromStream reads fields in this order.
        bw.Write(_slotIndex IsNot Nothing)
        If _slotIndex IsNot Nothing Then bw.Write(_slotIndex.Value)

        bw.Write(CInt(HoleSortOrder))
        ' The writer is flushed, not disposed, so the stream stays open for the caller.
        bw.Flush()
    End Sub


End Class
