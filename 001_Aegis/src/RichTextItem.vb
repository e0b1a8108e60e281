' Renders rich text for a report, with its symbols resolved against the current project, scenario,
' ring and page. The stored text lives in a SymbolResolver, and the stream format is the base
' data, then a version number, then that text. Context and page setters feed the resolver.
' Property changes re-parse the text into a hidden RichTextBox and drop the cached metafile. Draw
' renders the text once through EM_FORMATRANGE into an EMF, keeps it until the next change, and
' scales it onto the target.
Imports System.Runtime.InteropServices
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary

Public Class RichTextItem
    Inherits ReportItemWithContext

    Private _richTextBox As New ExtendedRichTextBox()
    Private _metaFile As Imaging.Metafile

    Private _symbolResolver As New SymbolResolver(True)

    ''' <summary>An empty rich text, as a paste makes it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' Written by writeToStream and checked by ReadFromStream against the version found in the
    ''' stream.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 1

    Private Const CONTEXT_PROPERTY_IDENTIFIER As String = "Context"

    Public Const RICH_TEXT_PROPERTY_IDENTIFIER As String = "RichText"

    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As Integer

    ''' <summary>
    ''' The layouts of these structures mirror the native rich edit structures and are marshalled
    ''' field by field, so the field order must not change.
    ''' </summary>
    Private Structure _CHARRANGE
        Public cpMin As Integer
        Public cpMax As Integer

        Public Sub New(ByVal cpMin As Integer, ByVal cpMax As Integer)
            Me.cpMin = cpMin
            Me.cpMax = cpMax
        End Sub
    End Structure

    Private Structure _RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer

        Public Sub New(ByVal r As Rectangle)
            bottom = r.Bottom
            left = r.Left
            right = r.Right
            top = r.Top
        End Sub
    End Structure

    Private Const WM_USER As Integer = &H400S
    Private Const EM_FORMATRANGE As Integer = WM_USER + 57

    Private Structure _FORMATRANGE
        ' Actually HDC.  
        Public hdc As IntPtr

        ' Target HDC for determining text formatting.  
        Public hdcTarget As IntPtr

        ' Region of the DC to draw to (in twips).  
        Public rc As _RECT

        ' Region of the whole DC (page size) (in twips).  
        Public rcPage As _RECT

        ' Range of text to draw (see earlier declaration).  
        Public chrg As _CHARRANGE
    End Structure

    ''' <summary>
    ''' Reads in the same order writeToStream writes: base data, then an Int32 version, then the
    ''' string. Assigning the resolver text here raises no property change.
    ''' </summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        MyBase.ReadFromStream(inputStream)

        Dim binaryReader As New IO.BinaryReader(inputStream)

        Dim version As Integer = binaryReader.ReadInt32

        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType.Name)

        _symbolResolver.Text = binaryReader.ReadString

    End Sub

    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Dim binaryWriter As New IO.BinaryWriter(outputStream)

        binaryWriter.Write(_CURRENT_VERSION)

        ' Makes sure a text string is always written, so the reader never falls out of step.
        If _symbolResolver Is Nothing Then
            _symbolResolver = New SymbolResolver(True)
        End If
        binaryWriter.Write(_symbolResolver.Text)

        ' The writer is flushed but not disposed, so the shared stream stays open for the data
        ' that follows.
        binaryWriter.Flush()
    End Sub

    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()

        _symbolResolver.Project = _project
        _symbolResolver.Scenario = _scenario
        _symbolResolver.RingSet = _ringSet
        _symbolResolver.RingEntity = _ring
        _symbolResolver.Blast = _blast

        ' The cached image holds symbols resolved for the old context, so it is discarded and Draw
        ' renders again.
        If _metaFile IsNot Nothing Then _metaFile.Dispose()
        _metaFile = Nothing
    End Sub

    Public Overrides WriteOnly Property Page() As Integer
        Set(value As Integer)
            MyBase.Page = value
            _symbolResolver.Page = value
        End Set
    End Property

    Public Overrides WriteOnly Property PageCount() As Integer
        Set(value As Integer)
            MyBase.PageCount = value
            _symbolResolver.PageCount = value
        End Set
    End Property

    Public Overrides WriteOnly Property PageReference() As ReportPage
        Set(value As ReportPage)
            MyBase.PageReference = value
            _symbolResolver.PageReference = value
        End Set
    End Property

    ''' <summary>
    ''' The context comes from the resolver, that is, from the symbols the text uses.
    ''' </summary>
    Public Overrides ReadOnly Property Context() As IReportItem.ItemContext
        Get
            Return _symbolResolver.Context
        End Get
    End Property

    ''' <summary>
    ''' Any property change re-parses the text and invalidates the image. The background alpha is
    ''' forced to 255 so the box only ever gets an opaque colour.
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(propertyName As String)
        MyBase.OnPropertyChanged(propertyName)

        If _symbolResolver IsNot Nothing Then
            _richTextBox.Rtf = _symbolResolver.ParsedText
        End If
        If _metaFile IsNot Nothing Then _metaFile.Dispose()
        _metaFile = Nothing
        _backgroundColor = Color.FromArgb(255, _backgroundColor.R, _backgroundColor.G, _backgroundColor.B)
        If _richTextBox IsNot Nothing Then
            _richTextBox.BackColor = _backgroundColor
        End If
    End Sub

    <ComponentModel.Browsable(False)>
    Public Property RichText() As String
        Get
            Return _symbolResolver.Text
        End Get
        Set(value As String)
            If Not String.Equals(_symbolResolver.Text, value) Then
                Dim previousContext As IReportItem.ItemContext = _symbolResolver.Context
                _symbolResolver.Text = value
                ' Only a text edit that changes which context its symbols need reassigns the
                ' context and raises its notice, before the text notice.
                If _symbolResolver.Context <> previousContext Then ' avoid cycles here
                    assignContext()
                    OnPropertyChanged(CONTEXT_PROPERTY_IDENTIFIER)
                End If
                OnPropertyChanged(RICH_TEXT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Rich_Text
        End Get
    End Property

    Public Class ExtendedRichTextBox
        Inherits RichTextBox

        ''' <summary>
        ''' Draws the control's content onto g inside rect, which is given in twips. The result is
        ''' EM_FORMATRANGE's return value, the index of the first character that did not fit.
        ''' </summary>
        Public Function FormatRange(ByVal g As Graphics, ByVal rect As Rectangle) As Integer
            Dim fmtRange As _FORMATRANGE

            Dim charRange As New _CHARRANGE(0, Rtf.Length - 1)

            Dim area As New _RECT(rect)

            Dim hdc As IntPtr = g.GetHdc()

            fmtRange.chrg = charRange
            fmtRange.hdc = hdc
            fmtRange.hdcTarget = hdc
            fmtRange.rc = area

            Dim lprng As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(fmtRange))
            Marshal.StructureToPtr(fmtRange, lprng, False)

            ' Use EM_FORMATRANGE to draw the rtf text.  
            Dim result As Integer = SendMessage(Handle, EM_FORMATRANGE, 1, lprng)

            ' Free the formatting information cached by the control.
            SendMessage(Handle, EM_FORMATRANGE, 0, IntPtr.Zero)

            ' Release allocated resources and DCs  
            Marshal.FreeCoTaskMem(lprng)
            ' The device context must be released before GDI+ can use g again.
            g.ReleaseHdc(hdc)

            Return result
        End Function

    End Class

    Public Overrides Sub Draw(g As Graphics)
        ' The border width is taken off the size, and the image is later offset by half the
        ' border, so the text sits inside the border.
        Dim width As Integer = CInt(Size.Width - BorderWidth)
        Dim height As Integer = CInt(Size.Height - Me.BorderWidth)

        ' The text is re-parsed on every draw so that page symbols show the current page values.
        _richTextBox.Rtf = _symbolResolver.ParsedText

        ' With a zero or negative size, nothing is drawn, not even the border.
        If Not (width > 0 And height > 0 And _richTextBox.Rtf IsNot Nothing) Then
            Return
        End If

        If _metaFile Is Nothing Then
            Dim embeddedEMF = New IO.MemoryStream()

            Dim htmlGraphics As Graphics = Nothing
            ' A graphics object for the screen gives the metafile its reference device context.
            Dim screenGraphics As Graphics = Graphics.FromHwndInternal(IntPtr.Zero)
            Dim screenHdc As IntPtr = screenGraphics.GetHdc()

            Try
                _metaFile = New Imaging.Metafile(
                   embeddedEMF,
                   screenHdc,
                   Imaging.EmfType.EmfOnly
                   )

                htmlGraphics = Graphics.FromImage(_metaFile)
                ' The factor 15 converts pixels at 96 DPI to twips (1440 / 96); for example, a
                ' width of 200 becomes 3000 twips.
                _richTextBox.FormatRange(htmlGraphics, New Rectangle(0, 0, CInt(15.000000000000002 * width), CInt(15.000000000000002 * height)))

                htmlGraphics.Dispose()
            Finally
                ' Runs even if rendering fails, so the screen device context is always released.
                screenGraphics.ReleaseHdc(screenHdc)
                screenGraphics.Dispose()
                If embeddedEMF IsNot Nothing Then
                    embeddedEMF.Dispose()
                End If
            End Try
        End If

        ' The cached EMF is stretched to width × height. For example, with border 2 at location
        ' (10, 10), it is drawn at (11, 11).
        g.DrawImage(_metaFile, Location.X + Me.BorderWidth / 2, Location.Y + Me.BorderWidth / 2, CSng(width), CSng(height))

        ' The border is drawn last, on top of the text image.
        Me.DrawBorder(g)
    End Sub


End Class
