' Builds a per-charge sequence table for a blast, one row per charge, which can be folded into
' several side-by-side column blocks. GetUnformattedObjectRows reads one value per header for each
' charge. GetRowsByNumberOfColumns and GetHeader then spread those rows and titles across
' NumberOfColumns repeated blocks of the header set. Measure and getFormat map a folded column
' index back to its header for sizing and alignment. writeToStream stores the column count after
' the parent or custom data, with the layout chosen by the mapped format version.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports Aegis.SequenceTableItem
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

Public Class SequenceTableItem
    Inherits GenericSortableTableItem(Of PerSequenceTableHeader.TableField)

    Public Const NUMBER_OF_COLUMNS_PROPERTY_IDENTIFIER As String = "NumberOfColumns"

    Private _numberOfColumns As Integer

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>
    ''' When RoundTo changes on a DelayNumber, Delay or UniqueDelays header, it is set back to 1.0,
    ''' so these fields keep a rounding of 1.0.
    ''' </summary>
    Private Sub Headers_updated(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of TableHeader).ElementPropertyChangedEventArgs)
        Dim hdr = CType(e.Element, PerSequenceTableHeader)
        If hdr.ColumnValue = PerSequenceTableHeader.TableField.DelayNumber OrElse hdr.ColumnValue = PerSequenceTableHeader.TableField.Delay OrElse hdr.ColumnValue = PerSequenceTableHeader.TableField.UniqueDelays Then
            If e.PropertyName = NameOf(hdr.RoundTo) Then
                hdr.RoundTo = 1.0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exposes the shared header collection directly, so edits made through the collection editor
    ''' change this table's columns in place.
    ''' </summary>
    <Editor(GetType(PerSequenceTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    ''' <summary>
    ''' Adds the column-count option to the settings built by the base class, keyed by the same
    ''' identifier that the NumberOfColumns setter raises.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()
        Dim ps As PropertySettings = New PropertySettings(NUMBER_OF_COLUMNS_PROPERTY_IDENTIFIER) With {
            .DisplayName = My.Resources.UI_Strings.str_Number_Of_Columns,
            .Category = My.Resources.UI_Strings.str_Options
        }
        _propertySettingsList.Add(ps)
    End Sub

    ''' <summary>
    ''' Opens the registered collection editor on the live header list, so changes apply without a
    ''' separate commit step.
    ''' </summary>
    Public Overrides Sub LaunchEditor()
        Dim uiTypeEditor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerSequenceTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim serviceProvider = New RuntimeServiceProvider()
        uiTypeEditor.EditValue(serviceProvider, serviceProvider, _headers)
    End Sub

    ''' <summary>
    ''' Folds the flat row list column-major into _numberOfColumns blocks. For example, with 5 rows,
    ''' 2 headers and 2 blocks, numRows is Ceiling(5 / 2) = 3 and each new row is 4 cells wide. Row
    ''' 0 holds source rows 0 and 3, row 1 holds rows 1 and 4, and row 2 holds row 2 followed by
    ''' empty cells.
    ''' </summary>
    Protected Overrides Function GetRowsByNumberOfColumns(rows As List(Of String())) As List(Of String())
        Dim result = New List(Of String())()
        Dim rowLength = _numberOfColumns * _headers.Count
        ' The division is floating-point, so Math.Ceiling rounds up any partial last column
        ' instead of dropping it.
        Dim numRows As Integer = Math.Ceiling(rows.Count / _numberOfColumns)
        For i As Integer = 0 To numRows - 1
            Dim newRow(rowLength - 1) As String
            For j As Integer = 0 To _headers.Count - 1
                For k As Integer = 0 To _numberOfColumns - 1
                    ' Source index i + k * numRows runs past the end only in the last block; those
                    ' cells are filled with empty strings so every row keeps the same width.
                    If (i + (k * numRows)) >= rows.Count Then
                        newRow(j + k * _headers.Count) = String.Empty
                    Else
                        newRow(j + k * _headers.Count) = rows(i + (k * numRows))(j)
                    End If
                Next
            Next

            result.Add(newRow)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Repeats the header titles once per block, using the same i + j * count layout as the folded
    ''' data rows so titles line up with their values.
    ''' </summary>
    Protected Overrides Function GetHeader() As String()
        Dim result As String()
        ReDim result(_headers.Count * _numberOfColumns - 1)
        For i = 0 To _headers.Count - 1
            For j As Integer = 0 To _numberOfColumns - 1
                result(i + j * _headers.Count) = CType(_headers(i), PerSequenceTableHeader).getHeader(_project.Metric)
            Next
        Next
        Return result
    End Function

    Public Property NumberOfColumns As Integer
        Get
            Return _numberOfColumns
        End Get
        Set(value As Integer)
            'safe-guard against out of range values
            If value < 1 Then Return
            If value > 10 Then Return

            ' Notification fires only on a real change, so setting the same value does not trigger
            ' a redraw.
            If _numberOfColumns <> value Then
                _numberOfColumns = value

                ' notify that data has changed.
                OnPropertyChanged(NUMBER_OF_COLUMNS_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the no-blast message when either the project or the blast is missing. Nothing means
    ''' the table can be built, and the row-producing methods below use both fields without further
    ''' checks.
    ''' </summary>
    Protected Overrides Function getError() As String
        If _project Is Nothing Then Return My.Resources.UI_Strings.str_No_Blast_Set
        If _blast Is Nothing Then
            Return My.Resources.UI_Strings.str_No_Blast_Set
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Yields one row per charge, with values in header order and converted using the project
    ''' metric setting; the charge is attached to the row alongside its values.
    ''' </summary>
    Public Overrides Function GetUnformattedObjectRows() As List(Of TableItemRow)
        Dim result As New List(Of TableItemRow)()
        For Each d In _blast.Charges()
            Dim rowValue(_headers.Count - 1) As Object
            For i As Integer = 0 To _headers.Count - 1
                rowValue(i) = CType(_headers(i), PerSequenceTableHeader).GetValue(d, _project.Metric)
            Next
            Dim itr As New TableItemRow(rowValue.ToList, d)
            result.Add(itr)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Widens a cell to its header's MinimumSize, mapping the column through a modulus of the
    ''' header count plus one; indices that land past the last header keep the base measurement.
    ''' </summary>
    Protected Overrides Function Measure(row As Integer, column As Integer, g As Graphics) As SizeF
        Dim size As SizeF = MyBase.Measure(row, column, g)
        If _headers IsNot Nothing Then
            Dim index = column Mod (_headers.Count + 1)
            If index >= _headers.Count Then
                Return size
            Else
                Return New SizeF(Math.Max(size.Width, _headers(index).MinimumSize), size.Height)
            End If
        End If

        Return size
    End Function

    Protected Overrides Function getFormat(row As Integer, column As Integer) As StringFormat
        Dim i As Integer = column Mod (_headers.Count + 1)

        If i >= _headers.Count Then
            Return New StringFormat()
        End If

        Dim result As StringFormat

        ' Row 0 is the title row, so it takes the header format while all other rows use the
        ' column format of the same header.
        If row = 0 Then
            result = _headers(i)._headerFormat
        Else
            result = _headers(i)._columnFormat
        End If

        Return result
    End Function

    ''' <summary>
    ''' Hidden from the property grid; marks the item as blast-scoped, which matches getError
    ''' requiring a blast.
    ''' </summary>
    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Blast
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Sequence_Table
        End Get
    End Property


    ''' <summary>
    ''' Resolves the file format version from the release version first; a failed lookup becomes
    ''' VersionToWriteNotSupportedException before anything is written. Format 2 writes custom table
    ''' data and format 3 writes parent then child data, and both are followed by the version, the
    ''' column count and, for format 2 or lower, an extra integer 1. A reader must consume the
    ''' fields in this order.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim writer As BinaryWriter
        Dim savingVersion As Integer

        writer = New BinaryWriter(outputStream)

        Try
            savingVersion = calmeZo.Utilities.Helpers.DictionaryHelpers.RetrieveValueFromSparseDictionary(_versionMapping, saveAsReleaseVersion)
        Catch ex As Exception
            Throw New VersionToWriteNotSupportedException(Me)
        End Try

        If savingVersion = 2 Then
            WriteCustomTableItemToStream(outputStream, saveAsReleaseVersion)
        End If

        If savingVersion = 3 Then
            WriteParentToStream(outputStream, saveAsReleaseVersion)

            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        writer.Write(savingVersion)
        writer.Write(_numberOfColumns)
        If savingVersion <= 2 Then
            writer.Write(1)
        End If

        ' The writer is flushed but not disposed, because disposing a BinaryWriter would also
        ' close the caller's stream.
        writer.Flush()
    End Sub


    ''' <summary>
    ''' Maps release versions to the integer format version chosen in writeToStream.
    ''' </summary>
    Private ReadOnly _versionMapping As Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' For valid indices whose header is one of the listed per-charge fields, returns an empty
    ''' string so the totals cell is blank. Out-of-range indices, non-sequence headers and any other
    ''' field return Nothing instead.
    ''' </summary>
    Public Overrides Function GetNonCalculatedTotalValue(columnIndex As Integer) As String

        Dim hdr As PerSequenceTableHeader
        If columnIndex < _headers.Count AndAlso columnIndex >= 0 Then
            hdr = TryCast(_headers(columnIndex), PerSequenceTableHeader)
            If hdr Is Nothing Then Return Nothing

            If hdr.ColumnValue = PerSequenceTableHeader.TableField.Ring Then
                Return String.Empty
            End If
            If hdr.ColumnValue = PerSequenceTableHeader.TableField.DeckFrom Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.DeckTo Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.DetonatorLegLength Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.Delay Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.DelayNumber Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.Position Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.DistanceToCollar Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.Deck Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.ChargeDiameter Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.Breakthrough Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.Explosive Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.Blank Then
                Return String.Empty
            ElseIf hdr.ColumnValue = PerSequenceTableHeader.TableField.UniqueDelays Then
                Return String.Empty
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Sequence_Table
        End Get
    End Property

    ''' <summary>
    ''' Always enables the filtering option for this table.
    ''' </summary>
    Public Overrides Function ShowFiltering() As Boolean
        Return True
    End Function

End Class
