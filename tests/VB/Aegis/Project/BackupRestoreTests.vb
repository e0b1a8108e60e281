Imports System.IO

Namespace Aegis.Project

    ''' <summary>Settings changed, backed up into an archive and restored from it.</summary>
    Public Class BackupRestoreTests

        ' A new scenario is named by a hidden string, which gives nothing back (and a project with a nameless
        ' scenario can't be written): the tests name it.
        Shared Sub New()
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

        <Fact>
        Public Sub ChangedSettingsAreRestoredFromTheirBackup()
            Dim work = Path.Combine(Path.GetTempPath(), "aegis-backup-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(work)
            Try
                Dim settings As New Global.Aegis.GlobalSettings()
                settings.ModelTuningCoefficents.HeelanA = 2.75
                settings.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay = True

                Dim archive = Path.Combine(work, "settings.zip")
                Dim backup As New Global.Aegis.BackupSettings(settings)
                backup.CreateZipFileOfSettingFiles(Path.Combine(work, "gathered"), archive)
                Assert.True(File.Exists(archive))

                ' Changed after the backup: the restore puts the backed-up values back.
                settings.ModelTuningCoefficents.HeelanA = 1.0
                settings.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay = False

                Dim restore As New Global.Aegis.RestoreSettings(settings, archive, Path.Combine(work, "unpacked"))
                restore.ProcessSettingsArchive()
                Assert.True(restore.HasUserSettings)
                restore.RestoreAllSettings()
                Assert.Empty(restore.Errors)
                Assert.Equal(2.75, settings.ModelTuningCoefficents.HeelanA)
                Assert.True(settings.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay)
            Finally
                Directory.Delete(work, True)
            End Try
        End Sub

        <Fact>
        Public Sub RestoreRefusesToReadBeforeTheArchiveIsUnpacked()
            Dim restore As New Global.Aegis.RestoreSettings(Nothing, "missing.zip", Path.GetTempPath())
            Assert.Throws(Of InvalidOperationException)(Function() restore.HasMines)
        End Sub

    End Class

End Namespace
