' Builds a project-level report table of the cost items applied to the project's scenarios, with
' one row per cost item and user-chosen columns. getRows checks the project for errors and maps
' each column to a cost item property name. It collects the grouped and filtered items from each
' scenario that has applied costs, optionally converts their units, formats each cell through its
' column header, and then sorts the rows. DisplayedUnits is the only option this class adds, and
' it is saved after the parent's data. ReadFromStream reads in the order writeToStream writes:
' parent data, an optional old generic block, its own version, the unit, then a flag and child
' data.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.Costs
Imports calmeZo.IO.UU
Imports UUBase.Common.DataStructures
Imports calmeZo.Utilities.Serialization.Binary

Public Class ProjectContext_RingsetCostsItemsTable
    Inherits GenericSortableTableItem(Of ProjectRingsetCostsTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the base setup before the stream overwrites any fields.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType

    Protected Overloads Overrides Function GetHeader() As String()
        Dim arr As New List(Of String)
        ' Header text depends on the project's Metric flag, so the captions follow the project's
        ' unit system.
        For i As Integer = 0 To _headers.Count - 1
            arr.Add(CType(_headers(i), ProjectRingsetCostsTableHeader).getHeader(_project.Metric))
        Next
        Return arr.ToArray()
    End Function

    Protected Overloads Overrides Function getRows() As String()()
        Dim errMsg As String

        Dim l As List(Of ScenarioCostItem)

        Dim rows As New List(Of String())

        ' nulls or errors?
        errMsg = CostModelTableItemHelper.CheckErrors_projectContext(_project)
        ' On any error, the method returns rows built from the message and the headers in place of
        ' data.
        If Not String.IsNullOrEmpty(errMsg) Then
            Return CostModelTableItemHelper.ProcessErrors(errMsg, _headers.ToList())
        End If

        ' first build list of properties to keep
        Dim newColumns As New List(Of String)
        ' Columns with no mapped property name are skipped, so only mapped columns shape the
        ' grouping passed to CreateGroupedFilteredList.
        For Each col As TableHeader In _headers
            Dim enumValue As String = ProjectRingsetCostsTableHeader.GetScenarioCostItemFromEnum(CType(col, ProjectRingsetCostsTableHeader).ColumnValue)
            If String.IsNullOrEmpty(enumValue) Then
                Continue For
            Else
                newColumns.Add(enumValue)
            End If
        Next

        l = New List(Of ScenarioCostItem)
        ' Scenarios that are Nothing, have no applied costs, or yield an empty list add nothing.
        ' Items from the remaining scenarios are joined in scenario order before sorting.
        For Each sc As Scenario In _project.Scenarios
            If Not sc Is Nothing AndAlso Not sc.CostsApplied Is Nothing Then
                Dim newl As List(Of ScenarioCostItem) = sc.CostsApplied.CreateGroupedFilteredList(newColumns, Nothing)
                If newl Is Nothing OrElse newl.Count = 0 Then
                    Continue For
                Else
                    l.AddRange(newl)
                    Continue For
                End If
            End If
        Next

        ' Relative leaves the values as stored. For example, Metric passes True, while Project on
        ' a project whose Metric is False passes False.
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            ' AndAlso binds tighter than OrElse, so the flag is Metric, or Project on a metric
            ' project.
            l = CostModelTableItemHelper.SetScenarioCostItemsUnits(l, DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso Me._project.Metric)
        End If

        For Each c As ScenarioCostItem In l

            Dim row As String() = New String(_headers.Count - 1) {}
            For i As Integer = 0 To _headers.Count - 1
                ' The currency symbol comes from each item's own scenario cost model, so rows from
                ' different scenarios can show different symbols.
                row(i) = CType(_headers(i), ProjectRingsetCostsTableHeader).getValue(c, c.Scenario.CostsApplied.AppliedCostModel.CurrencySymbol)
            Next

            rows.Add(row)

        Next

        ' With no rows, sorting is skipped and an empty array is returned.
        If Not rows Is Nothing AndAlso rows.Count > 0 Then
            rows = Me.SortRows(rows, _headers.ToList(), Me.SortingColumns.ToList())

            ' If SortRows returns Nothing, it is reported through the same error rows as the
            ' project checks.
            If rows Is Nothing Then
                errMsg = My.Resources.UI_Strings.str_Error_during_sorting
            End If

            If Not String.IsNullOrEmpty(errMsg) Then
                Return CostModelTableItemHelper.ProcessErrors(errMsg, _headers.ToList())
            End If
        End If

        Return rows.ToArray()
    End Function

    ''' <summary>
    ''' The version of this class's own block; version 2 adds the flag and child data after the
    ''' unit.
    ''' </summary>
    Private Const _CURRENT_VERSION As Int32 = 2

    ''' <summary>
    ''' The value EditValue returns is discarded, so only changes made to the passed _headers
    ''' collection take effect.
    ''' </summary>
    Public Overrides Sub LaunchEditor()
        Dim t As UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of ProjectRingsetCostsTableHeader)), GetType(UITypeEditor)), UITypeEditor)

        Dim rtp As New RuntimeServiceProvider
        t.EditValue(rtp, rtp, _headers)
    End Sub

    ''' <summary>
    ''' Shadows the base property to hide it from the property grid while keeping the base storage.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Overloads Property ShowTotals As Boolean
        Get
            Return MyBase.ShowTotals
        End Get
        Set(value As Boolean)
            MyBase.ShowTotals = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the same collection the table reads, so edits made through the collection editor
    ''' change the columns directly.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(ProjectRingsetCostsTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Project_Ringset_Costs
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Project
        End Get
    End Property

    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"

    Public Property DisplayedUnits As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(value As CostModelTableItemHelper.DisplayedUnitType)
            _displayedUnit = value
            ' The name matches the PropertySettings entry that buildPropertySettingsList
            ' registers.
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        Dim ps As PropertySettings

        MyBase.buildPropertySettingsList()

        ps = New PropertySettings(PI_DISPLAYED_UNIT)
        ps.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        ps.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(ps)
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        Dim br As BinaryReader
        Dim version As Int32

        ' A parent start version of 3 means an old generic table block follows the parent data.
        Dim startVersion As Int32 = ReadParentFromStream(inputStream, GetType(ProjectRingsetCostsTableHeader))

        If startVersion = 3 Then ReadOldGenericTableItem(inputStream)

        br = New BinaryReader(inputStream)
        version = br.ReadInt32()
        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)

        _displayedUnit = CType(br.ReadInt32(), CostModelTableItemHelper.DisplayedUnitType)
        ' Version 1 streams end after the unit. AndAlso keeps the flag from being read for them,
        ' and child data is read only when the flag is True.
        If version >= 2 AndAlso br.ReadBoolean() Then ReadFromChild(inputStream)
    End Sub

    Public Overrides Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim bw As BinaryWriter

        WriteParentToStream(outputStream, saveAsReleaseVersion)
        ' Writes the same old generic block that ReadFromStream expects when the parent version is
        ' 3.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)

        bw = New BinaryWriter(outputStream)
        ' Aegis_2021_2 files get version 1 with only the unit, so they carry no flag or child data.
        If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_2 Then
            bw.Write(1)
        ElseIf saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            bw.Write(_CURRENT_VERSION)
        Else
            ' Any release that is neither Aegis_2021_2 nor Aegis_2021_3 or later cannot be
            ' written.
            Throw New VersionToWriteNotSupportedException(Me)
        End If

        bw.Write(CInt(_displayedUnit))
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            ' Always True when writing, so readers of version 2 go on to read the child data.
            bw.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        ' The writer is flushed but not disposed, leaving the stream open for the caller.
        bw.Flush()
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Ringset_Costs_Project
        End Get
    End Property
End Class
