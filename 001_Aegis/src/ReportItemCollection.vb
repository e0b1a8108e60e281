' Keeps report items in an observable collection and moves them through a versioned binary format:
' a version integer, an item count, then for each item a type ID (its index in the type table)
' followed by the item's own data. Reading maps each ID back to a type and builds the item through
' a constructor that takes the stream. Writing buffers into memory streams, and when an item fails
' to save it puts a red TextItem describing the error in its place and records the failure in an
' error log. Cloning and the clipboard reuse the same format, and the clipboard methods also add
' plain formats (image, text, RTF, CSV or an enhanced metafile through Win32 calls) beside the
' serialized data. Dispose passes disposal on to each item that is IDisposable.
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports calmeZo.Aegis.UI

Partial Public Class ReportItemCollection
    Inherits UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of IReportItem)
    Implements ICloneable, IDisposable
#Region "listing"
    ''' <summary>
    ''' Written first by WriteToStream and checked against the stream's own version in
    ''' ReadFromStream before any item is read.
    ''' </summary>
    Private m_Version As Int32 = 1
    Private Const mcPurpose As Int32 = 3
    ''' <summary>
    ''' Standard Windows clipboard format number for an enhanced metafile handle, used with the
    ''' Win32 calls below.
    ''' </summary>
    Private Const CF_ENHMETAFILE As Int32 = 14

    ''' <summary>
    ''' Each type's position in this array is the type ID written before every item in the stream,
    ''' so saved data depends on the order. Add new types only at the end; reordering or removing
    ''' entries makes existing streams load as the wrong types. Every type that gets saved must
    ''' appear here, because Array.IndexOf returns -1 for a missing type.
    ''' </summary>
    ' The entries of the types this program doesn't hold stand as Nothing so that the others keep
    ' their position; the program's own report items follow.
    Private Shared mReportItemTypes As Type() = {
        Nothing,
        GetType(ImageReportItem),
        Nothing,
        GetType(TableItem),
        Nothing,
        Nothing,
        Nothing,
        GetType(TextItem),
        Nothing,
        GetType(BorderReportItem),
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        GetType(LineReportItem),
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        Nothing,
        GetType(AngleDisplayReportItem),
        GetType(ArrowItem),
        GetType(AzimuthDisplayReportItem),
        GetType(BlastContext_AllCostItemsTable),
        GetType(BlastContext_ProductTable),
        GetType(BlastPlanViewItem),
        GetType(BlastPropertiesItem),
        GetType(BlastSummaryTableItem),
        GetType(BlastTimingItem),
        GetType(BlockModelEvaluationResultsTableItem),
        GetType(CadImageItem),
        GetType(ComparisonTableItem),
        GetType(DetonatorByDelayTable),
        GetType(DetonatorByLegLengthAndDelayTable),
        GetType(DetonatorCountTable),
        GetType(DetonatorLegLengthTable),
        GetType(DiameterTableItem),
        GetType(DimensionReportItem2),
        GetType(DrawingScaleReportItem),
        GetType(EditableTableItem),
        GetType(ExplosiveTable2),
        GetType(ExplosiveTable_DEPRECATED),
        GetType(ExtendedHoleTableItem),
        GetType(ExtendedRingSetSummaryTableItem),
        GetType(FragmentationGraphItem_DEPRECATED),
        GetType(GraphItem_DEPRECATED),
        GetType(HoleTableItem),
        GetType(LegendTableItem),
        GetType(LongSectionView),
        GetType(MuckPileTableItem_DEPRECATED),
        GetType(MuckpileHistogramItem_DEPRECATED),
        GetType(PerBlastBarChartItem_DEPRECATED),
        GetType(PlanViewItem),
        GetType(ProjectContext_CompareProductTable),
        GetType(ProjectContext_RingsetCostsItemsTable),
        GetType(ProjectContext_ScenarioCostsItemsTable),
        GetType(ProjectTableItem),
        GetType(RectangleItem),
        GetType(ReferenceLineCoordinateTableItem_DEPRECATED),
        GetType(ReferenceLineInfoTable),
        GetType(RichTextItem),
        GetType(RingContext_AllCostItemsTable),
        GetType(RingContext_HoleCostItemsTable),
        GetType(RingContext_ProductTable),
        GetType(RingPropertiesItem),
        GetType(RingSetPropertiesItem),
        GetType(RingSetRingViewItem),
        GetType(RingSetSummaryTableItem),
        GetType(RingTableItem),
        GetType(RingViewItem),
        GetType(RingsetContext_AllCostItemsTable),
        GetType(RingsetContext_ProductTable),
        GetType(RingsetContext_RingCostItemsTable),
        GetType(ScenarioContext_BlastCostsItemsTable),
        GetType(ScenarioContext_ProductTable),
        GetType(ScenarioContext_RingCostItemsTable),
        GetType(ScenarioContext_RingsetCostsItemsTable),
        GetType(ScenarioPropertiesItem),
        GetType(SequenceTableItem),
        GetType(SlotContext_CostTable),
        GetType(SlotContext_ProductTable),
        GetType(SlotTableItem),
        GetType(SlotViewItem),
        GetType(StopeDiameterTableItem),
        GetType(VODGraphItem_DEPRECATED),
        GetType(WeightPerDelayTable),
        GetType(PrimerTableItem),
        GetType(DispersantScheduleTableViewItem),
        GetType(ScenarioContext_AllCostItemsTable)
        }
