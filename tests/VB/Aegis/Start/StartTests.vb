Imports System.IO
Imports calmeZo.Utilities.Logging
Imports Microsoft.Extensions.Configuration

Namespace Aegis.Start

    ''' <summary>The start's own steps (ad.Main.Main2), as far as they stand in the build.</summary>
    Public Class StartTests

        <Fact>
        Public Sub ResourceStringIsReadThroughMyResources()
            ' The start shows this string when the database folder can't be reached.
            Assert.Equal("Access to the selected folder", Global.Aegis.My.Resources.UI_Strings.str_Access_to_the_selected_folder)
        End Sub

        <Fact>
        Public Sub ShippedSettingsLogIntoTheLogsFolder()
            ' Read as the start reads them: four files beside the program, each required.
            LogManager.Configuration = New ConfigurationBuilder() _
                .SetBasePath(AppContext.BaseDirectory) _
                .AddJsonFile("appsettings.json") _
                .AddJsonFile("appsettings.host.json") _
                .AddJsonFile("appsettings.environment.json") _
                .AddJsonFile("appsettings.environment.host.json") _
                .Build()
            Dim line = "start settings read " & Guid.NewGuid().ToString("N")
            LogManager.GetLogger("Tests.Aegis.Start").Information(line)
            ' Closes the file, as the next configuration would.
            LogManager.Configuration = Nothing

            ' The folder that the program zips and opens as its logs.
            Dim written = Directory.GetFiles(Global.Aegis.ProjectConstants.AegisLogsFolderPath, "Aegis-*.log").
                Any(Function(f) File.ReadAllText(f).Contains(line))
            Assert.True(written)
        End Sub

        <Fact>
        Public Sub DefaultDatabaseLoadsFromWhereTheStartLooks()
            Dim repository As New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            repository.Load()
            Assert.NotEqual(0, repository.Explosives.Count)
            Assert.NotEqual(0, repository.Rocks.Count)
        End Sub

    End Class

End Namespace
