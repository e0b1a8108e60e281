' Holds a report as an ordered, observable list of pages, either as a template or as a concrete
' report made from a template. The template-to-report constructors use Expand to clone each
' template page once per element of its context (rings, ring sets, blasts) and stamp each copy
' with the report's project, scenario, ring set or blast. Report settings and one shared remote
' drilling model dictionary are handed to every page. Read and Write keep one versioned binary
' layout in which each distinct image is stored once in an image table, and pages refer to it by
' index. Clone is a Write followed by a Read, so every copy goes through that layout.
Imports System.IO
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Aegis.Extensions
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Aegis.UI
Imports UUBase.Common.Serialization
Imports UUBase.Common.DataStructures
Imports UUBase.Common.BlastObjects
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Exceptions
Imports Aegis.My.Resources
Partial Public Class Report
    Inherits ObservableCollectionWithElementPropertyChanged(Of ReportPage)
    Implements IGalleryObject
    Implements ICloneable
    Implements IDisposable

    ''' <summary>
    ''' Not part of the binary format; Clone copies it across by hand so a clone keeps its file
    ''' name.
    ''' </summary>
    Public Property FileName As String

#Region "Constructors"

    ''' <summary>An empty report on a portrait letter page.</summary>
    Public Sub New()
        ' PaperSize sizes are in hundredths of an inch, so 850 by 1100 is 8.5 by 11 inches. ID and
        ' description start empty rather than Nothing because Write passes them to
        ' BinaryWriter.Write(String), which throws on Nothing.
        _PaperSize = New Drawing.Printing.PaperSize("Letter", 850, 1100)
        _ID = String.Empty
        _description = String.Empty
    End Sub

    ''' <summary>The report read from the stream (see Read).</summary>
    Public Sub New(inputStream As Stream)
        Me.New()
        ' Read clears the page list and overwrites every header field, so the defaults set by
        ' Me.New only remain where an older file version has no such field.
        Read(inputStream)
    End Sub

    ''' <summary>A report of the source's type, paper, name and settings, without its pages (RecoverReportTemplate adds them); a template stays a template.</summary>
    Public Sub New(source As Report)
        Me.New()
        ' Passing source.Template keeps the template flag. RecoverReportTemplate then forces it to
        ' True after this constructor has run.
        CopyFrom(source, source.Template)
    End Sub

    ''' <summary>The project report the template makes: each of its pages once, for the project.</summary>
    Public Sub New(template As Report, project As Project)
        Me.New()
        ' Every template page gets a count of 1, so each page appears once whatever its context.
        Expand(template, Function(context) 1, Sub(page) page.Project = project)
    End Sub

    ''' <summary>
    ''' The scenario report the template makes: a ring-set page for each ring set of the scenario,
    ''' a blast page for each blast, the others once.
    ''' </summary>
    Public Sub New(template As Report, scenario As Scenario)
        Me.New()
        Expand(template, Function(context)
                             Select Case context
                                 ' Expand raises any count below 1 to 1. A scenario with no ring
                                 ' sets still gets one ring-set page, with Index 0.
                                 Case IReportItem.ItemContext.RingSet : Return scenario.RingSets.Count
                                 Case IReportItem.ItemContext.Blast : Return scenario.Blasts.Count
                                 Case Else : Return 1
                             End Select
                         End Function,
               Sub(page) page.Scenario = scenario)
    End Sub

    ''' <summary>The ring-set report the template makes: a ring (or slot) page for each ring of the ring set, the others once.</summary>
    Public Sub New(template As Report, ringSet As RingSet)
        Me.New()
        ' Ring and slot pages both use the number of all ring entities, so a set of 5 rings gives
        ' 5 copies of each ring or slot page.
        Expand(template, Function(context) If(context = IReportItem.ItemContext.Ring OrElse context = IReportItem.ItemContext.Slot, ringSet.RingEntities.Count, 1),
               Sub(page) page.RingSet = ringSet)
    End Sub

    ''' <summary>The blast report the template makes: each of its pages once, for the blast.</summary>
    Public Sub New(template As Report, blast As Blast)
        Me.New()
        Expand(template, Function(context) 1, Sub(page) page.Blast = blast)
    End Sub

    ''' <summary>
    ''' Copies by assignment, so the new report refers to the same PaperSize, thumbnail images and
    ''' settings object as the source, not to copies. Pages are not copied here.
    ''' </summary>
    Private Sub CopyFrom(source As Report, template As Boolean)
        _ReportType = source.Type
        _Template = template
        _PaperSize = source.PaperSize
        _Landscape = source.Landscape
        _ID = source.ID
        _description = source.Description
        _Thumbnail = source.Thumbnail
        _LargeThumbnail = source.LargeThumbnail
        _InterleavePages = source.InterleavePages
        ' Assigned through the property so the setter hooks RemoteDrillingChanged, builds a new
        ' model dictionary and raises the change. Reading source.ReportSettings also creates
        ' default settings on the source if it has none yet.
        ReportSettings = source.ReportSettings
    End Sub

    ''' <summary>
    ''' Makes the report's pages from the template's: each template page as many times as its
    ''' context asks (page index 0, 1, ...), all of one page first, or the pages taken in turn for
    ''' each index when the template interleaves its pages; each page gets the report's context.
    ''' </summary>
    Private Sub Expand(template As Report, countFor As Func(Of IReportItem.ItemContext, Integer), setContext As Action(Of ReportPage))
        ' Must run before any Add: it sets _Template to False, so OnCollectionChanged stamps each
        ' added page as a non-template and renumbers Page and PageCount after each addition.
        CopyFrom(template, False)
        ' One count per template page, in template order and never below 1, so counts(i) matches
        ' template(i).
        Dim counts = template.Select(Function(page) Math.Max(1, countFor(page.Context))).ToList()
        ' Add lets OnCollectionChanged give the page the report's settings and renumber the pages.
        ' The context and Index are set only after that. Index is the page's position within its
        ' own run of copies, not within the report.
        Dim makePage = Sub(templatePage As ReportPage, index As Integer)
                           Dim page = templatePage.Clone()
                           page.Template = False
                           Add(page)
                           setContext(page)
                           page.Index = index
                       End Sub
        ' Example with template pages A (count 2), B (count 1) and C (count 3): interleaved gives
        ' A0 B0 C0 A1 C1 C2, and the other branch gives A0 A1 B0 C0 C1 C2.
        If _InterleavePages Then
            ' Max throws on an empty list, so an empty template gives an upper bound of -1 and the
            ' loop runs zero times.
            For index = 0 To If(counts.Count = 0, -1, counts.Max() - 1)
                For i = 0 To template.Count - 1
                    ' Pages whose count is used up are skipped for the higher indexes rather than
                    ' repeated.
                    If index < counts(i) Then makePage(template(i), index)
                Next
            Next
        Else
            For i = 0 To template.Count - 1
                For index = 0 To counts(i) - 1
                    makePage(template(i), index)
                Next
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Stored in the file as its Int32 value, so reordering or inserting members changes the
    ''' meaning of reports already saved.
    ''' </summary>
    Public Enum ReportType
        ScenarioReport
        RingSetReport
        BlastReport
        ProjectReport
    End Enum

    Public Const TYPE_PROPERTY_IDENTIFIER As String = "Type"
    Private _ReportType As ReportType
    Public Property Type As ReportType
        Get
            Return _ReportType
        End Get
        Set
            ' An unchanged value raises no notification. The same guard is used by each setter
            ' below.
            If _ReportType = Value Then Return
            _ReportType = Value
            OnPropertyChanged(UI_Strings.str_Type)
        End Set
    End Property

    ''' <summary>
    ''' Set only by the constructors, Read and RecoverReportTemplate. When True, pages are not
    ''' numbered, page indexes are neither written nor read, and item indexes are cleared on Read.
    ''' </summary>
    Public ReadOnly Property Template As Boolean
        Get
            Return _Template
        End Get
    End Property
    Private _Template As Boolean

    Public Const NAME_PROPERTY_IDENTIFIER As String = "Name"
    Private _ID As String
    Public Property ID As String Implements IGalleryObject.ID
        Get
            Return _ID
        End Get
        Set
            ' The shared String.Equals accepts Nothing, but Nothing and an empty string count as
            ' different, so moving between them raises a change.
            If String.Equals(_ID, Value) Then Return
            _ID = Value
            OnPropertyChanged(UI_Strings.str_Name)
        End Set
    End Property

    Public Const DESCRIPTION_PROPERTY_IDENTIFIER As String = "Description"
    Private _description As String
    Public Property Description As String Implements IGalleryObject.Description
        Get
            Return _description
        End Get
        Set
            If String.Equals(_description, Value) Then Return
            _description = Value
            OnPropertyChanged(UI_Strings.str_Description)
        End Set
    End Property

    Public Const PAPER_SIZE_PROPERTY_IDENTIFIER As String = "PaperSize"
    Private _PaperSize As Drawing.Printing.PaperSize
    Public Property PaperSize As System.Drawing.Printing.PaperSize
        Get
            Return _PaperSize
        End Get
        Set
            ' Compares references: a new PaperSize with the same name and size still counts as a
            ' change.
            If _PaperSize Is Value Then Return
            _PaperSize = Value
            OnPropertyChanged(UI_Strings.str_Papersize)
        End Set
    End Property

    Public Const LANDSCAPE_PROPERTY_IDENTIFIER As String = "Landscape"
    Private _Landscape As Boolean
    Public Property Landscape As Boolean
        Get
            Return _Landscape
        End Get
        Set
            If _Landscape = Value Then Return
            _Landscape = Value
            OnPropertyChanged(UI_Strings.str_Landscape)
        End Set
    End Property

    Public Const THUMBNAIL_PROPERTY_IDENTIFIER As String = "Thumbnail"
    Private _Thumbnail As Drawing.Image
    Public Property Thumbnail As Drawing.Image
        Get
            Return _Thumbnail
        End Get
        Set
            ' The old image is replaced without being disposed. Dispose only disposes whichever
            ' image is current at that time.
            If _Thumbnail Is Value Then Return
            _Thumbnail = Value
            OnPropertyChanged(UI_Strings.str_Thumbnail)
        End Set
    End Property

    Public Const LARGE_THUMBNAIL_PROPERTY_IDENTIFIER As String = "LargeThumbnail"
    Private _LargeThumbnail As Drawing.Image
    Public Property LargeThumbnail As Drawing.Image
        Get
            Return _LargeThumbnail
        End Get
        Set
            If _LargeThumbnail Is Value Then Return
            _LargeThumbnail = Value
            OnPropertyChanged(UI_Strings.str_LargeThumbnail)
        End Set
    End Property

    Public Const INTERLEAVE_PAGES_PROPERTY_IDENTIFIER As String = "InterleavePages"
    Private _InterleavePages As Boolean
    Public Property InterleavePages As Boolean
        Get
            Return _InterleavePages
        End Get
        Set
            If _InterleavePages = Value Then Return
            _InterleavePages = Value
            OnPropertyChanged(UI_Strings.str_InterleavePages)
        End Set
    End Property

    Public Const PI_REPORT_SETTINGS As String = "ReportSettings"
    Private _ReportSettings As ReportSettings
    Public Property ReportSettings As ReportSettings
        Get
            ' Lazy creation: reading the property for the first time loads the global default
            ' report settings, hooks the event and replaces the remote drilling dictionary on
            ' every page. A plain read therefore has side effects.
            If _ReportSettings Is Nothing Then
                _ReportSettings = New ReportSettings
                _ReportSettings.Load(GlobalSettings.DefaultObjectSettings.Reports.ReportSettings)
                AddHandler _ReportSettings.RemoteDrillingChanged, AddressOf OnReportSettings_RemoteDrillingChanged
                GenerateRemoteDrillingModels()
            End If
            Return _ReportSettings
        End Get
        Set(newReportSettings As ReportSettings)
            ' Unhooking the old settings stops its RemoteDrillingChanged events from rebuilding
            ' this report's models. Nothing may be assigned, and the next read of the property
            ' then creates default settings again.
            If _ReportSettings Is newReportSettings Then Return
            If _ReportSettings IsNot Nothing Then
                RemoveHandler _ReportSettings.RemoteDrillingChanged, AddressOf OnReportSettings_RemoteDrillingChanged
            End If
            _ReportSettings = newReportSettings
            If _ReportSettings IsNot Nothing Then
                AddHandler _ReportSettings.RemoteDrillingChanged, AddressOf OnReportSettings_RemoteDrillingChanged
            End If
            ' Runs even when Nothing was assigned, so any cached models are thrown away whenever
            ' the settings object changes.
            GenerateRemoteDrillingModels()
            OnPropertyChanged(UI_Strings.str_ReportSettings)
        End Set
    End Property

    ''' <summary>
    ''' The gallery preview is the large thumbnail and the gallery thumbnail is the small one. Both
    ''' are returned as they are, not copied.
    ''' </summary>
    Public ReadOnly Property Preview As Drawing.Image Implements IGalleryObject.Preview
        Get
            Return _LargeThumbnail
        End Get
    End Property

    Public ReadOnly Property GalleryThumbNail As Drawing.Image Implements IGalleryObject.ThumbNail
        Get
            Return _Thumbnail
        End Get
    End Property

    ''' <summary>The preview drawn at the given size (Nothing when the report has no preview).</summary>
    Public Function generateThumbnail(width As Integer, height As Integer) As Drawing.Image Implements IGalleryObject.generateThumbnail
        If Preview Is Nothing Then Return Nothing
        ' The Bitmap constructor scales the preview to the given size and needs a positive width
        ' and height. The caller owns the new bitmap.
        Return New Drawing.Bitmap(Preview, width, height)
    End Function

    ''' <summary>
    ''' The Remote drilling models are a dictionary of point to RemoteDrillingModel which hold the design of remote drilling.
    ''' This dictionary is shared and passed amongst all report page sections, so that the graphic represention of the remote
    ''' drilling design does not have to be generated many times.
    ''' </summary>
    Private _RemoteDrillingModel As Dictionary(Of RingEntity, RemoteDrillingModel)

    ''' <summary>
    ''' True while Read adds pages. OnCollectionChanged then returns at once, so no change events
    ''' fire, and Read gives each page its template flag, settings and models itself.
    ''' </summary>
    Private Loading As Boolean

    ''' <summary>
    ''' Written as the first Int32 of every file. Read rejects files older than MINIMUM_READ_VERSION
    ''' and uses version checks to skip fields that older files lack.
    ''' </summary>
    Private Const CURRENT_FILE_VERSION As Integer = 8
    Private Const MINIMUM_READ_VERSION As Integer = 4

    ''' <summary>
    ''' Built by BuildImageCache for each Write. Each entry pairs a distinct image with its
    ''' serialized bytes, and an entry's position in the list is the ImageIndex stored in the items
    ''' that use it.
    ''' </summary>
    Private _ImageBank As List(Of Tuple(Of Drawing.Image, IO.MemoryStream))

    ''' <summary>
    ''' Recreates the shared remote drilling models dictionary and passes it to every report page.
    ''' This method is called whenever the RemoteDrilling property changes in the report settings,
    ''' or when the report settings object is created or changed.
    ''' </summary>
    Private Sub GenerateRemoteDrillingModels()
        ' A new dictionary is made rather than the old one cleared, and every current page is
        ' pointed at it, so all pages share one dictionary and old models are dropped.
        _RemoteDrillingModel = New Dictionary(Of RingEntity, RemoteDrillingModel)
        For Each page As ReportPage In Me
            page.RemoteDrillingModels = _RemoteDrillingModel
        Next
    End Sub

    Private Sub OnReportSettings_RemoteDrillingChanged(sender As Object, e As EventArgs)
        GenerateRemoteDrillingModels()
    End Sub

    ''' <summary>
    ''' Numbers pages from 1 and gives each the total; for 3 pages this gives 1 of 3, 2 of 3 and 3
    ''' of 3. Templates keep whatever numbers their pages carry.
    ''' </summary>
    Private Sub OnReport_PageChanged()
        If _Template Then Return
        Dim max_index As Integer = Me.Count - 1
        For i As Integer = 0 To max_index
            Dim page As ReportPage = Me(i)
            page.Page = i + 1
            page.PageCount = Me.Count
        Next
    End Sub

    Protected Overrides Sub OnCollectionChanged(e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' While Read is loading, even the base class event is held back, so listeners see no
        ' change for the pages Read adds.
        If Loading Then Return
        MyBase.OnCollectionChanged(e)

        If e.NewItems IsNot Nothing Then
            For Each newItem In e.NewItems
                ' Uses the _ReportSettings field rather than the property, so no default settings
                ' are created here. A page added before the settings exist gets Nothing.
                CType(newItem, ReportPage).Template = _Template
                CType(newItem, ReportPage).ReportSettings = _ReportSettings
            Next
        End If
        ' Runs after every change, including removals, moves and resets, so numbering always
        ' follows the current order.
        OnReport_PageChanged()
    End Sub

    ''' <summary>
    ''' Fields are read in exactly the order Write writes them: version, type, template flag, paper
    ''' name, width and height, landscape, ID, description, two thumbnails, image table, page count,
    ''' then for each page its data and (for non-templates) its Index, then the interleave flag and
    ''' the settings JSON.
    ''' </summary>
    Public Sub Read(inputStream As Stream)
        Dim load_error As Exception = Nothing
        Try
            ' Clear runs before Loading is set, so the reset is still announced to listeners.
            Me.Clear()

            Dim binaryReader As New BinaryReader(inputStream)
            Dim version As Integer = binaryReader.ReadInt32
            VersionHelpers.CheckVersion(Report.CURRENT_FILE_VERSION, version, Me.GetType.Name)
            ' Files older than version 4 are rejected here, before any other field is read.
            If version < MINIMUM_READ_VERSION Then Throw New VersionReadNotSupportedException(version.ToString, "Aegis.Report")
            If version >= 3 Then
                _ReportType = CType(binaryReader.ReadInt32, ReportType)
            Else
                _ReportType = ReportType.RingSetReport
            End If
            _Template = binaryReader.ReadBoolean
            Dim name As String = binaryReader.ReadString
            ' Visual Basic evaluates the arguments from left to right, so width is read before
            ' height, matching the order Write uses.
            _PaperSize = New Drawing.Printing.PaperSize(name, binaryReader.ReadInt32, binaryReader.ReadInt32)
            ' Set through the property, unlike the fields around it, so listeners are told of this
            ' change during the read.
            Landscape = binaryReader.ReadBoolean
            _ID = binaryReader.ReadString
            _description = binaryReader.ReadString
            _Thumbnail = binaryReader.ReadImage
            _LargeThumbnail = binaryReader.ReadImage

            ' From version 7 a table of shared images follows the header. Each image's key is its
            ' position in the file, and an entry that reads back as Nothing is left out, which
            ' leaves a gap in the keys.
            If version >= 7 Then
                Dim imageCount As Integer = binaryReader.ReadInt32

                _ImageCache = New Dictionary(Of Integer, Drawing.Image)
                For i As Integer = 0 To imageCount - 1
                    Dim image = binaryReader.ReadImage
                    If image IsNot Nothing Then
                        _ImageCache.Add(i, image)
                    End If
                Next
            End If
            Dim pages As Integer = binaryReader.ReadInt32
            ' Set only now, after the header, so the page additions below raise no collection
            ' events.
            Loading = True
            For i As Integer = 1 To pages
                Dim page As ReportPage = Nothing
                Try
                    ' The page reads from the same underlying stream as binaryReader, so the two
                    ' take turns at one stream position.
                    page = New ReportPage(inputStream)

                    If version >= 7 Then
                        For Each asReportItem In page
                            Dim reportItem = TryCast(asReportItem, ImageReportItem)
                            If reportItem IsNot Nothing Then
                                ' Only aggregatable items whose index exists in the table get the
                                ' shared image. Items with index -1 or -2, or with a key missing
                                ' from the table, keep whatever image the page read itself.
                                If reportItem.IsAggregatable AndAlso _ImageCache.Keys.Contains(reportItem.ImageIndex) Then
                                    reportItem.Image = _ImageCache(reportItem.ImageIndex)
                                End If
                            End If
                        Next
                    End If

                Catch ex As LoadingException(Of ReportPage)
                    ' A page that fails to load is still added in its recovered form. Only the
                    ' first such error is kept, and loading goes on with the remaining pages.
                    page = ex.Recovered
                    If load_error Is Nothing Then load_error = ex
                End Try

                Me.Add(page)
                ' OnCollectionChanged did nothing during loading, so the template flag, settings
                ' and shared models are set here. The ReportSettings property creates default
                ' settings on first use.
                page.Template = _Template
                page.ReportSettings = Me.ReportSettings
                page.RemoteDrillingModels = _RemoteDrillingModel
                If _Template Then
                    For Each reportItem In page
                        ' Template items lose their Index, since indexes are only given when a
                        ' report is made from the template.
                        reportItem.Index = Nothing
                    Next
                Else
                    ' The page index follows the page's own data, the order in which Write puts it
                    ' there.
                    If version >= 5 Then page.Index = binaryReader.ReadInt32
                End If
            Next
            If version >= 6 Then
                _InterleavePages = binaryReader.ReadBoolean
            End If

            If version >= 8 Then
                Dim serializedReportSettings = JSONHelper.Deserialize(Of Serialization.ReportSettingsDP)(binaryReader.ReadString(), Serialization.SerializationBinder.SerializationSettings())
                ' The stored settings are loaded into the existing settings object rather than
                ' replacing it, so pages keep the same reference and the event handler stays
                ' hooked.
                ReportSettings.Load(Serialization.ReportSettingsDP.LoadFromDataPackage(serializedReportSettings))
            End If

            Loading = False

            If load_error IsNot Nothing Then
                ' Thrown only after all pages are read, carrying this report so a caller can still
                ' use the recovered pages, with the first page error as the inner exception.
                Throw New LoadingException(Of Report)(Me, String.Format(UI_Strings.str_Error_while_loading_Report, ID), load_error)
            End If
        Catch ex As Exception When TypeOf ex Is IO.EndOfStreamException OrElse TypeOf ex Is LoadingException(Of Report)
            Throw New LoadingException(Of Report)(Me, String.Format(UI_Strings.str_Error_while_loading_Report, ID), load_error)
        Catch ex As Exception
            Throw
        Finally
            ' Runs on every exit, so a failed read does not leave collection events switched off.
            Loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Maps an image table index to its image. Read fills it from the file. Write's BuildImageCache
    ''' fills it with the images it takes off items, and Write's Finally uses it to put them back.
    ''' </summary>
    Private _ImageCache As Dictionary(Of Integer, Drawing.Image)

    ''' <summary>
    ''' Returns the position of the first bank entry showing the same image as the argument (by
    ''' AreSameImage), or -1 when there is none or the image is Nothing. The bank must already
    ''' exist, which BuildImageCache ensures.
    ''' </summary>
    Public Function ImageCacheContains(image As Drawing.Image) As Integer
        Dim index As Integer = -1

        If image Is Nothing Then Return -1
        If _ImageBank.Count = 0 Then Return -1

        Dim max_index As Integer = _ImageBank.Count - 1
        For i As Integer = 0 To max_index
            If _ImageBank(i) Is Nothing Then Continue For
            ' An entry whose image is tagged as a CAD image never counts as a match, so a CAD
            ' image never shares an entry already in the bank.
            If _ImageBank(i).Item1.Tag IsNot Nothing AndAlso TypeOf _ImageBank(i).Item1.Tag Is CadImageItem Then Continue For
            If Not image.AreSameImage(_ImageBank(i).Item1) Then Continue For
            index = i
            Exit For
        Next
        Return index
    End Function

    ''' <summary>
    ''' Example: three aggregatable items showing the same picture give one bank entry, and all
    ''' three get ImageIndex 0. Items that are not aggregatable, or have no image, keep ImageIndex
    ''' -1 and keep their image.
    ''' </summary>
    Private Sub BuildImageCache()
        _ImageBank = New List(Of Tuple(Of Drawing.Image, IO.MemoryStream))
        _ImageCache = New Dictionary(Of Integer, Drawing.Image)

        For Each page In Me
            For Each item As IReportItem In page
                Dim reportItemImage = TryCast(item, ImageReportItem)
                If reportItemImage Is Nothing Then Continue For
                ' Reset first, so an index left over from an earlier read or write is never reused
                ' by mistake.
                reportItemImage.ImageIndex = -1
                If reportItemImage.Image Is Nothing Then Continue For
                If Not reportItemImage.IsAggregatable Then Continue For
                reportItemImage.ImageIndex = ImageCacheContains(reportItemImage.Image)

                If reportItemImage.ImageIndex < 0 Then
                    ' The current count is the position the new entry will take once it is added
                    ' below.
                    reportItemImage.ImageIndex = _ImageBank.Count
                    Dim imageData As IO.MemoryStream = AddImageToBank(reportItemImage.Image)
                    If imageData Is Nothing Then
                        ' -2 marks an image that could not be serialized. The Continue skips
                        ' clearing the Image, so the item keeps its own image, and the Finally in
                        ' Write restores only indexes of 0 or more.
                        reportItemImage.ImageIndex = -2
                        Continue For
                    Else
                        _ImageBank.Add(New Tuple(Of Drawing.Image, IO.MemoryStream)(reportItemImage.Image, imageData))
                    End If

                    ' The key matches the position of the entry just added, so it agrees with the
                    ' item's ImageIndex.
                    _ImageCache.Add(_ImageBank.Count - 1, reportItemImage.Image)
                End If

                ' Reached for both matched and newly banked images. The item is left without its
                ' image until Write's Finally restores it from _ImageCache.
                reportItemImage.Image = Nothing
            Next
        Next

    End Sub

    ''' <summary>
    ''' Serializes the image into a new memory stream and returns it, or returns Nothing if
    ''' serializing throws. The writer is not disposed, because disposing a BinaryWriter closes its
    ''' stream, and Write copies that stream later.
    ''' </summary>
    Private Function AddImageToBank(image As Drawing.Image) As IO.MemoryStream

        Dim imageStream As IO.MemoryStream = Nothing
        imageStream = New IO.MemoryStream
        Try
            Dim writer As New BinaryWriter(imageStream)
            writer.Write(image)
            writer.Flush()
        Catch ex As Exception
            If imageStream IsNot Nothing Then imageStream.Dispose()
            Return Nothing
        End Try

        Return imageStream
    End Function

    ''' <summary>
    ''' BuildImageCache runs before the Try. Once it has taken images off items, the Finally puts
    ''' them back whether or not writing succeeds.
    ''' </summary>
    Public Sub Write(outputStream As Stream, saveAsReleaseVersion As Version)
        BuildImageCache()
        Try
        ' The error log is started fresh for each write, so the alert link later sends only this
        ' write's page errors.
        _ErrorLog = New Text.StringBuilder
        Dim binaryWriter As BinaryWriter
        binaryWriter = New BinaryWriter(outputStream)
        binaryWriter.Write(CURRENT_FILE_VERSION)
        binaryWriter.Write(CInt(_ReportType))
        binaryWriter.Write(_Template)
        ' PaperSize, ID and description must not be Nothing here, since BinaryWriter.Write(String)
        ' throws on Nothing.
        binaryWriter.Write(_PaperSize.PaperName)
        binaryWriter.Write(_PaperSize.Width)
        binaryWriter.Write(_PaperSize.Height)
        binaryWriter.Write(Landscape)
        binaryWriter.Write(_ID)
        binaryWriter.Write(_description)
        binaryWriter.Write(_Thumbnail)
        binaryWriter.Write(_LargeThumbnail)
        ' Flushed before bank bytes are copied straight into outputStream, so the writer's bytes
        ' come first and the order matches Read.
        binaryWriter.Flush()
        ' Counts only images that serialized successfully, which are exactly the ImageIndex values
        ' of 0 or more that items now hold.
        binaryWriter.Write(_ImageBank.Count)
        For Each imageData In _ImageBank
            ' MemoryStream.WriteTo copies the whole buffer whatever the stream's position, so the
            ' unrewound bank streams are written in full.
            imageData.Item2.WriteTo(outputStream)
        Next
        binaryWriter.Write(Count)
        binaryWriter.Flush()

        For Each page As ReportPage In Me
            ' Pages write themselves to the raw stream. Only non-template reports follow each page
            ' with its Index, matching the branch in Read.
            page.WriteToStream(outputStream, saveAsReleaseVersion)
            If Not _Template Then binaryWriter.Write(page.Index)
            If page.ErrorLog IsNot Nothing AndAlso page.ErrorLog.Length > 0 Then
                _ErrorLog.AppendLine(page.ErrorLog.ToString)
            End If
        Next
        binaryWriter.Write(_InterleavePages)

        ' Read through the property, so a report with no settings yet writes the default ones.
        Dim serializedReportSettings =
            JSONHelper.Serialize(Of Serialization.ReportSettingsDP)(
                Serialization.ReportSettingsDP.GetDataPackage(ReportSettings), Serialization.SerializationBinder.SerializationSettings())
        binaryWriter.Write(serializedReportSettings)

        If _ErrorLog IsNot Nothing AndAlso _ErrorLog.Length > 0 Then
            DesktopAlert.TextMarkupEnabled = True
            DesktopAlert.PlaySound = True
            ' Shown only when at least one page logged an error. Clicking the alert's link calls
            ' OnAlertMarkupLinkClick, which sends the log by email.
            DesktopAlert.Show(UI_Strings.str_Aegis_encountered_an_error_while, My.Resources.AEGIS_48x48, eDesktopAlertColor.Orange, eAlertPosition.BottomRight, 60, 0, Nothing, AddressOf OnAlertMarkupLinkClick)
        End If

        Finally
        For Each page As ReportPage In Me
            For Each item As IReportItem In page
                Dim reportItemImage = TryCast(item, ImageReportItem)
                ' Restores only items that received a bank index. Items at -1 or -2 never lost
                ' their image.
                If reportItemImage IsNot Nothing AndAlso reportItemImage.IsAggregatable AndAlso reportItemImage.ImageIndex >= 0 Then
                    reportItemImage.Image = _ImageCache(reportItemImage.ImageIndex)
                End If
            Next
        Next
        End Try
    End Sub

    ''' <summary>
    ''' Holds the errors from the latest Write, and the alert link handler reads it later.
    ''' </summary>
    Private _ErrorLog As Text.StringBuilder

    ''' <summary>
    ''' Puts a fixed header line before the page errors and opens an email to the support address. A
    ''' failure to create the email is shown in a message box instead of being thrown.
    ''' </summary>
    Private Sub OnAlertMarkupLinkClick(sender As System.Object, e As System.EventArgs)
        If _ErrorLog Is Nothing Then Return
        Dim error_log As New Text.StringBuilder
        error_log.AppendLine(UI_Strings.str_The_following_items_could_not_be_added_to_the_report)
        error_log.AppendLine(_ErrorLog.ToString)
        Try
            EmailHelper.GenerateEmail(ProjectConstants.SupportEmailAddress, UI_Strings.str_Failed_to_add_some_report_items_to_the, error_log.ToString)
        Catch ex As EmailHelperException
            MessageBox.Show(ex.Message, UI_Strings.str_Aegis_Email_Exception)
        End Try
    End Sub

    Public Function CloneImplementation() As Object Implements ICloneable.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' A deep copy of everything the binary format holds, made by a full Write and Read in memory.
    ''' It can therefore show the error alert, and it throws LoadingException if the copy cannot be
    ''' read back.
    ''' </summary>
    Public Overloads Function Clone() As Report
        Using ms As New IO.MemoryStream()
            Me.Write(ms, calmeZo.Aegis.Base.Version.MostRecent)
            ms.Position = 0
            Return New Report(ms) With {.FileName = FileName}
        End Using
    End Function

    Public Shared Function RecoverReportTemplate(existing_report As Report) As Report
        If existing_report Is Nothing Then Return Nothing

        ' The cloning constructor takes only the header fields and settings from the clone, not
        ' its pages.
        Dim recovered_template As New Report(existing_report.Clone)

        ' Set it to be a template.
        recovered_template._Template = True

        ' Every existing page becomes a template page, duplicates included: a report with pages
        ' A0, A1 and B0 gives a template with A, A and B.
        For Each page In existing_report
            Dim recovered_page = page.Clone
            recovered_page.Template = True
            recovered_template.Add(recovered_page)
        Next

        Return recovered_template
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing page. Otherwise the clone is marked as a non-template and gets
    ''' the given Index.
    ''' </summary>
    Private Function GetReportPageClone(report_page As ReportPage, index As Integer) As ReportPage
        If report_page Is Nothing Then Return Nothing
        Dim clone As ReportPage = report_page.Clone
        clone.Index = index
        clone.Template = False
        Return clone
    End Function

    ''' <summary>
    ''' Returns one clone for each source element, or Nothing when the page or the source is missing
    ''' or empty. A slot page gets clones only for slot rings.
    ''' </summary>
    Private Function GetReportPages(report_page As ReportPage, source As IEnumerable(Of Object)) As List(Of ReportPage)
        If report_page Is Nothing Then
            Return Nothing
        ElseIf source Is Nothing OrElse source.Count = 0 Then
            Return Nothing
        End If
        Dim report_pages As List(Of ReportPage) = New List(Of ReportPage)

        Dim is_slot_report As Boolean = False
        For Each reportItem In report_page
            ' A Ring item anywhere on the page wins over Slot items, so the page counts as a slot
            ' page only when it has Slot items and no Ring item.
            If reportItem.Context = IReportItem.ItemContext.Slot Then is_slot_report = True
            If reportItem.Context = IReportItem.ItemContext.Ring Then
                is_slot_report = False
                Exit For
            End If
        Next

        If is_slot_report Then
            ' Slot pages need a List(Of RingEntity). With any other source, the result for a slot
            ' page is an empty list.
            Dim rings As List(Of RingEntity) = TryCast(source, List(Of RingEntity))
            If rings IsNot Nothing Then
                Dim slot_ring_sets As New List(Of Integer)
                For Each ring In rings
                    ' Collects the positions of slot rings. If rings 1 and 3 of four are slot
                    ' rings, the clones get Index 1 and 3.
                    If RingEntityAccessors.IsSlotRing(ring) Then slot_ring_sets.Add(rings.IndexOf(ring))
                Next
                For Each index In slot_ring_sets
                    Dim clonePage = GetReportPageClone(report_page, index)
                    If clonePage IsNot Nothing Then report_pages.Add(clonePage)
                Next
            End If
        Else
            ' Non-slot pages get one clone per source element, with Index 0 up to Count - 1.
            For i As Integer = 0 To source.Count - 1
                Dim clonePage = GetReportPageClone(report_page, i)
                If clonePage IsNot Nothing Then report_pages.Add(clonePage)
            Next
        End If
        Return report_pages
    End Function

    ''' <summary>
    ''' For each index, one clone of every page in the group, in group order: pages P and Q with a
    ''' count of 3 give P0 Q0 P1 Q1 P2 Q2. No slot filtering is done here.
    ''' </summary>
    Private Function GetInterleavedReportPages(report_pages As List(Of ReportPage), page_count As Integer) As List(Of ReportPage)
        If report_pages Is Nothing OrElse report_pages.Count = 0 Then Return Nothing
        If page_count <= 0 Then Return Nothing

        Dim new_pages As List(Of ReportPage) = New List(Of ReportPage)

        Dim max_index As Integer = page_count - 1
        For interleave_index As Integer = 0 To max_index
            For Each page In report_pages
                Dim clonedPage = GetReportPageClone(page, interleave_index)
                If clonedPage IsNot Nothing Then new_pages.Add(clonedPage)
            Next
        Next

        Return new_pages
    End Function

    Private Sub InitializeNewReportPages(report_pages As List(Of ReportPage), source As IEnumerable(Of Object))
        If report_pages Is Nothing OrElse report_pages.Count = 0 Then Return
        If source Is Nothing OrElse source.Count = 0 Then Return
        Dim new_pages As List(Of ReportPage) = New List(Of ReportPage)

        ' Interleaving applies only to a group of more than one page. A single page always goes
        ' through GetReportPages, where slot filtering applies.
        If InterleavePages AndAlso report_pages.Count > 1 Then
            new_pages = GetInterleavedReportPages(report_pages, source.Count)
        Else

            For Each existing_page In report_pages
                Dim new_report_pages = GetReportPages(existing_page, source)
                If new_report_pages IsNot Nothing AndAlso new_report_pages.Count > 0 Then
                    new_pages.AddRange(new_report_pages)
                End If
            Next

        End If
        ' Nothing is added when the source is empty, so in that case the group's pages drop out of
        ' the report.
        If new_pages IsNot Nothing AndAlso new_pages.Count > 0 Then Me.AddRange(new_pages)
    End Sub

    ''' <summary>
    ''' A Nothing page never matches.
    ''' </summary>
    Private Function PageContextPredicate(report_page As ReportPage, context_predicate As PageConextDelegate) As Boolean
        If report_page Is Nothing Then
            Return False
        Else
            Return context_predicate(report_page.Context)
        End If
    End Function

    Private Delegate Function PageConextDelegate(page_context As IReportItem.ItemContext) As Boolean

    ''' <summary>
    ''' Walks the template pages in order. Each unbroken run of matching pages is expanded against
    ''' the source as one group, and each other page is added once as a clone. For a template of
    ''' Cover, R1, R2 and Summary with two rings, the Cover comes first, then the expanded ring
    ''' pages, then the Summary.
    ''' </summary>
    Private Sub InitializeSubreports(report As Report, source As IEnumerable(Of Object), context_predicate As PageConextDelegate)
        Dim page_queue As Queue(Of ReportPage) = New Queue(Of ReportPage)(report)
        Do While page_queue.Count > 0
            If PageContextPredicate(page_queue.Peek, context_predicate) Then
                Dim matching_report_pages As List(Of ReportPage) = New List(Of ReportPage)
                matching_report_pages.Add(page_queue.Dequeue)
                Do While page_queue.Count > 0 AndAlso PageContextPredicate(page_queue.Peek, context_predicate)
                    matching_report_pages.Add(page_queue.Dequeue)
                Loop
                InitializeNewReportPages(matching_report_pages, source)
            Else
                Dim clonedPage = page_queue.Dequeue
                If clonedPage IsNot Nothing Then Add(clonedPage.Clone)
            End If
        Loop
    End Sub

#Disable Warning IDE0051 ' Remove unused private members
    ''' <summary>
    ''' Ring and slot pages are expanded per ring entity, and the other pages are copied once.
    ''' </summary>
    Private Sub InitRingSetReports(report As Report, rings As List(Of RingEntity))
