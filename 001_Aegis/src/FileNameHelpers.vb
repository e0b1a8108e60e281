Imports System.IO

''' <summary>
''' Asks where to save the point exports (hole pivots and collars, toes, charge points), suggesting
''' a name made of the export's name and the unit system, in the folder last used for that kind of
''' export (kept in the settings' string map).
''' </summary>
Public Module FileNameHelpers

    Public Function SuggestExportPointsFileName(name As String, filter As String, metric As Boolean, stringMap As Dictionary(Of String, String), parent As Form) As String
        Return PromptForPointsFile("Export/PointsFolder", name, DelimitedFilesFilter(filter), metric, stringMap, parent)
    End Function

    ''' <summary>The hole toes' exporter writes Datamine and DXF files: those are offered.</summary>
    Public Function SuggestExportToePointsFileName(name As String, filter As String, metric As Boolean, stringMap As Dictionary(Of String, String), parent As Form) As String
        Return PromptForPointsFile("Export/ToePointsFolder", name, ProjectConstants.ConstructExtensionFilter(ProjectConstants.SupportedExtensions.Datamine Or ProjectConstants.SupportedExtensions.DXF), metric, stringMap, parent)
    End Function

    Public Function SuggestExportChargePointsFileName(name As String, filter As String, metric As Boolean, stringMap As Dictionary(Of String, String), parent As Form) As String
        Return PromptForPointsFile("Export/ChargePointsFolder", name, DelimitedFilesFilter(filter), metric, stringMap, parent)
    End Function

    ''' <summary>The filter given ends with its description's separator; the delimited files' pattern completes it.</summary>
    Private Function DelimitedFilesFilter(filter As String) As String
        Return filter & "*" & ProjectConstants.DelimitedFileExtension
    End Function

    Private Function PromptForPointsFile(folderKey As String, name As String, filter As String, metric As Boolean, stringMap As Dictionary(Of String, String), parent As Form) As String
        Dim suggested = UUBase.Common.files.Paths.MakeSafeFilename(String.Format("{0}_{1}", name, If(metric, My.Resources.UI_Strings.str_metric1, My.Resources.UI_Strings.str_imperial1)), "_"c)
        Dim folder As String = Nothing
        If stringMap IsNot Nothing Then stringMap.TryGetValue(folderKey, folder)
        Dim fileName = Common.UserPrompts.SaveFileDialogPrompt(parent, String.Format(My.Resources.UI_Strings.str_Export_to_file, name), filter, suggested, folder)
        If Not String.IsNullOrEmpty(fileName) AndAlso stringMap IsNot Nothing Then stringMap(folderKey) = Path.GetDirectoryName(fileName)
        Return fileName
    End Function

End Module
