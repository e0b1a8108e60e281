' Lets the user find a USB licensing dongle, build a license request for it, and write a signed
' license update back onto it. A scan runs on a background KeyCheckerWorker, and its completion
' handler wraps the result in an AegisKeyState stored in CurrentKey. Every request and upgrade
' path reads CurrentKey, and it also decides whether the request button may be enabled. Request
' paths collect user details in a modal dialog, combine them with the key in a DongleLicense and
' send the text by email, clipboard or file. Upgrade paths read license text from a file or the
' clipboard, pick the block for the current serial number, verify it, write it to the key and
' rescan; all feedback goes through one shared notification label.
Imports calmeZo.Utilities.Logging
Imports Serilog
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports UUBase.Licensing.Entities
Imports UUBase.Encryption
Imports calmeZo.Utilities.Exceptions
Imports calmeZo.Utilities.Helpers
Imports UUBase.Common.files
Imports UUBase.Licensing.Interfaces
Imports UUBase.Licensing.Interfaces.Dongle
Imports UUBase.Licensing.Entities.Dongle

Public Class DongleLicenseIssueForm

    Private KeyChecker As KeyCheckerWorker
    Private Shared _logger As ILogger
    ''' <summary>
    ''' Raised from the Shown handler, so listeners run once the form is visible.
    ''' </summary>
    Public Event FormFinishedLoading(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Nothing means no usable key is known; scans, the full key check and outside callers may all
    ''' assign it.
    ''' </summary>
    Public Property CurrentKey As IAegisKeyState

    Private Shared ReadOnly Property logger As ILogger
        Get
            ' Created lazily on first use and then shared by every instance of the form.
            If _logger Is Nothing Then _logger = LogManager.GetLogger(Of DongleLicenseIssueForm)()
            Return _logger
        End Get
    End Property

#Region "Form Events"

    Private Sub DongleLicenseIssueForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The event is raised before the check below, so a handler can still assign CurrentKey and
        ' have the request button enabled for it.
        RaiseEvent FormFinishedLoading(sender, e)
        If CurrentKey IsNot Nothing AndAlso CurrentKey.IsDonglePresent Then
            Me.RequestUpdateButton.Enabled = True
        End If
    End Sub

    Private Sub DongleLicenseIssueForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'only safe to stop background worker if it is not null
        If KeyChecker IsNot Nothing Then
            'only cancel the worker if it is busy
            If KeyChecker.IsBusy() Then KeyChecker.CancelAsync()

        End If
    End Sub
#End Region

#Region "Main Menu Buttons"

    Private Sub SearchForKeyButton_Click(sender As Object, e As EventArgs) Handles SearchForKeyButton.Click
        Me.warningNotificationLabel.Visible = False
        startDongleScan()
    End Sub

    Private Sub Close_Button_Click(sender As Object, e As EventArgs) Handles Close_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' One handler serves both request buttons; the single-pass For loop lets Exit For skip the
    ''' email when the user cancelled the details dialog or no key is known.
    ''' </summary>
    Private Sub RequestByEmailButton_Click(sender As Object, e As EventArgs) Handles RequestUpdateButton.Click, RequestByEmailButton.Click
        Dim requestString As String = Nothing
        Me.warningNotificationLabel.Visible = False
        For x As Integer = 0 To 0
            requestString = generateLicenseRequestString(CurrentKey)
            If String.IsNullOrEmpty(requestString) Then Exit For
            createLicenseRequestEmail(requestString)

        Next
    End Sub

    Private Sub RequestToClipboardButton_Click(sender As Object, e As EventArgs) Handles RequestToClipboardButton.Click
        Dim requestString As String = Nothing
        ' Nothing is copied and no notice appears when the request comes back empty.
        Do 'cheeky do while for exiting the sub early without have to nest conditionals
            Me.warningNotificationLabel.Visible = False
            requestString = generateLicenseRequestString(CurrentKey)
            If String.IsNullOrEmpty(requestString) Then Exit Sub
            My.Computer.Clipboard.SetText(requestString, TextDataFormat.UnicodeText)
            notifyCopiedToClipboard()
            Exit Do
        Loop
    End Sub

    Private Sub RequestToFileButton_Click(sender As Object, e As EventArgs) Handles RequestToFileButton.Click
        Me.warningNotificationLabel.Visible = False
        Dim requestString As String = generateLicenseRequestString(CurrentKey)
        ' An empty request means there was no key or the details dialog was cancelled, so no file
        ' prompt is shown.
        If String.IsNullOrEmpty(requestString) Then Exit Sub
        createLicenseRequestFile(requestString)
    End Sub

#End Region

#Region "License Functions"

    ''' <summary>
    ''' Returns an empty string when there is no key or the user cancels the details dialog, and
    ''' callers treat that as "do nothing"; otherwise it returns the serialised DongleLicense built
    ''' from the typed details and the key.
    ''' </summary>
    Private Function generateLicenseRequestString(ByVal k As IAegisKeyState) As String
        If k Is Nothing Then
            Return String.Empty
        End If

        Using requestFm As New DongleRequestUpdate
            'request license information and show the form
            requestFm.StartPosition = FormStartPosition.CenterParent
            requestFm.WindowState = FormWindowState.Normal
            requestFm.BringToFront()

            ' ShowDialog with this form as owner blocks until the dialog closes, so the text boxes
            ' are read only after the user confirms; the Using block disposes the dialog after
            ' they are read.
            requestFm.ShowDialog(Me)
            If requestFm.DialogResult = DialogResult.OK Then
                'create an empty object
                Dim myDetails As New UserLicenseInformation
                'parse the values from the text boxes and assign them to the important places
                myDetails.Name = requestFm.UsernameTextbox.Text
                myDetails.Email = requestFm.EmailTextbox.Text
                myDetails.Company = requestFm.CompanyTextbox.Text
                myDetails.PhoneNumber = requestFm.PhoneNumberTextbox.Text
                myDetails.Country = requestFm.CountryTextbox.Text
                myDetails.Distributor = requestFm.DistributorTextbox.Text
                'populate dongle machine specific fields
                With myDetails
                    .DongleSerialNumber = k.SerialNumber.ToString()
                    ' The request carries both the dongle serial and this computer's fingerprint.
                    .MachineID = calmeZo.Licensing.Common.Services.MachineInformationService.Fingerprint
                    .CheckSum = .CalculateChecksum()
                End With
                'now generate a license request for this dongle
                Return New DongleLicense(myDetails, k).ToString()
            Else
                Return String.Empty
            End If
        End Using

    End Function

    Private Sub createLicenseRequestEmail(ByVal licenseText As String)
        Try
            ' Only EmailHelperException is caught and shown in a message box; any other exception
            ' propagates to the caller.
            EmailHelper.GenerateEmail(ProjectConstants.InformationEmailAddress, My.Resources.UI_Strings.str_Dongle_Upgrade_Request, licenseText)
            Me.warningNotificationLabel.Visible = False
        Catch ex As EmailHelperException
            MessageBox.Show(ex.Message, My.Resources.UI_Strings.str_Aegis_Email_Exception)
        End Try
    End Sub

    Private Sub createLicenseRequestFile(ByVal licenseText As String)
        Dim outputFilepath As String
        Do
            ' The loop body runs once; an empty path means the save dialog was cancelled.
            outputFilepath = Common.UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_name_to_save_the_license, String.Format(My.Resources.UI_Strings.str_Aegis_License_Information_txt_txt), My.Resources.UI_Strings.str_Aegis_License_Information_txt, Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
            Exit Do
        Loop
        If String.IsNullOrEmpty(outputFilepath) Then Exit Sub
        'write text to file
        Dim utf8NoBom As New UTF8Encoding(False) '//don't emit Byte Order Mark
        File.WriteAllText(outputFilepath, licenseText, utf8NoBom)
        'open explorer showing the file as well
        Paths.OpenFilePathInExplorer(outputFilepath)
    End Sub

    'show or hide spinner that replaces Refresh Button
    Private Sub setSpinner(isVisible As Boolean)
        ' Both properties are switched together so a hidden spinner is also stopped.
        CircularProgress1.IsRunning = isVisible
        CircularProgress1.Visible = isVisible
    End Sub

    ''' <summary>
    ''' Search and Close are disabled while a scan runs, so the form cannot be closed and a second
    ''' scan cannot be started mid-scan; the request button follows the status only when a dongle is
    ''' present.
    ''' </summary>
    Private Sub setButtonEnabled(status As Boolean)
        SearchForKeyButton.Enabled = status
        Me.Close_Button.Enabled = status
        'if no dongle is present the request button stays disabled
        If CurrentKey Is Nothing OrElse Not CurrentKey.IsDonglePresent Then
            Me.RequestUpdateButton.Enabled = False
        Else
            RequestUpdateButton.Enabled = status
        End If
    End Sub

    Private Sub startDongleScan()
        ' A new worker is created for each scan; its completion handler is attached before
        ' RunWorkerAsync so the result cannot be missed.
        Dim initWorker As BackgroundWorker = New KeyCheckerWorker(KeyCheckerWorker.KeyCheckType.Init)
        AddHandler initWorker.RunWorkerCompleted, AddressOf dongleScanFinished
        setSpinner(True)
        setButtonEnabled(False)
        initWorker.RunWorkerAsync()
    End Sub

    Private Sub dongleScanFinished(sender As Object, e As RunWorkerCompletedEventArgs)
        setSpinner(False)
        ' A cancelled or failed scan, or one with no result, only hides the spinner; the buttons
        ' disabled by startDongleScan stay disabled.
        If e.Cancelled OrElse e.Error IsNot Nothing Then
            Return
        End If
        If e.Result Is Nothing Then Return
        Dim resultState As IKeyState = CType(e.Result, IKeyState)
        Dim foundKey As New AegisKeyState(resultState)
        ' CurrentKey must be set before isKeyValidForUse runs, because that function reads
        ' CurrentKey rather than foundKey.
        Me.CurrentKey = foundKey

        ' Enabled before branching so the request button reflects the newly found key.
        setButtonEnabled(True)

        'if dongle was found and has a valid license
        If foundKey.IsDonglePresent AndAlso isKeyValidForUse() Then
            ' A valid key without Designer Basic keeps the form open with a warning so an upgrade
            ' can be requested; a key with it shows its details and closes the form with OK.
            If Not foundKey.HasDesignerBasic Then
                displayKeyFoundNotification()
                Exit Sub
            End If
            MessageBox.Show(foundKey.BasicString(), My.Resources.UI_Strings.str_Dongle_Information)
            Me.DialogResult = DialogResult.OK
            Me.Close()
            Exit Sub
        End If

        ' Reached when a dongle is present but fails isKeyValidForUse, for example a trial,
        ' expired key or one with no days left.
        If foundKey.IsDonglePresent Then
            displayNoLicenseOnKeyNotification()
            Exit Sub
        End If

        'no valid key found so display warning notification
        displayNoValidKeyNotification()
        'set current key to nothing.
        Me.CurrentKey = Nothing
    End Sub

    ''' <summary>
    ''' Assumes CurrentKey is not Nothing; callers assign it first. A non-trial key with
    ''' TrialDaysLeft of 0 still fails, because the day check applies to every license type.
    ''' </summary>
    Private Function isKeyValidForUse() As Boolean
        'expired trial licenses can not complete dongle upgrades
        If CurrentKey.LicenseType = AegisKeyState.LicenseTypeOptions.TrialLicense Then Return False
        If CurrentKey.IsExpired Then Return False
        If CurrentKey.TrialDaysLeft <= 0 Then Return False
        Return CurrentKey.IsDonglePresent
    End Function

    Private Sub performFullKeyCheck()
        ' Runs synchronously on the UI thread, blocking until the check completes, unlike the
        ' background scan in startDongleScan.
        Dim result As KeyState = New KeyCheckerWorker(KeyCheckerWorker.KeyCheckType.Init).PerformFullCheck()
        Dim cKey As New AegisKeyState(CType(result, IKeyState))
        Me.CurrentKey = cKey
    End Sub

#Region "Key Upgrade"

    ''' <summary>
    ''' Both apply buttons load the license from a file.
    ''' </summary>
    Private Sub upgradeKeyFromFile(ByVal sender As Object, ByVal e As EventArgs) Handles ApplyUpdateMainButton.Click, ApplyUpdateFromFileButton.Click
        Me.warningNotificationLabel.Visible = False
        applyLicenseUpdateFromFile()
    End Sub

    Private Sub upgradeKeyClipboard(ByVal sender As Object, ByVal e As EventArgs) Handles ApplyUpdateFromClipboardButton.Click
        Me.warningNotificationLabel.Visible = False
        applyLicenseUpdateFromClipboard(retrieveLicenseStringFromClipboard())
    End Sub

    Private Sub applyLicenseUpdateFromFile()
        Dim fileContents As String
        'do loop to confirm opened file is valid and not null
        Do
            'get user to select license file
            Dim licenseFilePath As String = Common.UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_License_File_to_Open, My.Resources.UI_Strings.str_Text_File_txt_txt)
            ' An empty path means the open dialog was cancelled; the Do loop runs once and Exit Do
            ' leaves it after a successful read.
            If String.IsNullOrEmpty(licenseFilePath) Then Exit Sub
            'check if file exists.
            If Not File.Exists(licenseFilePath) Then
                'license does not exists so warn user
                displayLicenseFileNotThere()
                Exit Sub
            End If
            Dim fileText = String.Empty
            Using fs As New FileStream(licenseFilePath, FileMode.Open, FileAccess.Read)
                ' StreamReader still detects a byte order mark if one is present, so files with or
                ' without a BOM read the same.
                Using reader As New StreamReader(fs, New UTF8Encoding(False))
                    fileText = reader.ReadToEnd()
                End Using
            End Using
            fileContents = fileText
            Exit Do
        Loop
        ' File text goes through the same path as clipboard text, so both get identical
        ' validation.
        applyLicenseUpdateFromClipboard(fileContents)
    End Sub

    ''' <summary>
    ''' Steps in order: reject empty text, extract license blocks keyed by serial number, make sure
    ''' a key is known, match its serial, verify the block, write it and rescan. For example, text
    ''' with blocks for serials 1201 and 1305 and a dongle with serial 1305 uses the 1305 block; a
    ''' dongle with serial 1400 gets the invalid-for-dongle notice.
    ''' </summary>
    Private Sub applyLicenseUpdateFromClipboard(ByVal licenseText As String)
        If String.IsNullOrEmpty(licenseText) Then
            notifyInvalidLicenceFileStringSyntax()
            Exit Sub
        End If
        Dim licenses As Dictionary(Of UShort, String) = DongleLicense.ExtractLicenses(licenseText)
        If licenses Is Nothing OrElse licenses.Count = 0 Then
            notifyInvalidLicenceFileStringNoLicenseBlock()
            Exit Sub
        End If
        If CurrentKey Is Nothing OrElse Not CurrentKey.IsDonglePresent Then
            ' After this call CurrentKey is always assigned, so the serial lookup below can read
            ' it.
            performFullKeyCheck()
        End If

        If licenses.ContainsKey(CurrentKey.SerialNumber) Then
            Dim newLicense As DongleLicense = Nothing
            Try
                ' Text taken from the embedded resource becomes the RSAHelper key used to check
                ' the license block for this serial.
                Dim password As String = getDatabaseExtractionPassword()
                Dim signatureHelper As New RSAHelper()
                signatureHelper.Key = password
                newLicense = New DongleLicense(licenses(CurrentKey.SerialNumber), signatureHelper, CurrentKey.SerialNumber.ToString())
            Catch ex As System.Security.Cryptography.CryptographicException
                notifyInvalidSignatureForThisKey()
                Exit Sub
            End Try
            Try
                KeyLok.WriteKey(newLicense.KeyState)
                notifySuccessfulUpgrade()
                ' Rescanning refreshes CurrentKey from the written key; the scan's outcome may
                ' replace the success notice or close the form.
                startDongleScan()
            Catch ex As Exception
                ' Any failure while writing or rescanning is shown with the full exception text.
                MessageBox.Show(ex.ToString(), My.Resources.UI_Strings.str_Exception_Occurred_While_Processing)
            End Try
        Else
            notifyInvalidLicenceForDongle()
        End If
    End Sub

    ''' <summary>
    ''' Either the project's custom format or Unicode text is accepted, but the text is always read
    ''' as Unicode text; otherwise it returns empty, which the caller reports as invalid syntax.
    ''' </summary>
    Private Function retrieveLicenseStringFromClipboard() As String
        For x As Integer = 0 To 0
            If My.Computer.Clipboard.ContainsData(ProjectConstants.UnicodeString) Then Exit For
            If My.Computer.Clipboard.ContainsData(DataFormats.UnicodeText) Then Exit For
            Return String.Empty
        Next
        Return My.Computer.Clipboard.GetText(TextDataFormat.UnicodeText)
    End Function

    Private Function getDatabaseExtractionPassword() As String
        ' The Using block disposes the resource stream once decompression returns.
        Using st As Stream = getDatabasePasswordFileStream(ProjectConstants.DatabaseZipPasswordFilename)
            Return ZipHelper.Decompress(st, Nothing)
        End Using
    End Function

    Private Function getDatabasePasswordFileStream(ByVal filename As String) As Stream
        ' Returns Nothing for an empty name; GetManifestResourceStream also returns Nothing when
        ' no resource has that name.
        For x As Integer = 0 To 0
            If String.IsNullOrEmpty(filename) Then Exit For
            Return System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(filename)
        Next
        Return Nothing
    End Function

