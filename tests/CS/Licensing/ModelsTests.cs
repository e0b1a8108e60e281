/*
 * Tests the LicenseModules checks HasDesigner and HasAnalyzer, and the certificate extensions on
 * certificates that lack what those extensions need.
 */
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Models.Extensions;
using calmeZo.Licensing.Models.Schema;
using Xunit;

namespace Tests.Licensing
{
    public class ModelsModuleTests
    {
        [Theory]
        [InlineData(DesignerModule.DesignerModule, AnalyzerModule.None, true, false)]
        [InlineData(DesignerModule.None, AnalyzerModule.AnalyzerModule, false, true)]
        [InlineData((DesignerModule)2, (AnalyzerModule)4, false, false)]
        public void ALicenceHasTheModulesWhoseBitIsSet(DesignerModule designer, AnalyzerModule analyzer, bool hasDesigner, bool hasAnalyzer)
        {
            var modules = new LicenseModules { DesignerModule = designer, AnalyzerModule = analyzer };
            Assert.Equal(hasDesigner, modules.HasDesigner());
            Assert.Equal(hasAnalyzer, modules.HasAnalyzer());
        }

        [Fact]
        public void ACertificateWithoutItsPublicPartGivesNoInformation()
        {
            // The extension returns null for a null certificate rather than throwing, and also for
            // a licence certificate with nothing else set.
            Assert.Null(((Certificate)null).GetCertificateInformation());
            Assert.Null(new Certificate { Type = CertificateType.License }.GetCertificateInformation());
            // A certificate holding only its private part gives no X509 certificate.
            Assert.Null(new Certificate { PrivateCertificate = "x" }.GetX509Certificate2());
        }
    }
}
