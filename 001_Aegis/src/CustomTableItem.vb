' CustomTableItem is an abstract table that keeps an observable list of headers and uses it to
' hide data, size cells, pick fonts and formats, and serialize the table. GetData stores the ring,
' blast, ring set, scenario and project context, then runs populate. Populate drops the data
' arrays whose headers are hidden before the base class lays out the cells. Any change to the
' header list or to a header's properties repopulates, flags a remeasure and raises a Headers
' property change. Reading and writing share one field order: base data, version, header font,
' totals flag, header count, then each header.
Imports System.IO
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.DataStructures
Public MustInherit Class CustomTableItem
  Inherits TableItem

  ''' <summary>
  ''' True when headers describe columns, False when they describe rows; it stays False unless the
  ''' protected constructor sets it.
  ''' </summary>
  Private _columns As Boolean
  Protected _showTotals As Boolean
  Private _CURRENT_VERSION As Integer = 2
  ''' <summary>
  ''' Only release 71 has an entry, mapping to file version 2.
  ''' </summary>
  Private ReadOnly _versionMapping As New Dictionary(Of Integer, Integer) From {{71, 2}} ' maps release version to file version
  ''' <summary>A table whose headers are its rows, until a subclass says they are its columns.</summary>
  Public Sub New()
    MyBase.New()
    createHeaders()
  End Sub

  ''' <summary>A table whose headers are its columns (True) or its rows (False).</summary>
  Protected Sub New(ByVal columns As Boolean)
    ' Me.New() runs first, so the header list and its handlers exist before the orientation is
    ' set.
    Me.New()
    _columns = columns
  End Sub

#Region "properties"
  Public Const HEADERS_PROPERTY_IDENTIFIER As String = "Headers"
  Protected _headers As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
  Private Sub createHeaders()
    _headers = New ObservableCollectionWithElementPropertyChanged(Of TableHeader)()
    AddHandler _headers.CollectionChanged, AddressOf headers_CollectionChanged
    AddHandler _headers.ElementPropertyChanged, AddressOf headers_PropertyChanged
  End Sub

  Protected Function GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion As calmeZo.Aegis.Base.Version) As Integer
    Try
      ' Any failure of the lookup is reported to the caller as
      ' VersionToWriteNotSupportedException, so an unmapped release cannot be written.
      Return DictionaryHelpers.RetrieveValueFromSparseDictionary(_versionMapping, CInt(saveAsReleaseVersion))
    Catch ex As Exception
      Throw New VersionToWriteNotSupportedException(Me)
    End Try
  End Function

  Protected Overrides Sub populate()
    ' In row mode an outer array is dropped when its header is hidden; for example, headers
    ' [visible, hidden, visible] with four arrays keep arrays 0, 2 and 3. In column mode, entries
    ' inside each array are dropped by the same rule. Indexes past the header count are always
    ' kept.
    If _data IsNot Nothing AndAlso _headers IsNot Nothing Then
      ' assume data is in the "column" orientation
      Dim columns As New List(Of String())
      If _columns Then
        For c As Integer = 0 To _data.Length - 1
          Dim column As New List(Of String)
          For r As Integer = 0 To _data(c).Length - 1
            If r >= _headers.Count OrElse _headers(r).Visible Then
              column.Add(_data(c)(r))
            End If
          Next
          columns.Add(column.ToArray) ' add column
        Next
      Else
        For r As Integer = 0 To _data.Length - 1
          If r >= _headers.Count OrElse _headers(r).Visible Then
            columns.Add(_data(r)) ' add column
          End If
        Next
      End If

      ' _data is replaced by the filtered arrays before the base populate lays them out.
      _data = columns.ToArray
    End If

    MyBase.populate()
  End Sub

  Protected Function ReadCustomTableItem(inputStream As Stream, headerType As Type) As Integer
    Dim version As Integer
    MyBase.ReadFromStream(inputStream)

    Dim reader = New BinaryReader(inputStream)
    ' The version is read here, not in a helper, and it is checked before any later field is read.
    version = reader.ReadInt32() ' read version first and do not delegate
    VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType.Name)

    _headerFont = reader.ReadFont()
    _showTotals = reader.ReadBoolean()

    ' head data
    Dim headerCount As Integer = reader.ReadInt32
    For i As Integer = 1 To headerCount
      ' Each header is built through a constructor of headerType that takes the stream, so it
      ' reads its own fields. Every Add fires headers_CollectionChanged and repopulates the table.
      _headers.Add(CType(Activator.CreateInstance(headerType, inputStream), TableHeader))
    Next

    Return version
  End Function

  '''<returns>The file version of the header being read</returns>
  Protected Overridable Function ReadFromStreamAndReadHeaders(inputStream As IO.Stream, headerType As Type) As Integer
    Return Me.ReadCustomTableItem(inputStream, headerType)
  End Function

  Protected Sub WriteCustomTableItemToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
    MyBase.writeToStream(outputStream, saveAsReleaseVersion)

    Dim writer As New IO.BinaryWriter(outputStream)
    ' This writes the same field order that ReadCustomTableItem reads.
    writer.Write(GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion))

    writer.Write(_headerFont)
    writer.Write(_showTotals)

    writer.Write(_headers.Count)
    ' Flushing makes the writer's bytes reach the stream before each header writes to the stream
    ' directly, so the header data follows the count.
    writer.Flush() ' flush stream before serializing #2

    ' header data
    For Each [header] In _headers
      [header].writeToStream(outputStream, saveAsReleaseVersion)
    Next
  End Sub

  Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
    Me.WriteCustomTableItemToStream(outputStream, saveAsReleaseVersion)
  End Sub

  Protected Overrides Function Measure(row As Integer, column As Integer, g As Graphics) As SizeF
    Dim size As SizeF = MyBase.Measure(row, column, g)
    ' In column mode the header's MinimumSize widens the cell; in row mode it raises the row
    ' height. Cells with no header keep the base size.
    If _columns Then
      If column < _headers.Count Then
        Dim index As Integer = Me.GetHeaderIndexFromDataIndex(column)
        If index >= 0 Then
          Return New SizeF(Math.Max(size.Width, _headers(index).MinimumSize), size.Height)
        End If
      Else
        Return size
      End If
    Else
      If row < _headers.Count Then
        Dim index As Integer = Me.GetHeaderIndexFromDataIndex(row)
        If index >= 0 Then
          Return New SizeF(size.Width, Math.Max(size.Height, _headers(index).MinimumSize))
        End If
      Else
        Return size
      End If
    End If

    Return size
  End Function

