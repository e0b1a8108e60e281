/*
 * Tests the licensing Settings object and its clamping of the checkout time, the file-backed
 * SettingsStorageService, and the description extensions and ToString of the licensing
 * enumerations and LicenseModules.
 */
using System.IO;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Common.Services;
using calmeZo.Utilities.Extensions;
using Xunit;

namespace Tests.Licensing
{
    public class CommonSettingsTests
    {
        [Fact]
        public void SettingsAreSavedAndReadBack()
        {
            // A new Settings, disposed by the using block, is used here rather than the shared
            // Settings.Instance.
            using (var settings = new Settings())
            {
                settings.Load(MachineType.None);
                // Loaded for MachineType.None, the API port reads -1 until one is set.
                Assert.Equal(-1, settings.ApiPort);

                settings.LicensingUrl = "http://localhost";
                settings.ApiPort = 5100;
                settings.ArchiveLogsOlderThan = ArchiveLogsOlderThan.TenDays;

                Assert.Equal("http://localhost", settings.LicensingUrl);
                Assert.Equal(5100, settings.ApiPort);
                Assert.Equal(ArchiveLogsOlderThan.TenDays, settings.ArchiveLogsOlderThan);
            }
        }

        [Fact]
        public void ACheckoutTimeBelowOneIsStoredAsOne()
        {
            using (var settings = new Settings())
            {
                settings.Load(MachineType.None);
                // 0 reads back as 1.
                settings.LicenseCheckoutTime = 0;
                Assert.Equal(1, settings.LicenseCheckoutTime);
            }
        }

        [Fact]
        public void TheStoreKeepsItsValuesInItsFile()
        {
            var path = Path.GetTempFileName();
            try
            {
                // The second SetValue replaces the first for the same key. After this store is
                // disposed, a new store on the same file reads the last value, and null for a key
                // never set.
                var store = new SettingsStorageService(path);
                store.SetValue("LicensingIp", "127.0.0.1");
                store.SetValue("LicensingIp", "::1");
                store.Dispose();

                var reopened = new SettingsStorageService(path);
                Assert.Equal("::1", reopened.GetValue("LicensingIp"));
                Assert.Null(reopened.GetValue("Missing"));
            }
            finally
            {
                // The temporary file is removed even when an assertion fails.
                File.Delete(path);
            }
        }
    }

    public class CommonEnumerationTests
    {
        [Fact]
        public void AnEnumerationGivesItsDescriptions()
        {
            Assert.Equal("Master Certificate", CertificateType.MasterCertificate.GetDescription());
            // SigningCertificate has a plural description as well as a singular one.
            Assert.Equal("Signing Certificates", CertificateType.SigningCertificate.GetPluralDescription());
            Assert.Equal("Signing Certificate", CertificateType.SigningCertificate.GetDescription());
            Assert.Equal("24 hours", CheckoutTime.TwentyFourHours.GetDescription());
        }

        [Fact]
        public void LicenseModulesListTheDescriptionsOfTheModulesSet()
        {
            // No modules give an empty string; each module that is set adds its description and a
            // bar, designer before analyzer.
            Assert.Equal("", new LicenseModules().ToString());
            Assert.Equal("Analyzer|", new LicenseModules { AnalyzerModule = AnalyzerModule.AnalyzerModule }.ToString());
            Assert.Equal("Basic Aegis Designer|Analyzer|",
                new LicenseModules { DesignerModule = DesignerModule.DesignerModule, AnalyzerModule = AnalyzerModule.AnalyzerModule }.ToString());
        }
    }
}
