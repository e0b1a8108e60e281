/*
 * Wraps the licensing server's HTTPS REST API for health checks, log retrieval, server activation,
 * license management, client registration and license checkout. Every public method builds a fresh
 * RestClient through Client, sends one request, passes any transport exception to CheckException,
 * and maps the status code and JSON body to a result. Exceptions are caught and logged inside each
 * method, and a fallback is returned: null, an empty string, an empty list, false or a default
 * enum value. Host, port and authenticator come from the Settings singleton and the Authenticator
 * property, read again on every call.
 */
using calmeZo.Utilities.Logging;

using Newtonsoft.Json;

using RestSharp;
using RestSharp.Authenticators;

using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;

using calmeZo.Licensing.Api.Models;
using calmeZo.Licensing.Api.Services.Interfaces;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Common.Services;
using calmeZo.Licensing.Models.Extensions;
using calmeZo.Licensing.Models.Schema;

using ILogger = Serilog.ILogger;

namespace calmeZo.Licensing.Api.Services
{
    /// <summary>
    /// Callers never see exceptions from this class. A failed call shows only as its fallback
    /// value, as a log entry, and, for transport failures, as a RestRequestStatusEvent.
    /// </summary>
    public class ApiService : IApiService
    {
        #region Private Members

        /// <summary>
        /// The constructor overwrites this initial logger with the injected one.
        /// </summary>
        private readonly ILogger _logger = LogManager.GetLogger<ApiService>();
        /// <summary>
        /// Read by Client each time a secured client is built, so a new value set through
        /// Authenticator applies to every request created afterwards.
        /// </summary>
        private IAuthenticator _authenticator = null;

        #endregion

        public ApiService(IAuthenticator authenticator, ILogger logger)
        {
            _authenticator = authenticator;
            _logger = logger;
        }

        #region Properties

        public IAuthenticator Authenticator
        {
            get => _authenticator;
            set => _authenticator = value;
        }

        #endregion

        #region Events

        /// <summary>
        /// Raised by CheckException with the WebException status whenever RestSharp reports a
        /// transport error.
        /// </summary>
        public event RestRequestStatusEventEventHandler RestRequestStatusEvent;

        #endregion

        #region Public Methods