#End Region

#Region "clipboard api"
    ''' <summary>
    ''' These Win32 functions work on the system clipboard directly rather than through the Forms
    ''' Clipboard class, so every OpenClipboard must be matched by a CloseClipboard before other
    ''' programs can use the clipboard.
    ''' </summary>
    Public Declare Function OpenClipboard Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Public Declare Function EmptyClipboard Lib "user32.dll" () As Boolean
    Public Declare Function SetClipboardData Lib "user32.dll" (ByVal uFormat As Integer, ByVal ByValhWnd As IntPtr) As IntPtr
    Public Declare Function CloseClipboard Lib "user32.dll" () As Boolean
    Public Declare Function GetClipboardData Lib "user32.dll" (ByVal uFormat As Integer) As IntPtr
    Public Declare Function IsClipboardFormatAvailable Lib "user32.dll" (ByVal uFormat As Integer) As Short
    ''' <summary>
    ''' With a null file name CopyEnhMetaFile makes an in-memory copy, so the pasted metafile stays
    ''' valid after the clipboard is closed or its contents change.
    ''' </summary>
    Public Declare Function CopyEnhMetaFile Lib "gdi32.dll" Alias "CopyEnhMetaFileA" (ByVal hemfSrc As IntPtr, ByVal hNULL As IntPtr) As IntPtr

    ''' <summary>
    ''' Registering the same format name returns the same number in every process, so the
    ''' report-items format string maps to one shared clipboard format ID.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="RegisterClipboardFormat", SetLastError:=True)>
    Private Shared Function RegisterClipboardFormat(ByVal lpszFormat As String) As UInteger
    End Function
#End Region