''' <summary>
''' Maps a visible index to its position in the full header list. With headers [A visible, B hidden,
''' C visible], index 1 selects C and returns 2. It returns -1 when no visible header sits at that
''' index.
''' </summary>
Protected Function GetHeaderIndexFromDataIndex(visibleColumnIndex As Integer) As Integer
  ' if no headers - can't find
  ' if empty - can't find
  ' if data not in sync - may be default so ignore
  If _headers Is Nothing OrElse _headers.Count = 0 OrElse visibleColumnIndex > _headers.Count - 1 Then
    Return -1
  End If

  ' filter to visible headers
  Dim visibleHeaders As List(Of TableHeader) = _headers.Where(Function(h) h.Visible).ToList

  ' invalid if too many columns
  If visibleColumnIndex >= visibleHeaders.Count Then
    Return -1
  End If

  ' we've got our column
  Dim header As TableHeader = visibleHeaders(visibleColumnIndex)

  ' now,get the index of our column/header
  Return _headers.IndexOf(header)
End Function

#End Region

#Region "Gurus"
  Protected Overrides Function getFont(row As Integer, column As Integer) As Font
    If _headerFont IsNot Nothing Then
      ' Row 0 in column mode, or column 0 in row mode, is the header line and gets the header
      ' font, but only when one is set.
      If (_columns And row = 0) OrElse (Not _columns And column = 0) Then
        Return _headerFont
      End If
    End If
    Return MyBase.getFont(row, column)
  End Function

  Public Function GetData(re As RingEntity, blast As Blast, ringset As RingSet, scenario As Scenario, project As Project) As String()()
    _ring = re
    _ringSet = ringset
    _scenario = scenario
    _project = project
    _blast = blast

    ' get data
    Me.populate()

    Return _data
  End Function

#End Region


#Region "processing and formatting"
  Protected Overrides Function getFormat(row As Integer, column As Integer) As StringFormat
    If _columns Then
      If column < _headers.Count Then
        Dim index As Integer = Me.GetHeaderIndexFromDataIndex(column)
        If index >= 0 Then
          ' The first cell in the header direction uses the header's _headerFormat; the rest of
          ' that line uses _columnFormat. A cell with no matching header gets a new default
          ' StringFormat.
          If row = 0 Then
            Return _headers(index)._headerFormat
          End If
          Return _headers(index)._columnFormat
        End If
      End If
    Else ' rows
      If row < _headers.Count Then
        Dim index As Integer = GetHeaderIndexFromDataIndex(row)
        If index >= 0 Then
          If column = 0 Then
            Return _headers(index)._headerFormat
          End If
          Return _headers(index)._columnFormat
        End If
      End If
    End If

    ' default
    Return New StringFormat
  End Function


#End Region

#Region "Properties"

  Public Const HEADER_FONT_PROPERTY_IDENTIFIER As String = "HeaderFont"
  Private _headerFont As Font
  Public Property HeaderFont As Font
    Get
      Return _headerFont
    End Get
    Set(value As Font)
      ' The comparison is by reference, so a property change is raised only when a different Font
      ' instance is assigned.
      If _headerFont IsNot value Then
        _headerFont = value
        OnPropertyChanged(HEADER_FONT_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property

  Protected Overrides Sub buildPropertySettingsList()
    MyBase.buildPropertySettingsList()

    ' This exposes Headers and, under Appearance, HeaderFont, keyed by the same identifiers that
    ' OnPropertyChanged raises.
    Dim s As PropertySettings = New PropertySettings(HEADERS_PROPERTY_IDENTIFIER)
    s.DisplayName = My.Resources.UI_Strings.str_Headers
    _propertySettingsList.Add(s)
    Dim fontPropertySettings As PropertySettings = New PropertySettings(HEADER_FONT_PROPERTY_IDENTIFIER) With {.DisplayName = My.Resources.UI_Strings.str_Header_Font}
    fontPropertySettings.Category = My.Resources.UI_Strings.str_Appearance
    _propertySettingsList.Add(fontPropertySettings)
  End Sub
#End Region

#Region "events"
  ''' <summary>
  ''' The handlers take no parameters, so each event is handled by the same refresh: repopulate,
  ''' mark the layout for remeasuring, then notify listeners.
  ''' </summary>
  Private Sub headers_CollectionChanged()
    populate()
    _measureRequired = True
    OnPropertyChanged(HEADERS_PROPERTY_IDENTIFIER)
  End Sub

  Private Sub headers_PropertyChanged()
    populate()
    _measureRequired = True
    OnPropertyChanged(HEADERS_PROPERTY_IDENTIFIER)
  End Sub

#End Region

  Public MustOverride Sub LaunchEditor()
End Class
