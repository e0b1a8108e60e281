' Imports points from a Datamine points file that the user picks in a file-and-units dialog, and
' keeps the folder of the last pick in the caller's string map. Show opens the dialog with
' OnFileSelected as its callback, and that callback records the file and its unit choice and then
' runs ReadFiles. ReadFiles checks the file, reads it and maps every entry through ConvertPoint
' into the list exposed by Points. Any failure while reading is shown in a warning box and
' reported back to the dialog as a False result.
Imports UU_IO.Datamine.Readers
Imports UU_IO.Datamine.Structures
Imports UUBase.Common.Math.Units
Imports calmeZo.UI.Controls.Dialogs

Public Class ImportPoints

    ''' <summary>
    ''' Key under which the last import folder is stored in stringMap, which is shared with the
    ''' caller.
    ''' </summary>
    Private Const LastPath As String = "ImportPoints - Last Path"

    Private selected_file As String
    Private selected_file_is_in_metric As Boolean
    Private ReadOnly activeProjectIsMetric As Boolean
    Private ReadOnly stringMap As Dictionary(Of String, String)
    Private ReadOnly parent As Control
    ''' <summary>
    ''' Starts empty and is replaced as a whole on each successful read, never appended to.
    ''' </summary>
    Private selected_points As New List(Of calmeZo.Aegis.UI.Assets.PointAsset)

    REM ======================================================================================================================

    Public Sub New(parent As Control,
                   ByVal activeProjectIsMetric As Boolean,
                   ByVal stringMap As Dictionary(Of String, String))
        Me.activeProjectIsMetric = activeProjectIsMetric
        Me.parent = parent
        Me.stringMap = stringMap
    End Sub

    REM ======================================================================================================================

    Public ReadOnly Property Points As List(Of calmeZo.Aegis.UI.Assets.PointAsset)
        Get
            ' Hands out the live list itself, so later imports swap the instance rather than
            ' change one the caller already holds.
            Return selected_points
        End Get
    End Property

    REM ======================================================================================================================

    Private Function OnFileSelected(ByVal file As String, ByVal isMetric As Boolean) As CustomActionResult
        selected_file = file
        selected_file_is_in_metric = isMetric

        ' Every exception counts here, including the missing-file and wrong-extension throws in
        ' ReadFiles, and its message becomes the box text.
        Try
            ReadFiles()
        Catch ex As Exception
            MessageBox.Show(ex.Message,
                            My.Resources.UI_Strings.str_Invalid_File,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return New CustomActionResult(False)
        End Try

        Return New CustomActionResult(True)
    End Function

    Public Sub Show()
        Dim last_directory = String.Empty
        Dim filter = My.Resources.UI_Strings.str_DataminePointsFileDmDm
        ' Without a stored entry, the dialog opens with an empty starting folder.
        If stringMap.ContainsKey(LastPath) Then last_directory = stringMap(LastPath)

        DialogFactory.FileNameUnitsDialog(
            My.Resources.UI_Strings.str_ImportPoints,
            calmeZo.GlobalResources.Localizable.Forms.Import.Rings.str_File_to_import,
            calmeZo.GlobalResources.Localizable.Common.str_Metric,
            calmeZo.GlobalResources.Localizable.Common.str_Imperial,
            calmeZo.GlobalResources.Localizable.Common.str_Units_,
            Me.activeProjectIsMetric,
            filter,
            last_directory,
            AddressOf OnFileSelected,
            AddressOf OnImportCompleted)

        ' This runs after the dialog returns. If nothing was picked, File.Exists gets Nothing and
        ' returns False, so the map is left unchanged. A file whose read failed still updates the
        ' folder, because selected_file is set before reading.
        If IO.File.Exists(selected_file) Then
            Dim directly = IO.Path.GetDirectoryName(selected_file)
            If stringMap.ContainsKey(LastPath) Then
                stringMap(LastPath) = directly
            Else
                stringMap.Add(LastPath, directly)
            End If
        End If
    End Sub

    REM ======================================================================================================================

    Private Sub ReadFiles()
        Dim reader As DataminePointsFileReader
        ' A missing file ends up as a warning showing this exception's default message.
        If Not IO.File.Exists(selected_file) Then
            Throw New InvalidCastException()
        ElseIf selected_file.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
            reader = New DataminePointsFileReader(selected_file)
        Else
            Throw New ArgumentException(String.Format(My.Resources.UI_Strings.str_The_specified_file_can_not_be_imported, selected_file))
        End If

        reader.Read()
        ' Points are replaced only after Read succeeds, so a failed read keeps the earlier list.
        selected_points = reader.Points.Select(AddressOf ConvertPoint).ToList
    End Sub

    Private Sub OnImportCompleted()

    End Sub

    ''' <summary>
    ''' The dictionary key is ignored, and the asset's id comes from the point value itself.
    ''' </summary>
    Private Function ConvertPoint(ByVal kvp As KeyValuePair(Of String, Point)) As calmeZo.Aegis.UI.Assets.PointAsset
        Dim x = kvp.Value.X
        Dim y = kvp.Value.Y
        Dim z = kvp.Value.Z

        ' Metric files keep their coordinates as read; otherwise all three go through a converter
        ' built from Foot and Meter, created anew for each point.
        If Not selected_file_is_in_metric Then
            Dim converter As New LengthConverter(Length.Unit.Foot, Length.Unit.Meter)
            x = converter.ConvertFromBase(x)
            y = converter.ConvertFromBase(y)
            z = converter.ConvertFromBase(z)
        End If

        ' Each asset keeps the full path and the bare file name, so a file called pits.dm gives
        ' the name pits.
        Return New calmeZo.Aegis.UI.Assets.PointAsset(kvp.Value.Id, x, y, z, selected_file,
                                        IO.Path.GetFileNameWithoutExtension(selected_file))
    End Function

    REM ======================================================================================================================

End Class