#Enable Warning IDE0051 ' Remove unused private members

        If report Is Nothing OrElse rings Is Nothing OrElse rings.Count = 0 Then Return

        Dim predicate As PageConextDelegate = Function(x) x = IReportItem.ItemContext.Ring OrElse x = IReportItem.ItemContext.Slot
        InitializeSubreports(report, rings, predicate)
    End Sub

    Private Sub InitProjectReports(report As Report, project As Project)
        ' With no scenarios nothing is added at all, not even pages without a scenario context.
        If project Is Nothing OrElse report Is Nothing OrElse project.Scenarios.Count = 0 Then Return

        ' Only Scenario pages are repeated, once per scenario of the project.
        Dim predicate As PageConextDelegate = Function(x) x = IReportItem.ItemContext.Scenario
        InitializeSubreports(report, project.Scenarios, predicate)
    End Sub

    ''' <summary>
    ''' Works like InitializeSubreports but with two kinds of run: ring-set pages use the scenario's
    ''' ring sets and blast pages use its blasts. A ring-set run followed directly by a blast run is
    ''' two separate groups.
    ''' </summary>
    Private Sub InitScenarioReports(report As Report, scenario As Scenario)
        If report Is Nothing OrElse scenario Is Nothing Then Return
        Dim page_queue As Queue(Of ReportPage) = New Queue(Of ReportPage)(report)
        Dim ringset_predicate As PageConextDelegate = Function(x) x = IReportItem.ItemContext.RingSet
        Dim blast_predicate As PageConextDelegate = Function(x) x = IReportItem.ItemContext.Blast
        Do While page_queue.Count > 0
            If PageContextPredicate(page_queue.Peek, ringset_predicate) Then
                Dim matching_report_pages As List(Of ReportPage) = New List(Of ReportPage)
                matching_report_pages.Add(page_queue.Dequeue)
                Do While page_queue.Count > 0 AndAlso PageContextPredicate(page_queue.Peek, ringset_predicate)
                    matching_report_pages.Add(page_queue.Dequeue)
                Loop
                InitializeNewReportPages(matching_report_pages, scenario.RingSets)
            ElseIf PageContextPredicate(page_queue.Peek, blast_predicate) Then
                Dim matching_report_pages As List(Of ReportPage) = New List(Of ReportPage)
                matching_report_pages.Add(page_queue.Dequeue)
                Do While page_queue.Count > 0 AndAlso PageContextPredicate(page_queue.Peek, blast_predicate)
                    matching_report_pages.Add(page_queue.Dequeue)
                Loop
                InitializeNewReportPages(matching_report_pages, scenario.Blasts)
            Else
                Dim clonedPage = page_queue.Dequeue
                If clonedPage IsNot Nothing Then Add(clonedPage.Clone)
            End If
        Loop
    End Sub

#Disable Warning IDE0051 ' Remove unused private members
    ''' <summary>
    ''' Ring-set runs expand over the blast's ring sets, and ring or slot runs expand over its ring
    ''' entities. Other pages are copied once.
    ''' </summary>
    Private Sub InitBlastReports(report As Report, blast As Blast)
#Enable Warning IDE0051 ' Remove unused private members
        If report Is Nothing OrElse blast Is Nothing Then Return
        Dim page_queue As Queue(Of ReportPage) = New Queue(Of ReportPage)(report)
        Dim ringset_predicate As PageConextDelegate = Function(x) x = IReportItem.ItemContext.RingSet
        Dim ring_predicate As PageConextDelegate = Function(x) x = IReportItem.ItemContext.Ring OrElse x = IReportItem.ItemContext.Slot
        Do While page_queue.Count > 0
            If PageContextPredicate(page_queue.Peek, ringset_predicate) Then
                Dim matching_report_pages As List(Of ReportPage) = New List(Of ReportPage)
                matching_report_pages.Add(page_queue.Dequeue)
                Do While page_queue.Count > 0 AndAlso PageContextPredicate(page_queue.Peek, ringset_predicate)
                    matching_report_pages.Add(page_queue.Dequeue)
                Loop
                InitializeNewReportPages(matching_report_pages, blast.Ringsets)
            ElseIf PageContextPredicate(page_queue.Peek, ring_predicate) Then
                Dim matching_report_pages As List(Of ReportPage) = New List(Of ReportPage)
                matching_report_pages.Add(page_queue.Dequeue)
                Do While page_queue.Count > 0 AndAlso PageContextPredicate(page_queue.Peek, ring_predicate)
                    matching_report_pages.Add(page_queue.Dequeue)
                Loop
                InitializeNewReportPages(matching_report_pages, blast.RingEntities)
            Else
                Dim clonedPage = page_queue.Dequeue
                If clonedPage IsNot Nothing Then Add(clonedPage.Clone)
            End If
        Loop

    End Sub

    ''' <summary>
    ''' The same bytes Write produces, with the same side effects: images are moved through the bank
    ''' and back, and the error alert may be shown.
    ''' </summary>
    Public Function ToArray(saveAsReleaseVersion As Version) As Byte()
        Using ms As New IO.MemoryStream()
            Me.Write(ms, saveAsReleaseVersion)
            Return ms.ToArray
        End Using
    End Function

    ''' <summary>
    ''' Set after the first Dispose call, so later calls do nothing.
    ''' </summary>
    Private _disposed As Boolean = False

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' Disposes every page and both thumbnails. A thumbnail copied through CopyFrom is the
            ' same object as in the source report, so disposing either report disposes it for
            ' both.
            For Each item As ReportPage In Items
                item.Dispose()
            Next
            If _Thumbnail IsNot Nothing Then
                _Thumbnail.Dispose()
            End If
            If _LargeThumbnail IsNot Nothing Then
                _LargeThumbnail.Dispose()
            End If
        End If
        _disposed = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
