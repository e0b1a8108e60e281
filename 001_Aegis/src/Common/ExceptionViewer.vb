' Shows a captured application exception in a dialog and lets the user save it or e-mail it to
' support. The constructor binds the handler's properties to the form's text boxes. The Load
' handler sets the title and shows the first screen capture. The Save and E-mail buttons both go
' through SaveInfoToStream, which writes the handler as a gzip-compressed file. E-mail also
' gathers extra attachments in the temp folder before handing them to EmailHelper.
Imports CalteNor.Common.Databinding
Imports Aegis.My.Resources
Imports System.Text
Imports calmeZo.Utilities
Imports Serilog
Imports calmeZo.Utilities.Logging
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Exceptions
Imports System.IO
Imports System.IO.Compression

Namespace Common
Public Class ExceptionViewer
    Private _dataBindingController As RecursiveDataBindingController
    Private _newCaptureIndex As Integer

    ''' <summary>
    ''' Created on first use and shared by every viewer instance through the _logger backing field.
    ''' </summary>
    Private Shared ReadOnly Property Logger As ILogger
        Get
            If _logger Is Nothing Then
                _logger = LogManager.GetLogger(Of ExceptionViewer)()
            End If

            Return _logger
        End Get
    End Property
    Private Shared _logger As ILogger

    Private Property ExceptionMessage As String
    Private Property ApplicationVersion As String
    Private Property CurrentException As ExceptionHandler
    Private Property CurrentScreenCapture As Bitmap
    Private Property RecipientEmailAddress As String

    ''' <summary>Shows the exception, its program and system; the user adds a comment and an e-mail address.</summary>
    Public Sub New(handler As ExceptionHandler)
        InitializeComponent()
        CurrentException = handler
        ExceptionMessage = handler.ExceptionMessage
        ApplicationVersion = handler.ApplicationVersion
        RecipientEmailAddress = ProjectConstants.SupportEmailAddress

        ' Each add call pairs a control's Text with a handler property named through NameOf, so
        ' renaming a handler property keeps these strings in step. Both message boxes read the
        ' same ExceptionMessage.
        _dataBindingController = New RecursiveDataBindingController(handler)
        _dataBindingController.add(ApplicationNameTextBox, "Text", NameOf(ExceptionHandler.ApplicationName))
        _dataBindingController.add(ApplicationVersionTextBox, "Text", NameOf(ExceptionHandler.ApplicationVersion))
        _dataBindingController.add(CurrentTimeTextBox, "Text", NameOf(ExceptionHandler.TimeOccurred))
        _dataBindingController.add(OSTextBox, "Text", NameOf(ExceptionHandler.OSVersionInformation))
        _dataBindingController.add(ExceptionMessageTextbox, "Text", NameOf(ExceptionHandler.ExceptionMessage))
        _dataBindingController.add(ExceptionMessageTextBox2, "Text", NameOf(ExceptionHandler.ExceptionMessage))
        _dataBindingController.add(ExceptionSourceTextBox, "Text", NameOf(ExceptionHandler.ExceptionSource))
        _dataBindingController.add(ExceptionTypeTextBox, "Text", NameOf(ExceptionHandler.ExceptionType))
        _dataBindingController.add(ExceptionStackTraceTextBox, "Text", NameOf(ExceptionHandler.StackTrace))
        _dataBindingController.add(UserEmailAddressTextBox, "Text", NameOf(ExceptionHandler.EmailAddress))
        _dataBindingController.add(UserCommentTextBox, "Text", NameOf(ExceptionHandler.UserComment))
        ' Starts the checkbox from the handler's setting; SaveInfoToStream copies the checkbox
        ' back into the handler before each write.
        IncludeScreenCaptureCheckBox.Checked = handler.SaveScreenCaptures
    End Sub

    Private Sub ExceptionViewer_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = String.Format(UI_Strings.str_Exception_Encountered, ExceptionMessage, ApplicationVersion)
        ' Shows capture 0 and leaves _newCaptureIndex at 1, so the first click on the picture
        ' moves to the second capture.
        TryShowNextScreenCapture()
    End Sub

    Private Sub ViewScreenCaptureLinkLabel_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ViewScreenCaptureLinkLabel.LinkClicked
        ' GetTempFileName creates an empty file; the image is written beside it under the same
        ' name with ".png" appended, so the shell can open it with the default PNG viewer.
        Dim tempFileName As String = Path.GetTempFileName
        ScreenCapturePictureBox.Image.Save(String.Format("{0}.png", tempFileName), System.Drawing.Imaging.ImageFormat.Png)
        System.Diagnostics.Process.Start(String.Format("{0}.png", tempFileName))
    End Sub

    Private Sub AbortButton_Click(sender As System.Object, e As System.EventArgs) Handles AbortButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub EmailButton_Click(sender As System.Object, e As System.EventArgs) Handles EmailButton.Click
        Dim userCommentString = String.Format(UI_Strings.str_Please_describe_the_situation_prior, Environment.NewLine)
        Dim tempPath = Path.GetTempPath
        ' Uses the same timestamped name as a manual save, but in the temp folder, so no dialog is
        ' shown before e-mailing.
        Dim messageFileName As String = Path.Combine(tempPath, GenerateFileName)

        Dim emailAttachmentList As List(Of String)

        SaveInfoToStream(messageFileName)
        Dim exceptionInfoFileNamePath As String = Path.Combine(tempPath, "ExceptionInfo.txt")
        Try
            ' If this file cannot be written, the handler's text goes into the e-mail body
            ' instead, after five blank lines that separate it from the prompt text.
            File.WriteAllText(exceptionInfoFileNamePath, CurrentException.ToString, Encoding.UTF8)
        Catch ex As Exception
            userCommentString = String.Format("{0}{1}{2}{3}{4}{5}{6}", userCommentString, Environment.NewLine, Environment.NewLine, Environment.NewLine, Environment.NewLine, Environment.NewLine, CurrentException.ToString)
        End Try

        Dim userSettingsFileNamePath As String = ProjectConstants.LocalUserSettingsFile
        Dim userSettingsCopyFileNamePath As String = Path.Combine(tempPath, Path.GetFileName(userSettingsFileNamePath))
        If File.Exists(userSettingsFileNamePath) Then
            ' Overwrites any copy left in the temp folder by an earlier report.
            File.Copy(userSettingsFileNamePath, userSettingsCopyFileNamePath, True)
        End If

        emailAttachmentList = New List(Of String) From {messageFileName, exceptionInfoFileNamePath, userSettingsCopyFileNamePath}

        Try
            ' If the log folder is empty or its archive is too large, the error is only logged and
            ' the e-mail is sent without the logs.
            Dim logFolderFullPath As String = ZipHelper.CompressFilesInFolder(ProjectConstants.AegisLogsFolderPath, True, False, 10)
            emailAttachmentList.Add(logFolderFullPath)
        Catch ex As EmptyFolderException
            Logger.Error(ex, "No log files could not be found.")
        Catch ex As FileTooLargeToAttachToEmailException
            Logger.Error(ex, "Zipped up log folder is too large to attach to an email.")
        End Try

        If (CurrentException IsNot Nothing AndAlso CurrentException.FilesToAttach IsNot Nothing) Then
            If CurrentException.FilesToAttach.Count > 0 Then
                ' Extra files supplied by the code that raised the exception are attached after
                ' the standard ones.
                emailAttachmentList.AddRange(CurrentException.FilesToAttach)
            End If
        End If

        Try
            EmailHelper.GenerateEmail(RecipientEmailAddress, UI_Strings.str_Aegis_Exception_Occurred1, userCommentString, emailAttachmentList)
        Catch ex As EmailHelperException
            ' E-mail generation failures are shown to the user rather than rethrown, so the dialog
            ' stays open.
            MessageBox.Show(ex.Message, UI_Strings.str_Aegis_Email_Exception)
        End Try
    End Sub

    Private Sub SaveButton_Click(sender As System.Object, e As System.EventArgs) Handles SaveButton.Click
        SaveInfoToStream()
    End Sub

    Private Sub ScreenCapturePictureBox_Click(sender As Object, e As EventArgs) Handles ScreenCapturePictureBox.Click
        TryShowNextScreenCapture()
    End Sub

    Private Sub TryShowNextScreenCapture()
        If CurrentException.ScreenCaptures Is Nothing OrElse CurrentException.ScreenCaptures.Count = 0 Then
            Return
        End If

        ScreenCapturePictureBox.Image = CurrentException.ScreenCaptures(_newCaptureIndex)
        ' Wraps around with Mod, so clicks cycle through the captures. With 3 captures the shown
        ' index goes 0, 1, 2, 0. The empty-list check above keeps Mod from dividing by zero.
        _newCaptureIndex = (_newCaptureIndex + 1) Mod CurrentException.ScreenCaptures.Count
    End Sub

    Private Function GenerateFileName() As String
        ' "O" gives an ISO 8601 round-trip UTC timestamp ending in "Z". Only the colons are
        ' removed; digits, hyphens, "T" and the fraction remain.
        Dim name As String = DateTime.UtcNow.ToString("O", Globalization.CultureInfo.InvariantCulture)
        'We're replacing some characters to play nice with windows file system
        name = name.Replace(":", String.Empty)

        Return String.Format("AEGIS_EXCEPTION_{0}.dat", name)
    End Function

    Private Function ShowSaveFileDialog() As String
        Dim fileName As String = GenerateFileName()
        ' Offers the timestamped name in the user's Desktop folder as the default.
        Return UserPrompts.SaveFileDialogPrompt(Me, UI_Strings.str_Select_calmeZo_Aegis_Exception_File, String.Format(UI_Strings.str_calmeZo_Aegis_Exception, "AEGIS_EXCEPTION"), fileName, Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
    End Function

    Private Sub SaveInfoToStream()
        Dim fileName As String = ShowSaveFileDialog()
        ' An empty or Nothing result from the dialog makes the overload below do nothing.
        SaveInfoToStream(fileName)
    End Sub

    Private Sub SaveInfoToStream(fileName As String)
        Dim gzippedFileStream As GZipStream = Nothing
        If String.IsNullOrEmpty(fileName) = False Then
            ' Set before writing so the handler sees the user's current choice about screen
            ' captures.
            CurrentException.SaveScreenCaptures = IncludeScreenCaptureCheckBox.Checked
            ' FileMode.Create overwrites an existing file. Disposing the GZipStream writes the
            ' gzip trailer and also closes the underlying FileStream, because it is not left open.
            gzippedFileStream = New GZipStream(New FileStream(fileName, FileMode.Create), CompressionMode.Compress)
            Try
                CurrentException.WriteToStream(gzippedFileStream)
            Finally
                If gzippedFileStream IsNot Nothing Then
                    gzippedFileStream.Dispose()
                End If
            End Try
        End If
    End Sub
End Class
End Namespace