#Region "Implementaiton"
    ''' <summary>
    ''' The base observable collection is filled from the given sequence.
    ''' </summary>
    Public Sub New(items As System.Collections.Generic.IEnumerable(Of IReportItem))
        MyBase.New(items)
    End Sub

    Public Sub New()
        Me.New(New List(Of IReportItem))
    End Sub

    ''' <summary>The items read from the stream.</summary>
    Public Sub New(inputStream As Stream)
        ' The collection is set up empty before ReadFromStream appends the stream's items to it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' Reads from the stream's current position and appends to whatever the collection already
    ''' holds. Every item type must have a public constructor that takes a Stream; that constructor
    ''' reads its own data and leaves the stream at the next type ID, so the reader and the items
    ''' share one stream position.
    ''' </summary>
    Public Overridable Sub ReadFromStream(inputStream As Stream)
        Try
            Dim reader As New BinaryReader(inputStream)
            ' The field order here must match the order WriteToStream uses: version, then count,
            ' then the entries.
            Dim sourceVersion As Int32 = reader.ReadInt32()

            calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(m_Version, sourceVersion, Me.GetType.Name)

            ' A count of zero leaves the collection unchanged. The loop runs 1 To itemCount
            ' inclusive, which is itemCount passes.
            Dim itemCount = reader.ReadInt32()
            For index As Int32 = 1 To itemCount
                Dim typeID As Int32 = reader.ReadInt32()
                ' An ID beyond the table raises IndexOutOfRangeException, which passes through the
                ' outer handler unchanged.
                Dim doneType As Type = mReportItemTypes(typeID)

                Try
                    ' Activator.CreateInstance wraps any exception thrown inside the item's
                    ' constructor in a TargetInvocationException, which the handler below catches.
                    Dim reportItem As IReportItem = CType(Activator.CreateInstance(doneType, New Object() {inputStream}), IReportItem)
                    ' If the item supplies a replacement error item, that replacement is added
                    ' instead; Nothing means the item is added as read.
                    Dim errItem As IReportItem = reportItem.CreateErrorTextItem()
                    Add(If(errItem Is Nothing, reportItem, errItem))
                Catch ex As System.Reflection.TargetInvocationException
                    ' The message names the type ID and the type. This LoadingException is then
                    ' caught by the outer filter and wrapped once more, so callers see it nested.
                    Throw New UUBase.Common.Serialization.LoadingException(Of ReportItemCollection)(
                        Me, String.Format(My.Resources.UI_Strings.str_Error_while_loading_report_item, typeID, doneType), ex)
                End Try
            Next index
        Catch loadEx As Exception When (TypeOf loadEx Is IO.EndOfStreamException _
                                           OrElse TypeOf loadEx Is UUBase.Common.Serialization.LoadingException(Of ReportItemCollection))
            ' The filter catches streams that run out while the header or a type ID is being read,
            ' and per-item failures that were already wrapped, and gives both a general loading
            ' message.
            Throw New UUBase.Common.Serialization.LoadingException(Of ReportItemCollection)(Me, My.Resources.UI_Strings.str_Error_while_loading_report_item1, loadEx)
        Catch ex As Exception
            ' Any other exception is rethrown with its stack trace intact.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The whole result is built in a memory stream and copied to the output only at the end. Each
    ''' call to WriteReportItemToStream writes exactly one entry, either the item or an error
    ''' substitute, so the count written up front always matches the entries.
    ''' </summary>
    Public Overridable Sub WriteToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim reportItem As IReportItem = Nothing
        ' Reset so that ErrorLog reports only the failures from this call, and stays Nothing if
        ' none occur.
        m_ErrorLog = Nothing

        Try
            Using memStream As MemoryStream = New MemoryStream(), writer As BinaryWriter = New BinaryWriter(memStream)
                writer.Write(m_Version)

                ' Write the count of items.
                writer.Write(Me.Count)
                ' Flushed so the header bytes are in memStream before the items write to memStream
                ' directly.
                writer.Flush()

                For Each reportItem In Me
                    WriteReportItemToStream(reportItem, memStream, saveAsReleaseVersion)
                Next reportItem
                ' Cleared so that a failure after the loop reports "none" instead of the last
                ' item.
                reportItem = Nothing
                ' WriteTo copies the whole buffer no matter where the stream's position is.
                memStream.WriteTo(outputStream)
            End Using
        Catch ex As Exception
            ' If anything escapes the block above, the output gets a complete one-item collection:
            ' a red error text sized 850 by 1100 at the origin.
            Dim errorTextItem As TextItem = New TextItem()
            errorTextItem.Text = String.Format(My.Resources.UI_Strings.str_Item, _
             If(reportItem IsNot Nothing, reportItem.GetType().ToString(), My.Resources.UI_Strings.str_none2), ex.Message, ex.StackTrace)
            errorTextItem.TextColor = Color.Red
            errorTextItem.Location = New Point(0, 0)
            errorTextItem.Size = New Size(850, 1100)  'default to portrait legal

            ' The writer is left undisposed, because disposing a BinaryWriter also closes the
            ' caller's output stream.
            Dim thisWriter As BinaryWriter = New BinaryWriter(outputStream)
            thisWriter.Write(m_Version)
            thisWriter.Write(1)
            ' TextItem is at index 7 in the type table, so 7 is written as the type ID.
            thisWriter.Write(Array.IndexOf(mReportItemTypes, errorTextItem.GetType()))
            errorTextItem.writeToStream(outputStream, saveAsReleaseVersion)
            thisWriter.Flush()

            ' An empty name still gets logged, because LogError skips only Nothing.
            LogError("", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one entry: the type ID, then the item's data. The entry is buffered so that an item
    ''' that fails partway leaves nothing in the output, and the catch then writes a substitute
    ''' entry. A Nothing item raises the ArgumentException, which that same catch turns into an
    ''' error entry.
    ''' </summary>
    Public Sub WriteReportItemToStream(reportItem As IReportItem, outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Try
            If (reportItem Is Nothing) Then
                Throw New ArgumentException("(reportItem Is Nothing)")
            End If

            Using memStream As MemoryStream = New MemoryStream(), writer As BinaryWriter = New BinaryWriter(memStream)
                ' GetType returns the exact runtime type, so a class derived from a listed type
                ' does not match that type's entry.
                writer.Write(Array.IndexOf(mReportItemTypes, reportItem.GetType()))
                writer.Flush()
                reportItem.writeToStream(memStream, saveAsReleaseVersion)
                ' The entry reaches the output only after the item has serialized completely.
                memStream.WriteTo(outputStream)
            End Using
        Catch ex As Exception
            ' The substitute defaults to 200 by 200 at (100, 100) unless the failed item gives a
            ' rectangle to take over.
            Dim errorTextItem As TextItem = New TextItem()
            errorTextItem.Text = String.Format("Error saving item {0}: {1} {2}", _
             If(reportItem IsNot Nothing, reportItem.GetType().ToString(), "none"), ex.Message, ex.StackTrace)
            errorTextItem.TextColor = Color.Red
            errorTextItem.Location = New Point(100, 100)
            errorTextItem.Size = New Size(200, 200)

            ' controls inheriting from RectangularReportItem are converted into TextItems at their location
            Dim rectangularReportItem As IRectangularReportItem = TryCast(reportItem, IRectangularReportItem)
            If rectangularReportItem IsNot Nothing Then
                errorTextItem.Location = rectangularReportItem.Location
                errorTextItem.Size = rectangularReportItem.Size
            End If

            ' Not disposed, so that outputStream stays open for the caller and for the following
            ' entries.
            Dim thisWriter As BinaryWriter = New BinaryWriter(outputStream)
            thisWriter.Write(Array.IndexOf(mReportItemTypes, errorTextItem.GetType()))
            errorTextItem.writeToStream(outputStream, saveAsReleaseVersion)
            thisWriter.Flush()

            ' The log uses the failed item's type name, or "Error" when the item was Nothing.
            LogError(If(reportItem IsNot Nothing, reportItem.GetType().ToString(), "Error"), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing until a failure is logged. Each failed item adds a four-line block.
    ''' </summary>
    Private m_ErrorLog As StringBuilder

    Public ReadOnly Property ErrorLog() As StringBuilder
        Get
            ' Callers must check for Nothing, which means no failure has been logged since the
            ' last WriteToStream call began.
            Return m_ErrorLog
        End Get
    End Property

    ''' <summary>
    ''' A call with a Nothing name or exception adds nothing to the log.
    ''' </summary>
    Private Sub LogError(itemName As String, ex As Exception)
        If itemName IsNot Nothing AndAlso ex IsNot Nothing Then
            If m_ErrorLog Is Nothing Then
                m_ErrorLog = New StringBuilder
            End If
            m_ErrorLog.AppendLine("Failed to save report Item")
            m_ErrorLog.AppendLine(String.Format("Item: {0}", itemName))
            m_ErrorLog.AppendLine(String.Format("Message: {0}", ex.Message))
            m_ErrorLog.AppendLine(String.Format("Stack Trace: {0}", ex.StackTrace))
        End If
    End Sub

    ''' <summary>
    ''' Copy the items to the clipboard
    ''' </summary>
    ''' <param name="handle">window that opens the clipboard</param>
    Public Sub CopyToClipboard(handle As IntPtr)
        Dim memStream As MemoryStream = New MemoryStream()

        'Serialize the data to the stream.
        Me.WriteToStream(memStream, calmeZo.Aegis.Base.Version.MostRecent)
        memStream.Flush()
        ' The serialized items go under the program's own format so they can be pasted back as
        ' report items. Plain formats are added below only when exactly one item is copied.
        Dim copyDataObject As New DataObject(GlobalSettings.ClipboardReportItemsIDENTIFIER, memStream)

        If Items.Count = 1 Then
            If TypeOf Items(0) Is ImageReportItem Then
                'if only item is an ImageReportItem then copy that to the clipboard so it can be pasted
                'to other programs (not just our report)
                Dim theImage = CType(Items(0), ImageReportItem).Image
                If theImage IsNot Nothing Then
                    'if metafile then just go with that
                    If TypeOf theImage Is Imaging.Metafile Then
                        ' A metafile goes through the Win32 overload, which places both the
                        ' serialized data and a metafile handle on the clipboard itself, and the
                        ' DataObject is not used.
                        CopyToClipboard(handle, CType(theImage, System.Drawing.Imaging.Metafile), memStream)
                        Exit Sub
                    End If
                    ' A non-metafile image is added as a bitmap format beside the serialized data.
                    copyDataObject.SetImage(CType(Items(0), ImageReportItem).Image)
                End If

            ElseIf TypeOf Items(0) Is TextItem Then
                Dim theText As String = CType(Items(0), TextItem).Text
                If Not String.IsNullOrEmpty(theText) Then
                    ' Empty text adds no text format, so only the program's own format is copied.
                    copyDataObject.SetText(theText)
                End If

            ElseIf TypeOf Items(0) Is RichTextItem Then
                Dim code = CType(Items(0), RichTextItem).RichText
                If Not String.IsNullOrEmpty(code) Then
                    copyDataObject.SetText(code, TextDataFormat.Rtf)
                End If

            ElseIf TypeOf Items(0) Is TableItem Then
                ' Each cell is followed by a comma, including the last one in its row, and each
                ' row ends with a newline. Numeric cells are parsed with NumberStyles.Any and
                ' reformatted; in an en-US culture "1,234.50" becomes "1234.5".
                Dim data As String()() = CType(Items(0), TableItem).Data
                If data IsNot Nothing Then
                    Dim csv As New StringWriter
                    For Each row As String() In data
                        For Each cell As String In row
                            'write the report field values
                            Dim cellText As String = If(cell IsNot Nothing, cell.Replace(My.Resources.UI_Strings.str_UnitSymbol, ""), String.Empty)
                            Dim number As Double = 0
                            If Double.TryParse(cellText, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, number) Then
                                cellText = number.ToString()
                            End If
                            cellText = String.Format("{0}", cellText)
                            csv.Write(String.Format("{0},", cellText))
                        Next cell
                        'new line
                        csv.Write(Environment.NewLine)
                    Next row

                    ' The CSV is stored as UTF-8 bytes in a stream under the CSV data format.
                    Dim csvBytes As Byte() = Encoding.UTF8.GetBytes(csv.ToString())
                    Dim csvStream As MemoryStream = New MemoryStream()
                    csvStream.Write(csvBytes, 0, csvBytes.Length)
                    copyDataObject.SetData(DataFormats.CommaSeparatedValue, csvStream)
                End If

            ElseIf TypeOf Items(0) Is BorderReportItem Then
                Dim borderItem As BorderReportItem = CType(Items(0), BorderReportItem)
                Dim borderWidth As Single = CType(Items(0), BorderReportItem).BorderWidth
                ' The stroke is centred on the edge, so the bounds grow by half the border width
                ' plus one pixel on each side. For example, location (10, 20), size 100 by 50 and
                ' width 4 give (7, 17, 106, 56).
                Dim bounds As New Rectangle(CInt(borderItem.Location.X - borderWidth / 2 - 1),
                                            CInt(borderItem.Location.Y - borderWidth / 2 - 1),
                                            CInt(borderItem.Size.Width + borderWidth + 2),
                                            CInt(borderItem.Size.Height + borderWidth + 2))
                ' The screen device context is needed only as the reference device while the
                ' metafile is created, so it is released straight after.
                Dim screenGraphics As Drawing.Graphics = Drawing.Graphics.FromHwndInternal(IntPtr.Zero)
                Dim screenHdc As IntPtr = screenGraphics.GetHdc()
                ' EmfPlusDual records GDI+ records together with plain GDI records, so programs
                ' that cannot read EMF+ can still draw the copy.
                Dim recordedMetafile As New Imaging.Metafile(memStream, screenHdc, bounds,
                                                             Imaging.MetafileFrameUnit.Pixel, Imaging.EmfType.EmfPlusDual)
                screenGraphics.ReleaseHdc(screenHdc)
                screenGraphics.Dispose()
                Dim metaGraphics As Drawing.Graphics = Nothing
                metaGraphics = System.Drawing.Graphics.FromImage(recordedMetafile)
                ' The graphics must be disposed before GetHenhmetafile is called, because the
                ' recording is finished only when it is disposed.
                Items(0).Draw(metaGraphics)
                metaGraphics.Dispose()

                ' The registered number for the program's format name is what SetClipboardData
                ' needs for the custom data.
                Dim enhancedMetafileRawID As UInt32 = RegisterClipboardFormat(GlobalSettings.ClipboardReportItemsIDENTIFIER)

                ' EmptyClipboard also makes the opening window the clipboard owner, which Win32
                ' requires before SetClipboardData.
                If Not OpenClipboard(handle) OrElse Not EmptyClipboard() Then
                    Exit Sub
                End If
                'CF_ENHMETAFILE=14
                SetClipboardData(CF_ENHMETAFILE, recordedMetafile.GetHenhmetafile())

                ' SetClipboardData takes a global memory handle rather than a managed array, so
                ' the bytes are copied into HGlobal memory, which belongs to the system once the
                ' call succeeds.
                Dim reportData() As Byte = memStream.ToArray()
                'Allocate the unmanaged memory
                Dim unmanagedPointer As IntPtr = Marshal.AllocHGlobal(reportData.Count)
                'Copy the managed byte buffer to the unmanaged memory
                Marshal.Copy(reportData, 0, unmanagedPointer, reportData.Count)

                ' FromClipboard later reads this format back as a MemoryStream.
                SetClipboardData(CInt(enhancedMetafileRawID), unmanagedPointer)

                ' Closing the clipboard makes the new data available to other programs.
                ClipboardUtilsClose()
                Exit Sub
            End If
        End If

        ' Used for every case except the two handled through Win32, including empty and multi-item
        ' selections.
        Clipboard.SetDataObject(copyDataObject)
    End Sub

    Private Shared Sub ClipboardUtilsClose()
        CloseClipboard()
    End Sub

    ''' <summary>
    ''' Puts the serialized items and the image as an enhanced metafile on the clipboard, for a
    ''' single metafile image.
    ''' </summary>
    Private Sub CopyToClipboard(handle As IntPtr, clipboardMetafile As System.Drawing.Imaging.Metafile, memStream As IO.MemoryStream)
        Dim enhancedMetafileRawID As UInt32 = RegisterClipboardFormat(GlobalSettings.ClipboardReportItemsIDENTIFIER)

        If Not OpenClipboard(handle) OrElse Not EmptyClipboard() Then
            Exit Sub
        End If

        'Write out my data
        Dim reportData() As Byte = memStream.ToArray()
        Dim unmanagedPointer As IntPtr = Marshal.AllocHGlobal(reportData.Count)
        Marshal.Copy(reportData, 0, unmanagedPointer, reportData.Count)
        SetClipboardData(CInt(enhancedMetafileRawID), unmanagedPointer)

        ' A clone is used because calling GetHenhmetafile leaves the Metafile it is called on
        ' unusable, and the item's own image must stay usable.
        Dim enhancedMetaFileHandle As IntPtr = CType(clipboardMetafile.Clone(), System.Drawing.Imaging.Metafile).GetHenhmetafile()
        SetClipboardData(CF_ENHMETAFILE, enhancedMetaFileHandle)

        CloseClipboard()
    End Sub

    ''' <summary>
    ''' Tries the clipboard contents in order: the program's own format (the full collection), RTF,
    ''' an enhanced metafile, then a bitmap. An empty collection is returned when none of them is
    ''' present.
    ''' </summary>
    Public Shared Function FromClipboard(handle As IntPtr) As ReportItemCollection
        Dim pastedItems As New ReportItemCollection()

        Dim clipboardData As IDataObject = System.Windows.Forms.Clipboard.GetDataObject()
        ' With autoConvert False, this gives Nothing unless the program's own format is on the
        ' clipboard.
        Dim reportItemStream As MemoryStream = CType(clipboardData.GetData(GlobalSettings.ClipboardReportItemsIDENTIFIER, False), MemoryStream)
        Try
            If reportItemStream IsNot Nothing Then
                ' The collection is fully read before Finally disposes the stream, because the
                ' Return value is evaluated first.
                Return New ReportItemCollection(reportItemStream)
            End If
        Finally
            If reportItemStream IsNot Nothing Then
                reportItemStream.Dispose()
            End If
        End Try

        ' RTF is skipped when an enhanced metafile and CSV are both offered, so that case falls
        ' through to the image branches.
        If Clipboard.ContainsText(TextDataFormat.Rtf) And Not (clipboardData.GetDataPresent(DataFormats.EnhancedMetafile) And clipboardData.GetDataPresent(DataFormats.CommaSeparatedValue)) Then
            Dim itm As New RichTextItem
            itm.RichText = Clipboard.GetText(TextDataFormat.Rtf)
            ' The pasted text gets the same default box as a substitute item, 200 by 200 at (100,
            ' 100).
            itm.Location = New Point(100, 100)
            itm.Size = New Size(200, 200)
            pastedItems.Add(itm)
            Return pastedItems
        End If

        If clipboardData.GetDataPresent(DataFormats.EnhancedMetafile, True) Then
            If OpenClipboard(handle) Then
                Dim handleFromMetafile As IntPtr = IntPtr.Zero
                If IsClipboardFormatAvailable(CF_ENHMETAFILE) <> 0 Then
                    ' GetClipboardData returns a handle the clipboard still owns, so a private
                    ' copy is made before closing.
                    handleFromMetafile = CopyEnhMetaFile(GetClipboardData(CF_ENHMETAFILE), IntPtr.Zero)
                End If
                ' The metafile is copied before the clipboard is closed. When the clipboard cannot be
                ' opened or has no metafile, nothing is pasted.
                CloseClipboard()
                If Not handleFromMetafile = IntPtr.Zero Then
                    ' we decode the item that is in the metafile buffer (in the clipboard image) rather than the tagged raw data
                    Dim pastedMetafile As Imaging.Metafile = New Imaging.Metafile(handleFromMetafile, True)

                    Dim imageItem As ImageReportItem = New ImageReportItem With {.Image = CType(pastedMetafile.Clone(), System.Drawing.Imaging.Metafile)}
                    imageItem.Location = New Point(100, 100)

                    ' For example, a 1000 by 500 metafile gives a ratio of 2, so the item becomes
                    ' 500 wide (width capped at 500) and 250 high.
                    Dim metaFileRatio As Single = Convert.ToSingle(pastedMetafile.Size.Width / pastedMetafile.Size.Height)
                    If metaFileRatio > 0 Then
                        Dim imageWidth As Int32 = Math.Min(500, pastedMetafile.Size.Width)
                        imageItem.Size = New Size(imageWidth, CInt(imageWidth / metaFileRatio))
                    Else
                        Dim imageHeight As Int32 = Math.Min(500, pastedMetafile.Size.Height)
                        imageItem.Size = New Size(CInt(metaFileRatio * imageHeight), imageHeight)
                    End If

                    pastedItems.Add(imageItem)
                End If
            End If
        ElseIf clipboardData.GetDataPresent(DataFormats.Bitmap) Then
            ' The bitmap item is added with no location or size set, so it keeps the item's
            ' defaults.
            pastedItems.Add(New ImageReportItem With {.Image = CType(clipboardData.GetData(DataFormats.Bitmap), Bitmap)})
        End If

        Return pastedItems
    End Function
