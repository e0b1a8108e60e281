' Builds a project-level report table of applied scenario costs, with the user choosing the
' columns. getRows gathers cost items from every scenario, grouped by the cost item names the
' headers map to, and turns each item into one string row through the headers. It then sorts the
' rows, and any error text replaces the table with a helper-built error output. Persistence writes
' the parent data, then a version number and a child-data flag; ReadFromStream reads them back in
' the same order and turns to the old generic format when the parent reports 3.
Imports System.ComponentModel
Imports calmeZo.Utilities.Serialization.Binary
Imports System.IO
Imports calmeZo.Aegis.Base
Imports OTB = calmeZo.Aegis.Base
Imports Aegis.ProjectScenarioCostsTableHeader
Imports calmeZo.Utilities.Trace
Imports UUBase.Common.DataStructures

Partial Public Class ProjectContext_ScenarioCostsItemsTable
    Inherits GenericSortableTableItem(Of ProjectScenarioCostsTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Me.New() runs first so the base state, including _headers, exists before ReadFromStream
        ' fills it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' WriteVersion writes this value, and ReadFromStream checks the stored number against it
    ''' through VersionHelpers.CheckVersion.
    ''' </summary>
    Private Const _CURRENT_VERSION As Integer = 1

    Protected Overrides Function GetHeader() As String()
        Dim header As String() = Nothing
        ' Select Case True with only a Case Else always runs its body. Three headers give a
        ' three-element array, each label taken for the project's metric.
        Select Case True
            Case Else
                ReDim header(_headers.Count - 1)
                For i As Integer = 0 To _headers.Count - 1
                    header(i) = CType(_headers(i), ProjectScenarioCostsTableHeader).getHeader(_project.Metric)
                Next
        End Select

        Return header
    End Function

    Protected Overrides Function getRows() As String()()
        Select Case True
            Case Else
                Dim rows As New List(Of String())
                ' Project-level errors return early, before any column or row is built.
                Dim strError = CostModelTableItemHelper.CheckErrors_projectContext(_project)
                If Not String.IsNullOrEmpty(strError) Then Return CostModelTableItemHelper.ProcessErrors(strError, _headers.ToList)
                Dim cols As New List(Of String)
                For Each header As ProjectScenarioCostsTableHeader In _headers
                    ' A header whose ColumnValue maps to no cost item name adds no grouping
                    ' column, but it still fills a cell in every row below.
                    Dim col As String = ProjectScenarioCostsTableHeader.GetScenarioCostItemFromEnum(header.ColumnValue)
                    If String.IsNullOrEmpty(col) Then Continue For
                    cols.Add(col)
                Next
                Dim items As New List(Of ScenarioCostItem)
                For Each scen In _project.Scenarios
                    If Not scen Is Nothing AndAlso Not scen.CostsApplied Is Nothing Then
                        ' Results from each scenario are appended in scenario order. Scenarios
                        ' that are Nothing, that have no applied costs, or that return an empty
                        ' list add nothing.
                        Dim itemsToAdd = scen.CostsApplied.CreateGroupedFilteredList(cols, Nothing)
                        If Not itemsToAdd Is Nothing AndAlso itemsToAdd.Count Then
                            items.AddRange(itemsToAdd)
                        End If
                    End If
                Next
                Dim numCols As Integer
                For Each item In items
                    ' The row length equals the header count, so four headers give cells 0 to 3.
                    ' The currency symbol comes from each item's own scenario cost model, so rows
                    ' from different scenarios can show different symbols.
                    Dim row = New String(_headers.Count - 1) {}
                    numCols = _headers.Count - 1
                    For j As Integer = 0 To numCols
                        row(j) = CType(Me._headers(j), ProjectScenarioCostsTableHeader).getValue(item, item.Scenario.CostsApplied.AppliedCostModel.CurrencySymbol)
                    Next
                    rows.Add(row)
                Next

                ' Only a non-empty list is sorted. If SortRows returns Nothing, that is reported
                ' as a sorting error just below.
                If Not rows Is Nothing AndAlso rows.Count > 0 Then
                    rows = SortRows(rows, _headers.ToList, SortingColumns.ToList)
                End If

                If rows Is Nothing Then
                    strError = My.Resources.UI_Strings.str_Error_during_sorting
                End If

                If Not String.IsNullOrEmpty(strError) Then Return CostModelTableItemHelper.ProcessErrors(strError, _headers.ToList)

                ' With no items, an empty array is returned rather than an error.
                Return rows.ToArray
        End Select
    End Function

    Public Overrides Sub LaunchEditor()
        ' The editor registered for the header collection type is looked up through
        ' TypeDescriptor, and it edits _headers in place.
        Dim editor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of ProjectScenarioCostsTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim provider As New RuntimeServiceProvider
        editor.EditValue(provider, provider, _headers)
    End Sub

    ''' <summary>
    ''' Shadows the base property only to hide it from the property grid; reads and writes still go
    ''' to the base.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property ShowTotals As Boolean
        Get
            Return MyBase.ShowTotals
        End Get
        Set(ByVal value As Boolean)
            MyBase.ShowTotals = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the same _headers collection, attributed with the header type's collection editor
    ''' for property-grid editing.
    ''' </summary>
    <Editor(GetType(ProjectScenarioCostsTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Overloads ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName() As String
        Get
            Return My.Resources.UI_Strings.str_Project_Scenario_Costs
        End Get
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Project
        End Get
    End Property

    Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
        ' A parent result of 3 means the data is in the old generic format, so nothing after it is
        ' read here.
        If ReadParentFromStream(inputStream, GetType(ProjectScenarioCostsTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
            Exit Sub
        End If
        Dim reader As New BinaryReader(inputStream)
        Dim currentVersion = reader.ReadInt32
        VersionHelpers.CheckVersion(_CURRENT_VERSION, currentVersion, Me.GetType.Name)
        ' For version 1 and later a Boolean flag comes first, and the child data is read only when
        ' the flag is True.
        If currentVersion >= 1 AndAlso reader.ReadBoolean Then ReadFromChild(inputStream)
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As OTB.Version)
        Dim writer As BinaryWriter
        ' The order must match ReadFromStream: parent data, then the version, then the flag and
        ' the child data. When the custom table version is 3, the old generic item is written as
        ' well, and the version block still follows it.
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If
        writer = New BinaryWriter(outputStream)
        WriteVersion(writer, saveAsReleaseVersion)
        ' Releases from Aegis_2021_3 on get the child-data flag that ReadFromStream expects for
        ' version 1 and later.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            writer.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If
        ' The writer is flushed but not disposed, so the caller's stream stays open.
        writer.Flush()
    End Sub

    Private Sub WriteVersion(ByVal writer As BinaryWriter, ByVal saveAsReleaseVersion As OTB.Version)
        ' Aegis_2021_2 files carry no version number for this table. Any other release older than
        ' Aegis_2021_3 cannot be written and throws.
        If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_2 Then Exit Sub
        If saveAsReleaseVersion < calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            Throw New VersionToWriteNotSupportedException(Me)
        End If
        writer.Write(_CURRENT_VERSION)
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Scenario_Costs_Project
        End Get
    End Property

End Class