        /// <summary>
        /// The client is built unauthenticated and with useUrl off, so health can be checked before
        /// any credentials exist. A timeout of 0 skips the Timeout assignment in Client and keeps
        /// RestSharp's own default. An empty url or a port of 0 falls back to Settings.
        /// </summary>
        public async Task<HealthCheck> CheckServerHealthAsync(int timeout = 0, string url = "", int port = 0)
        {
            try
            {
                _logger.Information("Check server health");

                RestClient client = Client(false, timeout, url, port, false);

                RestRequest request = new RestRequest("/health", Method.GET, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                // CheckException does not throw. After a transport error the status code is 0,
                // which reaches the default branch and returns null.
                CheckException(response.ErrorException);

                switch (response.StatusCode)
                {
                    case HttpStatusCode.OK:
                        return JsonConvert.DeserializeObject<HealthCheck>(response.Content);
                    // A 503 reply is read as a server that is running but not yet activated, so
                    // the caller gets a status instead of null.
                    case HttpStatusCode.ServiceUnavailable:
                        return new HealthCheck { Status = ActivationStatus.NotActivated };
                    default:
                        return null;
                }
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return null;
        }

        /// <summary>
        /// Returns null on any non-200 status, because the thrown exception is caught below. The
        /// list comes from the Logs property of the JSON object the server returns.
        /// </summary>
        public async Task<ICollection<string>> GetLogsAsync()
        {
            try
            {
                _logger.Information("Request log files");

                RestClient client = Client();
                RestRequest request = new RestRequest("/logs/", Method.GET, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                if (response.StatusCode != HttpStatusCode.OK) throw new Exception("Unexpected status code");

                // The body is parsed untyped, so the Logs property is looked up at runtime. If the
                // body is the JSON literal null, the null-conditional returns null instead of
                // throwing.
                dynamic logs = JsonConvert.DeserializeObject<object>(response.Content);
                return logs?.Logs.ToObject<List<string>>();
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return null;
        }

        /// <summary>
        /// Sends the same /logs/ request as GetLogsAsync but reads the ArchivedLogs property of the
        /// reply instead of Logs.
        /// </summary>
        public async Task<ICollection<string>> GetArchivedLogsAsync()
        {
            try
            {
                _logger.Information("Request log file");

                RestClient client = Client();
                RestRequest request = new RestRequest("/logs/", Method.GET, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                if (response.StatusCode != HttpStatusCode.OK) throw new Exception("Unexpected status code");

                dynamic logs = JsonConvert.DeserializeObject<object>(response.Content);
                return logs?.ArchivedLogs.ToObject<List<string>>();
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return null;
        }

        /// <summary>
        /// The file name goes into the path unchanged. The raw response bytes are wrapped in a new
        /// MemoryStream that the caller owns and must dispose.
        /// </summary>
        public async Task<MemoryStream> GetLogFileAsync(string logfile)
        {
            try
            {
                _logger.Information("Request log file");

                RestClient client = Client();
                RestRequest request = new RestRequest($"/logs/{logfile}", Method.GET, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                byte[] data = response.RawBytes;

                // A zero-length body throws, and the catch turns that into a null result, so a
                // null return can mean an empty file or a failed request.
                if (data.Length.Equals(0)) throw new Exception($"log file {logfile} is empty");

                return new MemoryStream(data);
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return null;
        }

        /// <summary>
        /// Sent without an authenticator's help? No: secured stays at its default true, but useUrl
        /// is false, so the server certificate does not go through ValidateServerCertificate. The
        /// body is the certificate information, and the reply is expected to be a JSON string. An
        /// empty string is returned on failure.
        /// </summary>
        public async Task<string> CreateActivationRequestAsync(CertificateInformation certificateInformation)
        {
            try
            {
                // Named argument: secured keeps its default true and only useUrl is turned off.
                RestClient client = Client(useUrl: false);
                RestRequest request = new RestRequest("/servers/server/activation/request", Method.POST, DataFormat.Json);

                request.AddJsonBody(certificateInformation);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                return JsonConvert.DeserializeObject<string>(response.Content);
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return string.Empty;
        }

        /// <summary>
        /// Unlike CreateActivationRequestAsync, this call is also unauthenticated (secured false).
        /// The server's reply is read as an ActivateServerResult, and Unknown is returned if
        /// anything throws.
        /// </summary>
        public async Task<ActivateServerResult> ActivateServerAsync(List<Certificate> certificateBundle)
        {
            try
            {
                RestClient client = Client(false, useUrl: false);
                RestRequest request = new RestRequest("/servers/server/activation/resources", Method.POST, DataFormat.Json);

                request.AddJsonBody(certificateBundle);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                // The status code is not checked, so an error body that cannot be read as the
                // result type throws, and the catch returns Unknown.
                return JsonConvert.DeserializeObject<ActivateServerResult>(response.Content);
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return ActivateServerResult.Unknown;
        }

        public async Task<string> DeactivateServerAsync()
        {
            try
            {
                RestClient client = Client();
                RestRequest request = new RestRequest("/servers/server/deactivation/request", Method.POST, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                return JsonConvert.DeserializeObject<string>(response.Content);
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return string.Empty;
        }

        /// <summary>
        /// useUrl is passed explicitly, but Client still turns it off when
        /// Settings.Instance.LicensingIp is set.
        /// </summary>
        public async Task<LicenseImportResult> ImportLicenseAsync(List<Certificate> licenseBundle)
        {
            try
            {
                RestClient client = Client(useUrl: true);

                RestRequest request = new RestRequest("/License", Method.POST, DataFormat.Json);
                request.AddJsonBody(licenseBundle);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                // Only 400 and 500 are told apart. Every other status, including other 4xx codes
                // and a status of 0 after a transport error, is reported as LicenseImported.
                switch (response.StatusCode)
                {
                    case HttpStatusCode.BadRequest:
                        _logger.Information("License already imported");
                        return LicenseImportResult.LicenseAlreadyImported;
                    case HttpStatusCode.InternalServerError:
                        _logger.Information("Unexpected error");
                        return LicenseImportResult.LicenseImportError;
                    default:
                        _logger.Information("License import successful");
                        return LicenseImportResult.LicenseImported;
                }
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
                return LicenseImportResult.LicenseImportError;
            }
        }

        /// <summary>
        /// A non-200 status and an exception both give an empty list, so callers cannot tell "no
        /// licenses" from "request failed".
        /// </summary>
        public async Task<IEnumerable<Certificate>> RetrieveAllLicensesAsync()
        {
            try
            {
                RestClient client = Client();
                RestRequest request = new RestRequest("/licenses/licenses", Method.GET, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                return response.StatusCode == HttpStatusCode.OK
                    ? JsonConvert.DeserializeObject<List<Certificate>>(response.Content)
                    : new List<Certificate>();
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return new List<Certificate>();
        }

        public async Task FlipEnableOnLicenseAsync(Guid licenseId)
        {
            try
            {
                RestClient client = Client();

                // The doubled braces make the interpolated string keep the literal text
                // {LicenseId} in the path. The id itself travels only as the licenseId query
                // parameter added next.
                RestRequest request = new RestRequest($"/licenses/licenses/{{LicenseId}}/state/flip",
                    Method.POST, DataFormat.Json);
                request.AddQueryParameter("licenseId", licenseId.ToString());

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                // The response's status code is replaced after the call and never read, so this
                // method reports nothing about the outcome.
                response.StatusCode = HttpStatusCode.OK;
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }
        }

        /// <summary>
        /// The Guid is written into the path in its default ToString form. Failures are only
        /// logged; the task completes normally either way.
        /// </summary>
        public async Task DeleteLicenseAsync(Guid licenseId)
        {
            try
            {
                RestClient client = Client();

                RestRequest request = new RestRequest($"/licenses/licenses/{licenseId}", Method.DELETE, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                response.StatusCode = HttpStatusCode.OK;
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }
        }

        /// <summary>
        /// Mirrors RetrieveAllLicensesAsync: any non-200 status or exception returns an empty list
        /// of machines.
        /// </summary>
        public async Task<List<Machine>> RetrieveAllClientsAsync()
        {
            try
            {
                RestClient client = Client();
                RestRequest request = new RestRequest("/clients/clients", Method.GET, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                return response.StatusCode == HttpStatusCode.OK
                    ? JsonConvert.DeserializeObject<List<Machine>>(response.Content)
                    : new List<Machine>();
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return new List<Machine>();
        }

        /// <summary>
        /// The same endpoint is used to ban and unban, and nothing is returned, so callers must
        /// fetch the client list again to learn the new state.
        /// </summary>
        public async Task FlipBanClientAsync(string fingerprint)
        {
            try
            {
                RestClient client = Client();

                RestRequest request = new RestRequest($"/clients/client/{fingerprint}/ban", Method.POST, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                response.StatusCode = HttpStatusCode.OK;
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }
        }

        public async Task UpdateCheckoutTimeAsync(string fingerprint, CheckoutTime checkoutTime)
        {
            try
            {
                RestClient client = Client();

                // The checkout time is added to the query string through its ToString form inside
                // the interpolated resource, not through AddQueryParameter.
                RestRequest request = new RestRequest($"/clients/clients/{fingerprint}/checkouttime?checkoutTime={checkoutTime}", Method.POST, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                response.StatusCode = HttpStatusCode.OK;
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }
        }

        /// <summary>
        /// The fingerprint is placed in the path unescaped. Errors are logged and swallowed.
        /// </summary>
        public async Task DeleteClientAsync(string fingerprint)
        {
            try
            {
                RestClient client = Client();

                RestRequest request = new RestRequest($"/clients/client/{fingerprint}", Method.DELETE, DataFormat.Json);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                response.StatusCode = HttpStatusCode.OK;
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }
        }

        /// <summary>
        /// Asks about this machine, identified by MachineInformationService.Fingerprint, not about
        /// a fingerprint the caller supplies.
        /// </summary>
        public async Task<RegistrationStatus> CheckRegistrationAsync()
        {
            try
            {
                RestClient client = Client();

                IRestResponse response = await client.ExecuteAsync(new RestRequest($"/clients/client/{MachineInformationService.Fingerprint}/registration/status", Method.GET, DataFormat.Json));

                CheckException(response.ErrorException);

                // A non-200 status throws an exception with no message. The catch then returns
                // NotRegistered, so server errors and transport failures also read as "not
                // registered".
                if (response.StatusCode != HttpStatusCode.OK) throw new Exception();

                return JsonConvert.DeserializeObject<RegistrationStatus>(response.Content);
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return RegistrationStatus.NotRegistered;
        }

        /// <summary>
        /// Registers this machine under its fingerprint, sending Environment.MachineName as the
        /// name. A 200, 409 or 403 reply each yields a RegistrationResponseDto parsed from the
        /// body, so the caller must look inside the DTO to tell them apart. Any other status
        /// returns null.
        /// </summary>
        public async Task<RegistrationResponseDto> RegisterAsync()
        {
            try
            {
                RestClient client = Client();

                _logger.Information(
                    $"Trying to activate server automatically, contacting {Settings.Instance.LicensingUrl} on port 443");

                RestRequest request = new RestRequest($"/clients/client/{MachineInformationService.Fingerprint}/registration/client", Method.POST, DataFormat.Json);

                RegistrationRequestDto registrationRequestDto = new RegistrationRequestDto { Name = Environment.MachineName };
                // Logs the outgoing request DTO at debug level, even though the message text says
                // "Client response".
                _logger.Debug("Client response:", LogType.Json, registrationRequestDto);

                request.AddJsonBody(registrationRequestDto);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                switch (response.StatusCode)
                {
                    case HttpStatusCode.OK:
                        _logger.Information("Registration successful.");
                        var okResult = JsonConvert.DeserializeObject<RegistrationResponseDto>(response.Content);
                        _logger.Debug("Client response:", LogType.Json, okResult);
                        return okResult;
                    case HttpStatusCode.Conflict:
                        _logger.Information("Client registration already present.");
                        var conflictResult = JsonConvert.DeserializeObject<RegistrationResponseDto>(response.Content);
                        _logger.Debug("Client response:", LogType.Json, conflictResult);
                        return conflictResult;
                    case HttpStatusCode.Forbidden:
                        _logger.Information("Client did not authenticate with client certificate.");
                        var forbiddenResult = JsonConvert.DeserializeObject<RegistrationResponseDto>(response.Content);
                        _logger.Debug("Client response:", LogType.Json, forbiddenResult);
                        return forbiddenResult;
                    // Unlisted statuses, including 0 after a transport failure, leave the switch
                    // through break and reach the null return below.
                    default:
                        _logger.Information($"Unexpected status code: {response.StatusCode}");
                        _logger.Debug("Client response:", LogType.Json, response);
                        _logger.Information("No registration available.");
                        break;
                }
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return null;
        }

        /// <summary>
        /// Returns true only when the server replies 200. Any other status, or an exception, gives
        /// false.
        /// </summary>
        public async Task<bool> UnRegisterAsync()
        {
            try
            {
                RestClient client = Client();

                _logger.Information($"Trying to deactivate server automatically, contacting {Settings.Instance.LicensingUrl} on port 443");

                // This sends a POST with no body to the same resource path that RegisterAsync
                // uses.
                IRestResponse response = await client.ExecuteAsync(new RestRequest($"/clients/client/{MachineInformationService.Fingerprint}/registration/client", Method.POST, DataFormat.Json));

                CheckException(response.ErrorException);

                _logger.Information(string.Format("Status Code: {0}", response.StatusCode));

                return response.StatusCode.Equals(HttpStatusCode.OK);
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return false;
        }

        /// <summary>
        /// Fills the {Fingerprint} placeholder with AddUrlSegment, which RestSharp URL-encodes,
        /// unlike the interpolated paths in the client-management methods.
        /// </summary>
        public async Task<LicenseResponseDto> RetrieveAvailableLicensesAsync()
        {
            try
            {
                RestClient client = Client();
                string fingerprint = MachineInformationService.Fingerprint;

                RestRequest request = new RestRequest("/clients/client/{Fingerprint}/licenses", Method.GET, DataFormat.Json);
                request.AddUrlSegment("Fingerprint", fingerprint);
                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                // Null covers both a non-200 reply and a failed request.
                return response.StatusCode != HttpStatusCode.OK ? null : JsonConvert.DeserializeObject<LicenseResponseDto>(response.Content);
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return null;
        }

        /// <summary>
        /// A null license throws on license.CertificateId, and the catch returns null. The checkout
        /// length goes in the query string, and the checked-out certificate is returned only on
        /// 200.
        /// </summary>
        public async Task<Certificate> CheckoutLicenseAsync(Certificate license, int checkoutMinutes)
        {
            try
            {
                RestClient client = Client();
                string fingerprint = MachineInformationService.Fingerprint;

                RestRequest request = new RestRequest("/clients/clients/{Fingerprint}/licenses/{LicenseId}/Checkout", Method.POST, DataFormat.Json);
                request.AddUrlSegment("Fingerprint", fingerprint);
                request.AddUrlSegment("LicenseId", license.CertificateId);
                request.AddQueryParameter("checkoutMinutes", checkoutMinutes.ToString());

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                _logger.Information(string.Format("Status Code: {0}", response.StatusCode));

                return response.StatusCode == HttpStatusCode.OK ? JsonConvert.DeserializeObject<Certificate>(response.Content) : null;
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return null;
        }

        /// <summary>
        /// Modules are sent twice: as includeDesigner and includeAnalyzer query flags, and inside
        /// the JSON body with the fingerprint and minutes. bool.ToString gives "True" or "False",
        /// so the flags arrive capitalised. An empty list means no licenses or a failed request.
        /// </summary>
        public async Task<List<Certificate>> CheckoutLicensesAsync(LicenseModules licenseModules, int checkoutMinutes, bool excludeMixedLicenses = false)
        {
            try
            {
                RestClient client = Client();

                string fingerprint = MachineInformationService.Fingerprint;
                // This resource has no leading slash, unlike the other paths in the class.
                RestRequest request = new RestRequest("clients/client/{Fingerprint}/licenses/batch/checkout", Method.POST, DataFormat.Json);
                request.AddUrlSegment("Fingerprint", fingerprint);

                request.AddQueryParameter("includeDesigner", LicenseModule.HasDesigner(licenseModules).ToString());
                request.AddQueryParameter("includeAnalyzer", LicenseModule.HasAnalyzer(licenseModules).ToString());

                request.AddQueryParameter("excludeMixedLicenses", excludeMixedLicenses.ToString());
                request.AddQueryParameter("checkoutMinutes", checkoutMinutes.ToString());

                LicenseCheckoutDto licenseCheckoutDto = new LicenseCheckoutDto
                {
                    MachineFingerprint = MachineInformationService.Fingerprint,
                    LicenseModules = licenseModules,
                    CheckoutMinutes = checkoutMinutes
                };
                request.AddJsonBody(licenseCheckoutDto);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                _logger.Information(string.Format("Status Code: {0}", response.StatusCode));

                return response.StatusCode == HttpStatusCode.OK ? JsonConvert.DeserializeObject<List<Certificate>>(response.Content) : new List<Certificate>();
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return new List<Certificate>();
        }

        /// <summary>
        /// Only logs the status code. A rejected check-in is not reported to the caller.
        /// </summary>
        public async Task CheckInLicenseAsync(Certificate license)
        {
            try
            {
                RestClient client = Client();
                string fingerprint = MachineInformationService.Fingerprint;

                RestRequest request = new RestRequest("/clients/clients/{Fingerprint}/licenses/{LicenseId}/Checkin", Method.POST, DataFormat.Json);
                request.AddUrlSegment("Fingerprint", fingerprint);
                request.AddUrlSegment("LicenseId", license.CertificateId);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                _logger.Information(string.Format("Status Code: {0}", response.StatusCode));
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }
        }

        /// <summary>
        /// As in FlipEnableOnLicenseAsync, the path keeps the literal text {LicenseId}. The id
        /// travels as a query parameter, here spelled LicenseId. Null means a non-200 reply or a
        /// failure.
        /// </summary>
        public async Task<ClientLicenseDeletion> GenerateDeletionRequest(Guid licenseId)
        {
            try
            {
                RestClient client = Client();
                RestRequest request =
                    new RestRequest($"/licenses/licenses/{{LicenseId}}/deletion/request", Method.GET, DataFormat.Json);
                request.AddQueryParameter("LicenseId", licenseId.ToString());

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                return response.StatusCode != HttpStatusCode.OK ? null : JsonConvert.DeserializeObject<ClientLicenseDeletion>(response.Content);
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return null;
        }

        /// <summary>
        /// The approval string is sent as a query parameter, which RestSharp encodes. Only a 200
        /// reply counts as valid, and an exception also yields false.
        /// </summary>
        public async Task<bool> ValidateDeletionApproval(string approval)
        {
            try
            {
                RestClient client = Client();
                RestRequest request = new RestRequest("/licenses/licenses/deletion/approval/validate", Method.POST, DataFormat.Json);
                request.AddQueryParameter("approval", approval);

                IRestResponse response = await client.ExecuteAsync(request);

                CheckException(response.ErrorException);

                return response.StatusCode == HttpStatusCode.OK;
            }
            catch (Exception exception)
            {
                _logger.Error("Exception occurred", exception);
            }

            return false;
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Creates a new instance of the RestClient class.
        /// </summary>
        private RestClient Client(bool secured = true, int timeout = 10000, string baseUrl = "", int port = 0, bool useUrl = true)
        {
            string apiUrl;
            RestClient restClient;

            if (string.IsNullOrEmpty(baseUrl))
            {
                baseUrl = !string.IsNullOrEmpty(Settings.Instance.LicensingIp) ? Settings.Instance.LicensingIp : Settings.Instance.LicensingUrl;
                // A configured IP replaces the host name, so useUrl is forced off here. This only
                // happens when no explicit baseUrl was given.
                if (!string.IsNullOrEmpty(Settings.Instance.LicensingIp))
                {
                    useUrl = false;
                }
            }
            if (port == 0)
            {
                port = Settings.Instance.ApiPort;
            }
            apiUrl = string.Format("https://{0}:{1}", baseUrl, port);

            // With useUrl set, the server certificate must pass ValidateServerCertificate before
            // any request on this client is sent.
            if (useUrl)
            {
                restClient = new RestClient(apiUrl);
                restClient.RemoteCertificateValidationCallback = ValidateServerCertificate;
            }
            else
            {
                restClient = new RestClient(apiUrl);
                restClient.RemoteCertificateValidationCallback = (sender, certificate, chain, errors) => true;
            }

            _logger.Information($"Initialize API connection to: {apiUrl}");

            // A timeout of 0 or less keeps RestSharp's own default. Callers that use the default
            // parameters get 10000 ms.
            if (timeout > 0)
            {
                restClient.Timeout = timeout;
            }

            // Unsecured clients get no authenticator at all. The authenticator is read from the
            // property at build time, so a null value produces anonymous requests.
            if (secured)
            {
                restClient.Authenticator = Authenticator;
            }

            return restClient;
        }

        /// <summary>
        /// Static because it is handed to RestSharp as a callback, so it creates its own logger
        /// instead of using the instance field. The checks run in this order: TLS policy errors,
        /// certificate parsing, chain validation, certificate type. The first failure rejects the
        /// connection.
        /// </summary>
        private static bool ValidateServerCertificate(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors errors)
        {
            ILogger logger = LogManager.GetLogger<ApiService>();

            if (!errors.Equals(SslPolicyErrors.None)) return false;
            X509Certificate2 presentedCertificate = new X509Certificate2(certificate);
            CertificateInformation certificateInformation =
                X509CertificateModule.GetCertificateInformation(presentedCertificate);
            if (certificateInformation == null)
            {
                logger.Information("The certificate presented by the server could not be parsed.");
                return false;
            }
            if (!X509CertificateService.ValidateCertificateChain(presentedCertificate))
            {
                logger.Information("Certificate chain validation failed.");
                return false;
            }
            // Only a certificate whose parsed type is the registration authority root is accepted.
            // Any other type that passed the earlier checks is rejected without a log entry.
            if (!certificateInformation.Type.Equals(CertificateType.calmeZoRegistrationAuthorityRoot))
            {
                return false;
            }

            logger.Information($"Validated certificate with fingerprint {certificateInformation.Fingerprint}");
            return true;
        }

        /// <summary>
        /// Logs the exception and raises RestRequestStatusEvent, but does not throw. The calling
        /// method then goes on to read the status code and content as usual.
        /// </summary>
        private void CheckException(Exception exception)
        {
            if (exception == null) return;
            _logger.Error("Exception occurred", exception);
            // The exception is cast to WebException to read its Status. If the cast fails, the
            // exception propagates to the caller's catch block, which logs it and returns the
            // fallback.
            RestRequestStatusEvent?.Invoke(((WebException)exception).Status);
        }

        #endregion
    }
}
