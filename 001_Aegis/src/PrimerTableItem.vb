Imports System.ComponentModel
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

''' <summary>
''' Shows a table of primer counts of a blast, a ring set or a ring (the report editor inserts it
''' with 0, 1 or 2), with one row per primer and a total.
''' </summary>
Public Class PrimerTableItem
    Inherits GenericSortableTableItem(Of PerBlastPrimerTableHeader.TableField)

    Private Const CURRENT_VERSION As Integer = 1

    Private _context As IReportItem.ItemContext

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>The primer count of a blast (0), a ring set (1) or a ring (2), with a primer and a count column.</summary>
    Public Sub New(parameter As Integer)
        Me.New()
        Select Case parameter
            Case 0 : _context = IReportItem.ItemContext.Blast
            Case 1 : _context = IReportItem.ItemContext.RingSet
            Case Else : _context = IReportItem.ItemContext.Ring
        End Select
        _headers.Add(New PerBlastPrimerTableHeader() With {.ColumnValue = PerBlastPrimerTableHeader.TableField.PrimerName})
        _headers.Add(New PerBlastPrimerTableHeader() With {.ColumnValue = PerBlastPrimerTableHeader.TableField.Count})
    End Sub

    <Editor(GetType(PerBlastPrimerTableHeader.CollectionEditor), GetType(Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Primer_Count
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Primer_Count
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        With CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerBlastPrimerTableHeader)), GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
            Dim sp As New RuntimeServiceProvider
            .EditValue(sp, sp, _headers)
        End With
    End Sub

    ''' <summary>The primer column carries the "Total" label of the totals row.</summary>
    Public Overrides Function GetNonCalculatedTotalValue(columnIndex As Integer) As String
        If columnIndex < 0 OrElse columnIndex >= _headers.Count Then Return Nothing
        Dim header = TryCast(_headers(columnIndex), PerBlastPrimerTableHeader)
        If header Is Nothing Then Return Nothing
        If header.ColumnValue = PerBlastPrimerTableHeader.TableField.PrimerName Then Return My.Resources.UI_Strings.str_Total
        Return Nothing
    End Function

    ''' <summary>One row per primer of the blast, ring set or ring; a missing source gives an empty table.</summary>
    Public Overrides Function GetUnformattedObjectRows() As List(Of TableItemRow)
        Dim rows As New List(Of TableItemRow)
        Dim counts As Dictionary(Of Primer, Integer) = Nothing
        Select Case Context
            Case IReportItem.ItemContext.Blast
                If _blast IsNot Nothing Then counts = BlastExtensions.GetCountByPrimer(_blast)
            Case IReportItem.ItemContext.RingSet
                If _ringSet IsNot Nothing Then counts = _ringSet.CountByPrimer
            Case IReportItem.ItemContext.Ring
                If _ring IsNot Nothing Then counts = RingEntityCalculations.GetCountByPrimer(_ring)
        End Select
        If counts Is Nothing Then Return rows
        For Each kvp In counts
            Dim rowValue(_headers.Count - 1) As Object
            For i As Integer = 0 To _headers.Count - 1
                rowValue(i) = CType(_headers(i), PerBlastPrimerTableHeader).getValue(kvp.Key, kvp.Value)
            Next
            rows.Add(New TableItemRow(rowValue.ToList, kvp.Key))
        Next
        Return rows
    End Function

    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        ReadParentFromStream(inputStream, GetType(PerBlastPrimerTableHeader))
        Dim br As New System.IO.BinaryReader(inputStream)
        Dim ver As Integer = br.ReadInt32()
        VersionHelpers.CheckVersion(CURRENT_VERSION, ver, Me.GetType.Name)
        _context = CType(br.ReadInt32(), IReportItem.ItemContext)
        Me.ReadFromChild(inputStream)
    End Sub

    Public Overrides Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        Dim bw As New System.IO.BinaryWriter(outputStream)
        bw.Write(CURRENT_VERSION)
        bw.Write(CInt(_context))
        ' Flushed, not disposed: disposing would close the caller's stream.
        bw.Flush()
        Me.WriteFromChild(outputStream, saveAsReleaseVersion)
    End Sub

    Public Overrides Function ShowFiltering() As Boolean
        Return True
    End Function

End Class