#End Region

#End Region

#Region "Notifications"

    ''' <summary>
    ''' Every notice goes through this one label, so each new message replaces the previous one.
    ''' </summary>
    Private Sub displayToUserNotifications(message As String, imageType As NotificationLabel.ImageType, imageSize As NotificationLabel.ImageSize, spacing As Integer, showNotifications As Boolean)
        warningNotificationLabel.Message = message
        warningNotificationLabel.Image = imageType
        warningNotificationLabel.ImageSizing = imageSize
        warningNotificationLabel.ImageTextSpacing = spacing
        warningNotificationLabel.Visible = showNotifications
    End Sub

    Private Sub displayLicenseFileNotThere()
        Dim message = My.Resources.UI_Strings.str_The_selected_file_does_not_exist
        displayToUserNotifications(message, NotificationLabel.ImageType.Errors, NotificationLabel.ImageSize.Small, 10, True)
    End Sub

    Private Sub displayNoValidKeyNotification()
        Dim message = My.Resources.UI_Strings.str_valid_USB_license_dongle_could_not_be
        displayToUserNotifications(message, NotificationLabel.ImageType.Errors, NotificationLabel.ImageSize.Large, 15, True)
    End Sub

    Private Sub displayNoLicenseOnKeyNotification()
        Dim message = My.Resources.UI_Strings.str_dongle_was_found_but_it_doesn_contain
        displayToUserNotifications(message, NotificationLabel.ImageType.Errors, NotificationLabel.ImageSize.Large, 15, True)
    End Sub

    Private Sub displayKeyFoundNotification()
        Dim message = My.Resources.UI_Strings.str_USB_dongle_was_found_but_it_doesn
        displayToUserNotifications(message, NotificationLabel.ImageType.Warning, NotificationLabel.ImageSize.Large, 15, True)
    End Sub

    Private Sub notifyCopiedToClipboard()
        Dim message = My.Resources.UI_Strings.str_Details_of_the_the_key_request_have
        displayToUserNotifications(message, NotificationLabel.ImageType.Information, NotificationLabel.ImageSize.XSmall, 5, True)
    End Sub

    Private Sub notifyInvalidLicenceFileStringSyntax()
        Dim message = My.Resources.UI_Strings.str_Invalid_license_block_No_text_could_be
        displayToUserNotifications(message, NotificationLabel.ImageType.Errors, NotificationLabel.ImageSize.Small, 10, True)
    End Sub

    Private Sub notifyInvalidLicenceFileStringNoLicenseBlock()
        Dim message = My.Resources.UI_Strings.str_The_text_does_not_contain_any_valid
        displayToUserNotifications(message, NotificationLabel.ImageType.Errors, NotificationLabel.ImageSize.Small, 10, True)
    End Sub

    Private Sub notifyInvalidSignatureForThisKey()
        Dim message = My.Resources.UI_Strings.str_The_signature_was_not_valid_for_this
        displayToUserNotifications(message, NotificationLabel.ImageType.Errors, NotificationLabel.ImageSize.Small, 10, True)
    End Sub

    Private Sub notifySuccessfulUpgrade()
        Dim message = My.Resources.UI_Strings.str_Applied_license_to_the_dongle_Polling
        displayToUserNotifications(message, NotificationLabel.ImageType.Information, NotificationLabel.ImageSize.Small, 10, True)
    End Sub

    Private Sub notifyInvalidLicenceForDongle()
        ' CurrentKey is known to be set here because applyLicenseUpdateFromClipboard assigned it
        ' before comparing serials.
        Dim message = String.Format(My.Resources.UI_Strings.str_div_align_center_valid_license_for_the, CurrentKey.SerialNumber)
        displayToUserNotifications(message, NotificationLabel.ImageType.Errors, NotificationLabel.ImageSize.Small, 10, True)
    End Sub

#End Region

End Class
