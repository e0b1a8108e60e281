' Partial form code for an angular convention editor: it exports the convention, prints or
' captures the form, switches editing on or off, and opens context help. FillControlsData and
' SaveControlsData copy the name and eight direction boxes (four axes, four quadrants) between
' CurrentAngularConvention and the form, in opposite directions. Export calls SaveControlsData
' before writing, so the file holds the current on-screen edits. The value of helpNotation decides
' which help topic opens.
Imports Aegis.Common
Imports Aegis.Common.DialogConstants
Imports Aegis.Common.UserPrompts
Imports CalteNor.Association.Persistent
Imports UUBase.Common.files
Imports CalteNor.Common.BindingComponents
Imports CalteNor.Common.Components
Imports DevComponents.DotNetBar
Imports UUBase.Common.ApplicationBase
Imports Aegis.DBAdmin
Imports UUBase.Common.Classes
Imports System.ComponentModel

Namespace DBAdmin.Helper
Partial Public Class AngularConvention
    Inherits ChildFormSuperClass
    ''' <summary>
    ''' Picks the help topic. Rotation is 0, so an unset field of this type means Rotation.
    ''' </summary>
    Public Enum ConventionNotation
        Rotation = 0
        Dump = 1
    End Enum

    ''' <summary>
    ''' Starts as Rotation, because enum fields start at zero.
    ''' </summary>
    Private helpNotation As ConventionNotation

    Private Sub ExportButton_Click(sender As System.Object, e As System.EventArgs) Handles ExportButton.Click

        ' The file filter comes from a resource format string filled with the converter file
        ' extension.
        Dim firstMask As String = String.Format(My.Resources.UI_Strings.str_Angular_Convention_Files, ProjectConstants.ConverterFileExtension)

        ' The suggested file name comes from the convention Id passed through MakeSafeFilename.
        ' The lone "{0}" format adds nothing beyond that string.
        Dim defaultFileName As String = String.Format("{0}", UUBase.Common.files.Paths.MakeSafeFilename(CurrentAngularConvention.Id, Char.MinValue))
        Dim initialDir As String = ProjectConstants.RetrievePath(_global.RootFolder, ProjectConstants.Paths.Converters)

        ' Copies the form back into the convention so the written file matches the screen. The
        ' suggested name was taken above, before this call, so it uses the Id as it stood before
        ' the name box was copied back.
        SaveControlsData()

        Dim targetFile As String = SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Angular_Convention_File, firstMask, defaultFileName, initialDir)

        ' A cancelled dialog returns an empty result, and then nothing is written.
        If Not String.IsNullOrEmpty(targetFile) Then
            ' FileMode.Create makes a new file or truncates an existing one. Disposing the
            ' GZipStream also closes the FileStream it wraps, and the data is written
            ' gzip-compressed in the most recent format version.
            Using zipFileStream As New System.IO.Compression.GZipStream(New System.IO.FileStream(targetFile, IO.FileMode.Create), IO.Compression.CompressionMode.Compress)
                Me.CurrentAngularConvention.Write(zipFileStream, calmeZo.Aegis.Base.Version.MostRecent)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Loads the convention into the form. NorthEast maps to Quadrant1, NorthWest to Quadrant2,
    ''' SouthWest to Quadrant3 and SouthEast to Quadrant4, and each box's Suffix holds the model's
    ''' Postfix.
    ''' </summary>
    Private Sub FillControlsData()
        With CurrentAngularConvention
            NameTextbox.Text = .Id

            Me.NorthAngleBox.Prefix = .NorthAxisPrefix
            Me.NorthAngleBox.Value = .NorthAxisValue
            NorthAngleBox.Suffix = .NorthAxisPostfix
            NorthEastAngleBox.Prefix = .Quadrant1Prefix
            NorthEastAngleBox.Value = .Quadrant1Value
            NorthEastAngleBox.Suffix = .Quadrant1Postfix
            EastAngleBox.Prefix = .EastAxisPrefix
            EastAngleBox.Value = .EastAxisValue
            EastAngleBox.Suffix = .EastAxisPostfix
            SouthEastAngleBox.Prefix = .Quadrant4Prefix
            SouthEastAngleBox.Value = .Quadrant4Value
            SouthEastAngleBox.Suffix = .Quadrant4Postfix
            SouthAngleBox.Prefix = .SouthAxisPrefix
            SouthAngleBox.Value = .SouthAxisValue
            SouthAngleBox.Suffix = .SouthAxisPostfix
            SouthWestAngleBox.Prefix = .Quadrant3Prefix
            SouthWestAngleBox.Value = .Quadrant3Value
            SouthWestAngleBox.Suffix = .Quadrant3Postfix
            WestAngleBox.Prefix = .WestAxisPrefix
            WestAngleBox.Value = .WestAxisValue
            WestAngleBox.Suffix = .WestAxisPostfix
            NorthWestAngleBox.Prefix = .Quadrant2Prefix
            NorthWestAngleBox.Value = .Quadrant2Value
            NorthWestAngleBox.Suffix = .Quadrant2Postfix
        End With

    End Sub

    ''' <summary>
    ''' Mirror of FillControlsData with the same box-to-quadrant mapping. Keep the two in step
    ''' whenever a field is added, or that field will be lost on the way through.
    ''' </summary>
    Private Sub SaveControlsData()
        With CurrentAngularConvention

            .Id = NameTextbox.Text

            .NorthAxisPrefix = Me.NorthAngleBox.Prefix
            .NorthAxisValue = Me.NorthAngleBox.Value
            .NorthAxisPostfix = Me.NorthAngleBox.Suffix

            .Quadrant1Prefix = Me.NorthEastAngleBox.Prefix
            .Quadrant1Value = Me.NorthEastAngleBox.Value
            .Quadrant1Postfix = Me.NorthEastAngleBox.Suffix

            .EastAxisPrefix = EastAngleBox.Prefix
            .EastAxisValue = EastAngleBox.Value
            .EastAxisPostfix = EastAngleBox.Suffix

            .Quadrant4Prefix = SouthEastAngleBox.Prefix
            .Quadrant4Value = SouthEastAngleBox.Value
            .Quadrant4Postfix = SouthEastAngleBox.Suffix

            .SouthAxisPrefix = SouthAngleBox.Prefix
            .SouthAxisValue = SouthAngleBox.Value
            .SouthAxisPostfix = SouthAngleBox.Suffix

            .Quadrant3Prefix = SouthWestAngleBox.Prefix
            .Quadrant3Value = SouthWestAngleBox.Value
            .Quadrant3Postfix = SouthWestAngleBox.Suffix

            .WestAxisPrefix = WestAngleBox.Prefix
            .WestAxisValue = WestAngleBox.Value
            .WestAxisPostfix = WestAngleBox.Suffix

            .Quadrant2Prefix = NorthWestAngleBox.Prefix
            .Quadrant2Value = NorthWestAngleBox.Value
            .Quadrant2Postfix = NorthWestAngleBox.Suffix
        End With

    End Sub

    ''' <summary>
    ''' Opens the same preview as ButtonSendToPrinter, so both buttons act alike.
    ''' </summary>
    Private Sub PrintButton_Click(sender As System.Object, e As System.EventArgs) Handles PrintButton.Click
        ShowPrintPreview()
    End Sub

    Private Sub ScreenCapture_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCopyClipboard.Click
        CopyScreenCaptureToClipboard()
    End Sub

    Private Sub ButtonSendToPrinter_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSendToPrinter.Click
        ShowPrintPreview()
    End Sub

    Private Sub ShowPrintPreview()
        ' The printable document is built from the whole form and labelled with the active
        ' project's CreatedBy value.
        PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyScreenCaptureToClipboard()
        ' Passing True keeps the captured image on the clipboard after the application exits.
        Clipboard.SetDataObject(Aegis.Common.ScreenCapture.Capture(Me), True)
    End Sub

    ''' <summary>
    ''' Passing False makes all eight angle boxes non-editable, sets the name box read-only and
    ''' disables import. Export, print and capture stay available.
    ''' </summary>
    Private Sub SetControlsEnabled(state As Boolean)
        Dim angleboxes() As AngleEntryBoxes = {NorthAngleBox, NorthEastAngleBox, EastAngleBox, SouthEastAngleBox, SouthAngleBox, SouthWestAngleBox, WestAngleBox, NorthWestAngleBox}
        For i = 0 To angleboxes.Length - 1
            angleboxes(i).IsUserEditable = state
        Next
        NameTextbox.ReadOnly = Not state
        ImportButton.Enabled = state
    End Sub

    Private Sub AngularConvention_HelpButtonClicked(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

        ' Case Else runs only when helpNotation holds a number outside the two named values; it
        ' then opens the general help.
        Select Case helpNotation
            Case ConventionNotation.Rotation
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_ROTATION_CONVENTION_WINDOW)
            Case ConventionNotation.Dump
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_DUMP_CONVENTION_WINDOW)
            Case Else
                AegisHelp.ShowHelp()
        End Select
    End Sub
End Class

End Namespace
