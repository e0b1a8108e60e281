/*
 * Tests LicensingService built from a CertificateService with no store, an ApiService with a
 * RestAuthenticator, and one shared logger, against RefusingLicensingServer on this machine. Each
 * test gets a new server, and the constructor reloads Settings.Instance and sets both the
 * licensing URL and the IP to localhost.
 */
using System;
using System.Threading.Tasks;
using calmeZo.Licensing.Api.Services;
using calmeZo.Licensing.Client.Base;
using calmeZo.Licensing.Client.Services;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Utilities.Logging;
using LicensingServer;
using Xunit;

namespace Tests.Licensing
{
    /// <summary>
    /// The licensing service as ConfigureClientService joins it, over no local store; its settings
    /// point it at the licensing server stand-in on this machine.
    /// </summary>
    [Collection("Licensing server")]
    public class ClientTests : IDisposable
    {
        private readonly RefusingLicensingServer _server = new RefusingLicensingServer();
        private readonly LicensingService _service;

        public ClientTests()
        {
            Settings.Instance.Load(MachineType.None);
            Settings.Instance.LicensingUrl = "localhost";
            Settings.Instance.LicensingIp = "localhost";
            Settings.Instance.ApiPort = _server.Port;
            var logger = LogManager.GetLogger("Licensing");
            _service = new LicensingService(new CertificateService(null, logger), new ApiService(new RestAuthenticator(logger), logger), logger);
        }

        public void Dispose()
        {
            _server.Dispose();
        }

        [Fact]
        public async Task TheServiceAsksTheServerAndReportsItDown()
        {
            // The server is asked at GET /health, and the service reports its answer as Offline.
            Assert.Equal(WebServerStatus.Offline, await _service.CheckWebServerStatusAsync());
            Assert.Contains("GET /health", _server.Requests);
        }

        [Fact]
        public async Task AServerWithoutActivationGivesNoLicences()
        {
            // A server that reports itself not activated gives null health here.
            Assert.Null(await _service.CheckServerHealthAsync("localhost", _server.Port));
        }

        [Fact]
        public async Task WithoutALicensingAddressTheServerIsNotAsked()
        {
            // With an empty licensing URL the service answers Offline without sending any request.
            Settings.Instance.LicensingUrl = "";

            Assert.Equal(WebServerStatus.Offline, await _service.CheckWebServerStatusAsync());
            Assert.Empty(_server.Requests);
        }
    }
}
