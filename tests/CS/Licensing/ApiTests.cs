using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;
using calmeZo.Licensing.Api.Services;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Utilities.Logging;
using LicensingServer;
using Xunit;

namespace Tests.Licensing
{
    /// <summary>
    /// The client's settings point it at the licensing server stand-in on this machine.
    /// </summary>
    [Collection("Licensing server")]
    public class ApiTests : IDisposable
    {
        private readonly RefusingLicensingServer _server = new RefusingLicensingServer();

        public ApiTests()
        {
            Settings.Instance.Load(MachineType.None);
            Settings.Instance.LicensingIp = "localhost";
            Settings.Instance.ApiPort = _server.Port;
        }

        public void Dispose()
        {
            _server.Dispose();
        }

        /// <summary>
        /// Null goes in the place where ClientTests passes a RestAuthenticator.
        /// </summary>
        private static ApiService Client() => new ApiService(null, LogManager.GetLogger("Licensing"));

        [Fact]
        public async Task TheServerRefusesTheClientsRegistration()
        {
            var status = await Client().CheckRegistrationAsync();

            Assert.Equal(RegistrationStatus.NotRegistered, status);
            // Only the start and end of the request line are checked, since the client's own id
            // sits between them.
            Assert.Contains(_server.Requests, r => r.StartsWith("GET /clients/client/") && r.EndsWith("/registration/status"));
        }

        [Fact]
        public async Task TheServerReportsItselfNotActivated()
        {
            var health = await Client().CheckServerHealthAsync(5000, "localhost", _server.Port);

            Assert.Equal(ActivationStatus.NotActivated, health.Status);
        }

        [Fact]
        public async Task NoLicenceIsCheckedOutWithoutTheMachinesFingerprint()
        {
            // The certificate has only an id, so the client gives no licence and sends no request.
            var licence = await Client().CheckoutLicenseAsync(new Certificate { CertificateId = Guid.NewGuid() }, 60);

            Assert.Null(licence);
            Assert.Empty(_server.Requests);
        }

        [Fact]
        public async Task ANetworkFailureIsReported()
        {
            // A port taken and released again has nothing listening, so connecting fails. The
            // client reports ConnectFailure through RestRequestStatusEvent and still answers
            // NotRegistered instead of throwing.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            Settings.Instance.ApiPort = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            var client = Client();
            WebExceptionStatus? status = null;
            client.RestRequestStatusEvent += s => status = s;

            Assert.Equal(RegistrationStatus.NotRegistered, await client.CheckRegistrationAsync());
            Assert.Equal(WebExceptionStatus.ConnectFailure, status);
        }
    }
}