#End Region

#Region "ICloneable Members"
    ''' <summary>
    ''' ICloneable.Clone passes the call on to the typed Clone.
    ''' </summary>
    Public Overridable Function CloneImplementation() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing the collection out and reading it back, so any item that fails
    ''' to save appears in the copy as its red error text.
    ''' </summary>
    Public Overridable Function Clone() As ReportItemCollection
        Dim memoryStream As New IO.MemoryStream()
        WriteToStream(memoryStream, calmeZo.Aegis.Base.Version.MostRecent)
        ' The stream must be rewound, because the constructor reads from the current position,
        ' which is at the end after writing.
        memoryStream.Seek(0, System.IO.SeekOrigin.Begin)
        Return New ReportItemCollection(memoryStream)
    End Function

#End Region

#Region "dispose pattern"
    ''' <summary>
    ''' Ensures the items are disposed at most once.
    ''' </summary>
    Private bDisposed As Boolean

    ''' <summary>
    ''' Items are disposed only on an explicit Dispose call, but the flag is set in both cases.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' dispose managed state (managed objects).
        If (Not Me.bDisposed) AndAlso disposing Then
            For Each itm In Items
                If TypeOf itm Is IDisposable Then
                    CType(itm, IDisposable).Dispose()
                End If
            Next
        End If
        bDisposed = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Tells the garbage collector that no finalization is needed once disposal has run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
