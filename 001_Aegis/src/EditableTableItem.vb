' A report table whose cell text the user types in, which may hold symbols. On each populate pass
' every cell is run through a SymbolResolver, which ContextChanged keeps fed with the bound
' project, scenario, ring set, ring and blast. The first pass uses a reset resolver context. If
' the context differs afterwards, populate reassigns the context, resolves again and raises a
' Context change. The cell text and minimum cell sizes are stored after the base item's data,
' behind a version tag of 1, and are read back in the same order.
Imports System.Drawing
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports UUBase
Imports UUBase.Common.DataStructures

Partial Public Class EditableTableItem
    Inherits TableItem

#Region "Properties"

    ''' <summary>
    ''' These identifier strings name the properties in change notifications.
    ''' buildPropertySettingsList also uses the two minimum-size identifiers to register their
    ''' editor settings.
    ''' </summary>
    Public Const MINIMUM_CELL_HEIGHT_PROPERTY_IDENTIFIER As String = "MinimumCellHeight"
    Private _minimumCellHeight As Integer

    Public Const MINIMUM_CELL_WIDTH_PROPERTY_IDENTIFIER As String = "MinimumCellWidth"
    Private _minimumCellWidth As Integer

    Public Const TABLE_DATA_PROPERTY_IDENTIFIER As String = "TableData"
    Private _tableData As String()()

    Private Const CONTEXT_PROPERTY_IDENTIFIER As String = "Context"

    Private _hole As UUBase.Common.Core.Hole

    Private _symbolResolver As SymbolResolver

    Property MinimumCellHeight() As Integer
        Get
            Return _minimumCellHeight
        End Get
        Set(ByVal value As Integer)
            If _minimumCellHeight <> value Then
                ' Negative sizes are clamped to zero, so setting -5 stores 0.
                _minimumCellHeight = Math.Max(value, 0)
                OnPropertyChanged(MINIMUM_CELL_HEIGHT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Property MinimumCellWidth() As Integer
        Get
            Return _minimumCellWidth
        End Get
        Set(ByVal value As Integer)
            If _minimumCellWidth <> value Then
                _minimumCellWidth = Math.Max(value, 0)
                OnPropertyChanged(MINIMUM_CELL_WIDTH_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property TableData() As String()()
        Get
            Return _tableData
        End Get
        Set(ByVal value As String()())
            ' This is a reference comparison, so assigning the same array object again raises no
            ' notification, even if its contents were edited.
            If _tableData IsNot value Then
                _tableData = value
                OnPropertyChanged(TABLE_DATA_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Editable_Table
        End Get
    End Property

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            ' Unlike the fixed contexts of other table items, this comes from the resolver and can
            ' change during populate.
            Return _symbolResolver.Context
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Property Ring() As RingEntity
        Get
            Return _ring
        End Get
        Set(ByVal value As RingEntity)
            ' Neither this setter nor the Hole setter raises a notification. The ring reaches the
            ' resolver only on the next ContextChanged, and the hole is not among the values
            ' passed there.
            If _ring Is Nothing OrElse Not _ring.Equals(value) Then
                _ring = value
            End If
        End Set
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Property Hole() As UUBase.Common.Core.Hole
        Get
            Return _hole
        End Get
        Set(ByVal value As UUBase.Common.Core.Hole)
            If _hole Is Nothing OrElse Not _hole.Equals(value) Then
                _hole = value
            End If
        End Set
    End Property
#End Region 'Properties

#Region "Methods"
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim minHeightSettings As New PropertySettings(MINIMUM_CELL_HEIGHT_PROPERTY_IDENTIFIER)
        minHeightSettings.DisplayName = My.Resources.UI_Strings.str_Minimum_Cell_Height
        minHeightSettings.Description = My.Resources.UI_Strings.str_The_minimum_height_that_the
        minHeightSettings.Category = My.Resources.UI_Strings.str_Cells
        _propertySettingsList.Add(minHeightSettings)

        Dim minWidthSettings As New PropertySettings(MINIMUM_CELL_WIDTH_PROPERTY_IDENTIFIER)
        minWidthSettings.DisplayName = My.Resources.UI_Strings.str_Minimum_Cell_Width
        minWidthSettings.Description = My.Resources.UI_Strings.str_The_minimum_width_that_the_individual
        minWidthSettings.Category = My.Resources.UI_Strings.str_Cells
        _propertySettingsList.Add(minWidthSettings)
    End Sub

    Protected Overrides Function Measure(ByVal row As Integer, ByVal column As Integer, ByVal g As System.Drawing.Graphics) As Drawing.SizeF
        Dim basicSize As SizeF = MyBase.Measure(row, column, g)

        ' For example, a measured 40 x 12 cell with minimums of 60 and 20 becomes 60 x 20.
        Return New SizeF(Math.Max(basicSize.Width, _minimumCellWidth), Math.Max(basicSize.Height, _minimumCellHeight))
    End Function

    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()

        ' This keeps the resolver's objects in step with the item's current binding, so symbols
        ' resolve against them.
        _symbolResolver.Project = _project
        _symbolResolver.Scenario = _scenario
        _symbolResolver.RingSet = _ringSet
        _symbolResolver.RingEntity = _ring
        _symbolResolver.Blast = _blast
    End Sub

    ''' <summary>
    ''' Builds _data, the rows the table shows, from _tableData with each cell replaced by the
    ''' resolver's output. Row lengths are kept as they are, and _tableData must be set before this
    ''' runs.
    ''' </summary>
    Private Sub resolveTableData()
        Dim cleanedTableData As New List(Of String())

        Dim rowIdx As Integer = 0

        While rowIdx < _tableData.Length
            Dim row() As String = _tableData(rowIdx)

            Dim cleanedRow As New List(Of String)

            For Each col As String In row

                Dim cleanedData As String = _symbolResolver.Process(col)

                cleanedRow.Add(cleanedData)

            Next

            cleanedTableData.Add(cleanedRow.ToArray())

            rowIdx += 1
        End While

        _data = cleanedTableData.ToArray()
    End Sub

    Protected Overrides Sub populate()
        ' Because a table can translate symbols depending on the bound item, the existing data needs to be re-processed the selected object changes
        Dim lastContext As IReportItem.ItemContext = _symbolResolver.Context
        ' The context is saved before the reset so that a change found by this pass can be
        ' detected.
        _symbolResolver.ResetContext()
        resolveTableData()

        ' If the context is unchanged, the first pass stands. Otherwise the new context is
        ' assigned and the cells are resolved a second time under it.
        If lastContext = _symbolResolver.Context Then Exit Sub

        assignContext()
        resolveTableData()
        OnPropertyChanged(CONTEXT_PROPERTY_IDENTIFIER)
    End Sub

    Public Overrides Sub ReadFromStream(ByVal inputStream As Stream)
        MyBase.ReadFromStream(inputStream)

        Dim reader As New BinaryReader(inputStream)

        ' Only the version tag 1 written by writeToStream is accepted.
        If reader.ReadInt32() <> 1 Then
            Throw New Exception(My.Resources.UI_Strings.str_Invalid_serialization_version)
        End If

        _minimumCellWidth = reader.ReadInt32()
        _minimumCellHeight = reader.ReadInt32()

        ' The column count precedes the row count, matching writeToStream. Each row reads exactly
        ' columnCount strings, so 3 columns and 2 rows read 6 strings in row order.
        Dim columnCount As Integer = reader.ReadInt32()
        Dim rowCount As Integer = reader.ReadInt32()
        Dim tmpTableData As New List(Of String())

        For x As Integer = 1 To rowCount
            Dim rowData As New List(Of String)

            For y As Integer = 1 To columnCount
                rowData.Add(reader.ReadString())
            Next

            tmpTableData.Add(rowData.ToArray())
        Next

        _tableData = tmpTableData.ToArray()
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Dim writer As New BinaryWriter(outputStream)
        writer.Write(1) ' Versioning
        writer.Write(_minimumCellWidth)
        writer.Write(_minimumCellHeight)

        ' The column count written is the length of the first row. Reading back expects every row
        ' to have that many cells, and this line needs at least one row.
        writer.Write(_tableData(0).Count())
        writer.Write(_tableData.Count())

        For Each row() As String In _tableData
            For Each col As String In row
                writer.Write(col)
            Next
        Next

        ' The writer is flushed but not disposed, so the stream stays open for whatever is written
        ' after this item.
        writer.Flush()
    End Sub
#End Region 'Methods

    Public Overrides ReadOnly Property ItemName As String
        Get
            ' The item name is the same text as tableName.
            Return My.Resources.UI_Strings.str_Editable_Table
        End Get
    End Property

End Class
