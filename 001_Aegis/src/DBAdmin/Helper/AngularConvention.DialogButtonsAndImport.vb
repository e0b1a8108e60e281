' Dialog logic for editing an angular convention, confirming or cancelling it, or loading one from
' a gzip-compressed file. Setting IsUserEditable stores the flag and passes it to
' SetControlsEnabled. OK calls SaveControlsData before closing, while Import builds a new
' AngularConverter from the file and then calls FillControlsData.
Imports Aegis.Common
Imports UUBase.Common.Classes
Imports CalteNor.Common.BindingComponents
Imports System.IO

Namespace DBAdmin.Helper
Partial Public Class AngularConvention
    Inherits ChildFormSuperClass

    Public Property CurrentAngularConvention As AngularConverter
    Public Property IsUserEditable As Boolean
        Get
            Return _userEditable
        End Get
        Set(value As Boolean)
            _userEditable = value
            ' The flag is applied as soon as it is set, so callers need no separate call.
            SetControlsEnabled(_userEditable)
        End Set
    End Property

    Private _userEditable As Boolean


    Private Sub AngularConvention_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        NameTextbox.Focus()
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        Me.DialogResult = DialogResult.OK
        SaveControlsData()
        Me.Close()
    End Sub

    Private Sub abortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub importButton_Click(sender As Object, e As EventArgs) Handles ImportButton.Click

        Dim extensionFilter = String.Format(My.Resources.UI_Strings.str_Angular_Convention_Files, ProjectConstants.ConverterFileExtension)

        Dim path As String = UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Import_Angular_Convention_File, extensionFilter, ProjectConstants.RetrievePath(_Global.RootFolder, ProjectConstants.Paths.Converters))

        ' A null or empty path leaves the current convention and the controls unchanged.
        If Not String.IsNullOrEmpty(path) Then

            ' Disposing the GZipStream also closes the FileStream it wraps.
            Using stream = New System.IO.Compression.GZipStream(New System.IO.FileStream(path, IO.FileMode.Open), Compression.CompressionMode.Decompress)

                ' The loaded convention replaces the current one before the controls are refilled
                ' from it.
                CurrentAngularConvention = New AngularConverter(stream)

                FillControlsData()

            End Using

        End If

    End Sub

End Class
End Namespace
