Imports System.ComponentModel
Imports System.IO

Namespace Common

    ''' <summary>
    ''' What is known of an exception the program met: the program, the system, the exception itself,
    ''' captures of the program's windows and the active project. It is shown by <see cref="ExceptionViewer"/>,
    ''' written to a (gzipped) exception file and read back from it (LandingForm3.OpenExceptionFile).
    ''' </summary>
    Public Class ExceptionHandler
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Written first by WriteToStream; the stream constructor reads this number and does not
        ''' act on it.
        ''' </summary>
        Private Const FormatVersion As Integer = 1

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _emailAddress As String = String.Empty
        Private _userComment As String = String.Empty

        Public Property ApplicationName As String = String.Empty
        Public Property ApplicationVersion As String = String.Empty
        ''' <summary>When it happened, in UTC and the invariant "r" pattern: text, as the viewer binds it to a text box.</summary>
        Public Property TimeOccurred As String = String.Empty
        Public Property OSVersionInformation As String = String.Empty
        Public Property ExceptionMessage As String = String.Empty
        Public Property ExceptionSource As String = String.Empty
        Public Property ExceptionType As String = String.Empty
        Public Property StackTrace As String = String.Empty
        ''' <summary>
        ''' Filled either by capturing a window in the constructor or by decoding PNG images in the
        ''' stream constructor; all of them are written as PNG only while SaveScreenCaptures is on.
        ''' </summary>
        Public Property ScreenCaptures As New List(Of Bitmap)
        Public Property Licenses As New List(Of Byte())
        Public Property CurrentProject As Project

        ''' <summary>Files sent with the report by e-mail (not written to the exception file).</summary>
        Public Property FilesToAttach As List(Of String)

        ''' <summary>Whether the screen captures are written to the exception file.</summary>
        Public Property SaveScreenCaptures As Boolean = True

        Public Property EmailAddress As String
            Get
                Return _emailAddress
            End Get
            Set(value As String)
                ' The PropertyChanged raised here keeps the viewer's text box in step. The stream
                ' constructor sets the backing fields directly, so reading a file raises no event.
                _emailAddress = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(EmailAddress)))
            End Set
        End Property

        Public Property UserComment As String
            Get
                Return _userComment
            End Get
            Set(value As String)
                _userComment = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(UserComment)))
            End Set
        End Property

        Public Sub New(ex As Exception, project As Project)
            Me.New(ex, project, Nothing)
        End Sub

        ''' <summary>The exception as it was met, with the active project and a capture of the given window.</summary>
        Public Sub New(ex As Exception, project As Project, form As Form)
            ApplicationName = My.Application.Info.ProductName
            ApplicationVersion = ProductInformation.VERSION
            TimeOccurred = Date.UtcNow.ToString("r", Globalization.CultureInfo.InvariantCulture)
            OSVersionInformation = String.Format("{0} ({1} bit), .NET {2}", Environment.OSVersion, If(Environment.Is64BitOperatingSystem, 64, 32), Environment.Version)
            If ex IsNot Nothing Then
                ExceptionMessage = If(ex.Message, String.Empty)
                ExceptionSource = If(ex.Source, String.Empty)
                ' StackTrace keeps ex.ToString rather than ex.StackTrace, so the type, the
                ' message, any inner exceptions and the trace are all in one text.
                ExceptionType = ex.GetType.FullName
                StackTrace = ex.ToString
            End If
            CurrentProject = project
            ' Bitmap cannot be built with a zero width or height, and a disposed window cannot be
            ' drawn, so those cases are skipped before the try.
            If form IsNot Nothing AndAlso Not form.IsDisposed AndAlso form.Width > 0 AndAlso form.Height > 0 Then
                Try
                    Dim capture As New Bitmap(form.Width, form.Height)
                    form.DrawToBitmap(capture, New Rectangle(0, 0, form.Width, form.Height))
                    ScreenCaptures.Add(capture)
                Catch captureException As Exception
                    ' A window that cannot be drawn leaves no capture.
                End Try
            End If
        End Sub

        ''' <summary>An exception read back from an exception file.</summary>
        Public Sub New(input As Stream)
            ' The reader is never disposed, so the caller's stream stays open. Fields are read in
            ' the exact order WriteToStream writes them; any change of order or type on one side
            ' must be made on the other too.
            Dim reader As New BinaryReader(input)
            reader.ReadInt32() ' format version
            ApplicationName = reader.ReadString()
            ApplicationVersion = reader.ReadString()
            TimeOccurred = reader.ReadString()
            _emailAddress = reader.ReadString()
            _userComment = reader.ReadString()
            OSVersionInformation = reader.ReadString()
            ExceptionMessage = reader.ReadString()
            ExceptionSource = reader.ReadString()
            ExceptionType = reader.ReadString()
            StackTrace = reader.ReadString()
            Dim captureCount As Integer = reader.ReadInt32()
            For i As Integer = 1 To captureCount
                Dim bytes As Byte() = reader.ReadBytes(reader.ReadInt32())
                ' The MemoryStream is left open, because a GDI+ Bitmap needs its source stream for
                ' as long as the bitmap lives.
                ScreenCaptures.Add(New Bitmap(New MemoryStream(bytes)))
            Next
            Dim licenseCount As Integer = reader.ReadInt32()
            For i As Integer = 1 To licenseCount
                Licenses.Add(reader.ReadBytes(reader.ReadInt32()))
            Next
            ' A length of 0 means no project was written; CurrentProject then stays Nothing.
            Dim projectLength As Integer = reader.ReadInt32()
            If projectLength > 0 Then
                CurrentProject = New Project(New MemoryStream(reader.ReadBytes(projectLength)))
            End If
        End Sub

        Public Sub WriteToStream(output As Stream)
            ' Each string goes out with BinaryWriter's length prefix, which is what
            ' BinaryReader.ReadString expects. Every list is written as an Int32 count followed by
            ' length-prefixed byte arrays.
            Dim writer As New BinaryWriter(output)
            writer.Write(FormatVersion)
            ' Nothing is written as an empty string, so reading back never finds a missing field,
            ' only an empty one.
            writer.Write(If(ApplicationName, String.Empty))
            writer.Write(If(ApplicationVersion, String.Empty))
            writer.Write(If(TimeOccurred, String.Empty))
            writer.Write(If(EmailAddress, String.Empty))
            writer.Write(If(UserComment, String.Empty))
            writer.Write(If(OSVersionInformation, String.Empty))
            writer.Write(If(ExceptionMessage, String.Empty))
            writer.Write(If(ExceptionSource, String.Empty))
            writer.Write(If(ExceptionType, String.Empty))
            writer.Write(If(StackTrace, String.Empty))
            If SaveScreenCaptures Then
                writer.Write(ScreenCaptures.Count)
                For Each capture In ScreenCaptures
                    Using png As New MemoryStream()
                        capture.Save(png, Imaging.ImageFormat.Png)
                        ' The Int32 length is written before the bytes so the reader knows how
                        ' many to take with ReadBytes.
                        writer.Write(CInt(png.Length))
                        writer.Write(png.ToArray())
                    End Using
                Next
            Else
                ' With captures turned off, a count of 0 keeps the layout unchanged, so the reader
                ' simply finds no captures.
                writer.Write(0)
            End If
            writer.Write(Licenses.Count)
            For Each license In Licenses
                writer.Write(license.Length)
                writer.Write(license)
            Next
            Dim projectBytes As Byte() = Nothing
            If CurrentProject IsNot Nothing Then
                Using projectStream As New MemoryStream()
                    ' The project is first serialized in its most recent format into a buffer,
                    ' because its byte length has to be written ahead of its bytes.
                    CurrentProject.WriteToStream(projectStream, calmeZo.Aegis.Base.Version.MostRecent)
                    projectBytes = projectStream.ToArray()
                End Using
            End If
            If projectBytes Is Nothing Then
                writer.Write(0)
            Else
                writer.Write(projectBytes.Length)
                writer.Write(projectBytes)
            End If
            ' Flush pushes the writer's buffered bytes into the output. The writer is not
            ' disposed, so the caller still owns the output and closes it, which finishes the gzip
            ' stream in WriteExceptionToFile.
            writer.Flush()
        End Sub

        Public Overrides Function ToString() As String
            Dim text As New Text.StringBuilder()
            text.AppendLine(ApplicationName & " " & ApplicationVersion)
            text.AppendLine(TimeOccurred)
            text.AppendLine(OSVersionInformation)
            ' The e-mail address and the user comment get a line only when they are not empty. A
            ' blank line then separates the header from the exception details.
            If Not String.IsNullOrEmpty(EmailAddress) Then text.AppendLine(EmailAddress)
            If Not String.IsNullOrEmpty(UserComment) Then text.AppendLine(UserComment)
            text.AppendLine()
            text.AppendLine(ExceptionType)
            text.AppendLine(ExceptionMessage)
            text.AppendLine(ExceptionSource)
            text.AppendLine(StackTrace)
            Return text.ToString()
        End Function
    End Class

    ''' <summary>Keeps a record of each exception the program meets in the exceptions folder.</summary>
    Public Module ErrorReporting
        Public Sub WriteExceptionToFile(handler As ExceptionHandler)
            Dim folder As String = ProjectConstants.DefaultExceptionFolderPath
            Directory.CreateDirectory(folder)
            ' TimeOccurred must hold text in the "r" pattern, as the constructors produce it;
            ' otherwise ParseExact throws. The name keeps the time to the second, and
            ' FileMode.Create replaces any file that already has the same name.
            Dim fileName As String = Path.Combine(folder, "AEGIS_EXCEPTION_" & Date.ParseExact(handler.TimeOccurred, "r", Globalization.CultureInfo.InvariantCulture).ToString("yyyyMMddTHHmmss", Globalization.CultureInfo.InvariantCulture) & ProjectConstants.ExceptionFileExtension)
            ' Disposing the GZipStream also closes the FileStream inside it and writes the end of
            ' the compressed data, so the file is complete only after the Using block ends.
            Using gzipped As New Compression.GZipStream(New FileStream(fileName, FileMode.Create), Compression.CompressionMode.Compress)
                handler.WriteToStream(gzipped)
            End Using
        End Sub
    End Module

End Namespace
