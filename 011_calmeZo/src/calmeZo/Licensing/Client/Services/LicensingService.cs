/*
 * Connects a client machine to the licensing server and manages the license certificates stored on
 * it. ConfigureClientService wires everything together: it opens a LiteDB context and wraps it in
 * a CertificateService, and it creates a RestAuthenticator and wraps it in an ApiService. Both
 * services are handed to a new LicensingService. Server calls go through apiService, and stored
 * certificates come from certificateService. Checkout timestamps and service plan features live on
 * the shared Settings.Instance, which most methods read or write. Module availability needs both a
 * local certificate module and the matching service plan flag, and most operations act only when
 * IsMachineTypeClient is true.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using calmeZo.Licensing.Api.Models;
using calmeZo.Licensing.Api.Services;
using calmeZo.Licensing.Api.Services.Interfaces;
using calmeZo.Licensing.Client.Base;
using calmeZo.Licensing.Client.Data.Base;
using calmeZo.Licensing.Client.Models;
using calmeZo.Licensing.Client.Services.Interfaces;
using calmeZo.Licensing.Common;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Common.Services;
using calmeZo.Licensing.Models.Extensions;
using calmeZo.Licensing.Models.Schema;
using Serilog;
using LicensingRequest = calmeZo.Licensing.Models.Schema.LicensingRequest;

namespace calmeZo.Licensing.Client.Services
{
/// <inheritdoc cref="ILicensingService" />
/// <summary>
///     Provides an interface to interoperate with the calmeZo.Licensing.Server
/// </summary>
[LicenseProvider(typeof(global::Licensing.CryptoLicenseProvider))]
public partial class LicensingService : ILicensingService, IDisposable
{
    private readonly ICertificateService certificateService;
    private readonly IApiService apiService;
    /// <summary>
    /// Static, so every call to ConfigureClientService replaces the authenticator for all instances
    /// of this class.
    /// </summary>
    private static RestAuthenticator? restAuthenticator;
    private readonly ILogger logger;
    /// <summary>
    /// Backing store for Client; it is assigned only through the setter, since
    /// ConfigureClientService returns its instance without storing it here.
    /// </summary>
    private static ILicensingService? clientInstance;

    #region Properties
    public static ILicensingService? Client
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        get => clientInstance;
        [MethodImpl(MethodImplOptions.NoInlining)]
        set => clientInstance = value;
    }
    #endregion Properties

    #region Public Methods
    /// <summary>
    /// Builds a ready-to-use service; the RestAuthenticator is created and stored in the static
    /// field before the ApiService that is constructed with it.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public static ILicensingService ConfigureClientService(ILogger logger, string databaseFilePath = "")
    {
        CertificateService certificateService;
        ApiService apiService;

        // A null or empty path falls back to the default client database location, so callers can
        // omit the argument.
        if (string.IsNullOrEmpty(databaseFilePath))
        {
            databaseFilePath = FileLocationService.ClientLicensingDatabaseFilePath;
        }

        // Marks the process as a client machine before any service is built.
        MachineInformationService.MachineType = MachineType.Client;

        LiteDbContext? context = null;

        try
        {
            context = new LiteDbContext(databaseFilePath, logger);
        }
        catch (LiteDB.LiteException liteException)
        {
            // Only a LiteException with this exact message triggers recovery: the database file is
            // deleted and the context is opened again on a fresh file. That second attempt is
            // outside the try, so a failure there reaches the caller.
            if (liteException.Message == LiteDbExtensions.DL_016_ERROR)
            {
                File.Delete(databaseFilePath);
                context = new LiteDbContext(databaseFilePath, logger);
            }
        }

        certificateService = new CertificateService(context!, logger);
        restAuthenticator = new RestAuthenticator(logger);
        apiService = new ApiService(restAuthenticator, logger);

        // The caller must assign the result to Client itself if it wants the shared instance.
        return new LicensingService(certificateService, apiService, logger);
    }

    /// <summary>
    /// Installs the master certificate only when the check reports it missing, so repeated calls do
    /// not install it twice.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public void InstallMasterCertificate()
    {
        logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_045_MASTER_CERT_INSTALLED);

        if (!X509CertificateService.IsMasterCertificateInstalled())
        {
            X509CertificateService.InstallMasterCertificate();
        }
    }

    /// <summary>
    /// Probes a host and port; a null or empty reply means the host is not reachable and yields
    /// null. Otherwise the reply string becomes the constructor input of the returned HealthCheck.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<HealthCheck?> CheckNetworkAddressForServer(string serverName, int port)
    {
        // await using disposes the network service asynchronously once the probe finishes,
        // including when it throws.
        await using var connectivityService = new Common.Services.NetworkService(logger);
        string? isAccessible = await connectivityService.CheckHostForWcfAccess(serverName, port);

        if (string.IsNullOrEmpty(isAccessible))
        {
            return null;
        }

        var host = new HealthCheck(isAccessible);

        return host;
    }

    /// <summary>
    /// Installs the signing certificate and then the activation certificate carried as strings on
    /// the HealthCheck, so both must be set. Each is looked up by thumbprint, installed only if
    /// absent, and then verified. A failed verification of the signing certificate returns false
    /// before the activation certificate is attempted.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public bool InstallServerCertificatesAsync(HealthCheck host)
    {
        logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_046_INSTALLING_CERTS);
        X509Certificate2 signingCert = X509CertificateService.CertificateFromString(host.SigningCertificate!);

        X509Certificate2? osCertificateObject = X509CertificateService.GetCertificateFromStoreByThumbprint(signingCert.Thumbprint);

        if (osCertificateObject == null)
        {
            logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_047_INSTALLING_SIGNING_CERT);
            X509CertificateService.InstallCertificate(signingCert);

            if (!X509CertificateService.IsCertificateInstalled(signingCert))
            {
                logger.Error(LogMessages.CALMEZO_LICENSING_CLIENT_048_INSTALLING_SIGNING_CERT_FAILED);

                return false;
            }

            logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_049_INSTALLING_SIGNING_CERT_SUCCEEDED);
        }

        X509Certificate2 certificate = X509CertificateService.CertificateFromString(host.ActivationCertificate!);
        osCertificateObject = X509CertificateService.GetCertificateFromStoreByThumbprint(certificate.Thumbprint);

        // An activation certificate already in the store counts as success without reinstalling
        // it.
        if (osCertificateObject != null)
        {
            logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_051_INSTALL_CERTS_SUCCEEDED);

            return true;
        }
        logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_050_INSTALLING_SERVER_CERT);

        X509CertificateService.InstallCertificate(certificate);

        if (!X509CertificateService.IsCertificateInstalled(certificate))
        {
            logger.Error(LogMessages.CALMEZO_LICENSING_CLIENT_053_INSTALLING_SERVER_CERT_FAILED);

            return false;
        }

        logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_052_INSTALLING_SERVER_CERT_SUCCEEDED);

        return true;
    }

    /// <summary>
    /// Passes the health check straight through; unlike CheckWebServerStatusAsync, exceptions from
    /// the API reach the caller.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<HealthCheck?> GetWebServerConfigurationAsync()
    {
        HealthCheck? host = await apiService.GetHealthCheckAsync();

        return host;
    }

    /// <summary>
    /// A null or inaccessible health check, or any exception, gives Inaccessible. An invalid
    /// version string makes the Version constructor throw and so also ends as Inaccessible.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<WebServerStatus> CheckWebServerStatusAsync()
    {
        try
        {
            logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_012_RECOMMENDING_CHECKOUT);
            HealthCheck? health = await apiService.GetHealthCheckAsync();

            if (health is not null && health.IsAccessible)
            {
                logger.Debug(LogMessages.CALMEZO_LICENSING_CLIENT_013_RECOMMENDING_UPDATE);

                // Versions are compared only for NetTcpBinding; any other binding reports
                // Accessible as soon as the server answers.
                if (Settings.Instance.BindingType == "NetTcpBinding")
                {
                    // Example: the local product is at 1.2.0 and the server reports 1.3.0, so
                    // CompareTo returns below zero and the result is UpdateAvailable. Equal
                    // versions give Accessible, and a missing server version also gives
                    // UpdateAvailable.
                    return health.Version == null
                        || new Version(Settings.Instance.CurrentProduct.Version).CompareTo(new Version(health.Version)) < 0
                        ? WebServerStatus.UpdateAvailable
                        : WebServerStatus.Accessible;
                }

                return WebServerStatus.Accessible;
            }
        }
        catch (Exception ex)
        {
            logger.Debug(ex, LogMessages.CALMEZO_LICENSING_CLIENT_017_RECOMMENDING_REGISTRATION_SERVICE_NOT_REACHABLE_EXCEPTION);
            logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_018_RECOMMENDING_REGISTRATION_SERVICE_EXCEPTION);
        }

        return WebServerStatus.Inaccessible;
    }

    /// <summary>
    /// Unknown means the query failed, which keeps it apart from a definite Unregistered answer.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<RegistrationStatus> CheckRegistrationStatusAsync()
    {
        try
        {
            bool registration = await apiService.IsRegisteredAsync(Settings.Instance.CertificateThumbprint!);

            return registration ? RegistrationStatus.Registered : RegistrationStatus.Unregistered;
        }
        catch (Exception ex)
        {
            logger.Debug(ex, LogMessages.CALMEZO_LICENSING_CLIENT_019_REGISTRATION_PRIVATE_EXCEPTION);
            logger.Information(LogMessages.CALMEZO_LICENSING_CLIENT_020_REGISTRATION_STATUS_EXCEPTION);

            return RegistrationStatus.Unknown;
        }
    }

    /// <summary>
    /// Sends the string form of the client certificate from the CurrentUser store, found by the
    /// thumbprint in Settings; on non-client machines nothing happens.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task RegisterClientAsync()
    {
        if (ServiceTypeExtensions.IsMachineTypeClient())
        {
            await apiService.RegisterClientAsync(X509CertificateService.CertificateToString(
                Settings.Instance.CertificateThumbprint!, StoreLocation.CurrentUser
            )!);
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task UnregisterClientAsync()
    {
        if (ServiceTypeExtensions.IsMachineTypeClient())
        {
            await apiService.UnregisterClientAsync(X509CertificateService.CertificateToString(
                Settings.Instance.CertificateThumbprint!, StoreLocation.CurrentUser
            )!);
        }
    }

    /// <summary>
    /// Counts filtered certificates whose NotAfter falls before now plus days, in local time, so
    /// already expired ones are counted too. Example: with days 30, a certificate ending in 10 days
    /// counts and one ending in 45 days does not.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<int> LicensesAboutToExpireAsync(int days)
    {
        IEnumerable<Certificate> certificates = await GetCertificatesAsync();
        int count = 0;

        foreach (Certificate certificate in certificates)
        {
            DateTime expirationDate = certificate.GetX509Certificate2().NotAfter;

            if (expirationDate < DateTime.Now.AddDays(days))
            {
                count++;
            }
        }

        return count;
    }

    /// <summary>
    /// Checks every filtered certificate at once; Task.WhenAll waits for all checks, and awaiting
    /// it rethrows the first failure after all have ended.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task RefreshLicensesAsync()
    {
        if (ServiceTypeExtensions.IsMachineTypeClient())
        {
            IEnumerable<Certificate> licenses = await GetCertificatesAsync();

            await Task.WhenAll(licenses.Select(CheckCertificateAsync));
        }
    }

    /// <summary>
    /// Checks out one or more module flags at the server and records the result locally; non-client
    /// machines skip all of it.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task CheckOutModulesAsync(LicenseModules licenseModules)
    {
        if (ServiceTypeExtensions.IsMachineTypeClient())
        {
            LicenseModules? servicePlanFeatures = default;

            try
            {
                // Refresh runs first inside the same try, so its failures are translated exactly
                // like checkout failures.
                await Refresh(licenseModules);
                servicePlanFeatures = await apiService.CheckOutModules(licenseModules);
            }
            catch (Exception ex) when (ex.GetFaultReasonForLicenseException(out Abstractions.Exceptions.LicenseException? exception))
            {
                throw exception!;
            }
            catch (Exception ex)
            {
                logger.Error(ex, LogMessages.CALMEZO_LICENSING_CLIENT_021_CHECK_OUT_FAILED);

                throw new Exception(LogMessages.CALMEZO_LICENSING_CLIENT_021_CHECK_OUT_FAILED, ex);
            }

            // A null feature set is checked outside the try, so this Technical LicenseException
            // reaches the caller unwrapped.
            if (servicePlanFeatures == null)
            {
                logger.Warning(LogMessages.CALMEZO_LICENSING_CLIENT_022_CHECK_OUT_FAILED_NO_SERVICE_PLAN_FEATURES);

                throw new Abstractions.Exceptions.LicenseException(LicenseExceptionMessageType.Technical,
                    LogMessages.CALMEZO_LICENSING_CLIENT_022_CHECK_OUT_FAILED_NO_SERVICE_PLAN_FEATURES);
            }

            ConfigurationSettingOverrides? settings = Settings.Instance;

            // Each requested flag stamps its own timestamp, so checking out Designer | Analyzer
            // stamps both.
            if ((licenseModules & LicenseModules.Designer) != LicenseModules.None)
            {
                settings.DesignerCheckOutTimestamp = DateTime.Now;
            }

            if ((licenseModules & LicenseModules.Analyzer) != LicenseModules.None)
            {
                settings.AnalyzerCheckOutTimestamp = DateTime.Now;
            }

            // The AND can only remove features, never add them. Example: with Designer | Analyzer
            // available and a server reply of Designer, only Designer remains, and a later
            // checkout cannot bring Analyzer back through this line.
            settings.AvailableServicePlanFeatures = settings.AvailableServicePlanFeatures & servicePlanFeatures.Value;
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task CheckOutDesignerAsync()
    {
        await CheckOutModulesAsync(LicenseModules.Designer);
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task CheckOutAnalyzerAsync()
    {
        await CheckOutModulesAsync(LicenseModules.Analyzer);
    }

    /// <summary>
    /// The Designer timestamp is reset to DateTime.MinValue only after the server accepts the
    /// check-in; if the call throws, the old timestamp is kept.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task CheckInDesignerAsync()
    {
        if (ServiceTypeExtensions.IsMachineTypeClient())
        {
            try
            {
                await apiService.CheckInModules(LicenseModules.Designer);
            }
            catch (Exception ex) when (ex.GetFaultReasonForLicenseException(out Abstractions.Exceptions.LicenseException? exception))
            {
                throw exception!;
            }
            catch (Exception ex)
            {
                logger.Error(ex, LogMessages.CALMEZO_LICENSING_CLIENT_029_CHECK_IN_FAILED_DESIGNER);

                throw new Exception(LogMessages.CALMEZO_LICENSING_CLIENT_029_CHECK_IN_FAILED_DESIGNER, ex);
            }

            Settings.Instance.DesignerCheckOutTimestamp = DateTime.MinValue;
        }
    }

    /// <summary>
    /// Mirrors CheckInDesignerAsync for the Analyzer flag and its timestamp.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task CheckInAnalyzerAsync()
    {
        if (ServiceTypeExtensions.IsMachineTypeClient())
        {
            try
            {
                await apiService.CheckInModules(LicenseModules.Analyzer);
            }
            catch (Exception ex) when (ex.GetFaultReasonForLicenseException(out Abstractions.Exceptions.LicenseException? exception))
            {
                throw exception!;
            }
            catch (Exception ex)
            {
                logger.Error(ex, LogMessages.CALMEZO_LICENSING_CLIENT_030_CHECK_IN_FAILED_ANALYZER);

                throw new Exception(LogMessages.CALMEZO_LICENSING_CLIENT_030_CHECK_IN_FAILED_ANALYZER, ex);
            }

            Settings.Instance.AnalyzerCheckOutTimestamp = DateTime.MinValue;
        }
    }

    /// <summary>
    /// Asks the server for renewed certificates using the stored thumbprint, license hash and
    /// nonce. Errors are logged and not rethrown, so the method always completes normally.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task RenewLicensesAsync()
    {
        if (ServiceTypeExtensions.IsMachineTypeClient())
        {
            LicensingRequest? licensingRequest = new LicensingRequest { Mode = Mode.Renewal, SystemId = Settings.Instance.CertificateThumbprint!, LicenseHash = Settings.Instance.LicensingRequestHash, Nonce = Settings.Instance.CurrentNonce };

            try
            {
                IEnumerable<Certificate> certificates = await apiService.CreateLicenseAsync(licensingRequest);
                var certs = certificates.ToList();

                // An empty reply ends the method before anything local is touched.
                if (!certificates.Any())
                {
                    return;
                }

                // store the license certificates locally
                await certificateService.StoreCertificatesAsync(certs);

                // renew the licenses locally
                Task updateLicenses = certificateService.UpdateLicenses(certs.Where(cert => cert.IsLicenseByNecessity()));

                // renew the activations locally
                Task updateActivations = certificateService.UpdateActivations(certs.Where(cert => !cert.IsLicenseByNecessity()));

                // The certificates are stored first. The license and activation updates then run
                // concurrently on disjoint subsets, split by IsLicenseByNecessity.
                await Task.WhenAll(updateLicenses, updateActivations);
            }
            catch (Abstractions.Exceptions.LicenseException le)
            {
                logger.Error(le, LogMessages.CALMEZO_LICENSING_CLIENT_037_DOWNLOAD_ERROR);
            }
            catch (Exception ex)
            {
                logger.Error(ex, LogMessages.CALMEZO_LICENSING_CLIENT_038_FETCH_ERROR);
            }
        }
    }

    /// <summary>
    /// Reads GetAvailableModules, whereas the Has… methods below read GetActiveModules. Designer
    /// must appear both there and in the service plan features.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<bool> IsDesignerAvailable()
    {
        LicenseModules availableLicenses = await certificateService.GetAvailableModules();
        LicenseModules availableServicePlanFeatures = Settings.Instance.AvailableServicePlanFeatures;

        return (availableLicenses & LicenseModules.Designer) != LicenseModules.None
            && (availableServicePlanFeatures & LicenseModules.Designer) != LicenseModules.None;
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<bool> IsAnalyzerAvailable()
    {
        LicenseModules availableLicenses = await certificateService.GetAvailableModules();
        LicenseModules availableServicePlanFeatures = Settings.Instance.AvailableServicePlanFeatures;

        return (availableLicenses & LicenseModules.Analyzer) != LicenseModules.None
            && (availableServicePlanFeatures & LicenseModules.Analyzer) != LicenseModules.None;
    }

    /// <summary>
    /// All four checks must pass: both modules active and both allowed by the service plan.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<bool> HasDesignerAnalyzerLicense()
    {
        LicenseModules availableLicenses = await certificateService.GetActiveModules();
        LicenseModules availableServicePlanFeatures = Settings.Instance.AvailableServicePlanFeatures;

        return (availableLicenses & LicenseModules.Designer) != LicenseModules.None
            && (availableLicenses & LicenseModules.Analyzer) != LicenseModules.None
            && (availableServicePlanFeatures & LicenseModules.Designer) != LicenseModules.None
            && (availableServicePlanFeatures & LicenseModules.Analyzer) != LicenseModules.None;
    }

    /// <summary>
    /// Requires Designer active and Analyzer not active. Example: with both active but only
    /// Designer in the plan, this method and HasDesignerAnalyzerLicense both return false.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<bool> HasDesignerOnlyLicense()
    {
        LicenseModules availableLicenses = await certificateService.GetActiveModules();
        LicenseModules availableServicePlanFeatures = Settings.Instance.AvailableServicePlanFeatures;

        return (availableLicenses & LicenseModules.Designer) != LicenseModules.None
            && (availableLicenses & LicenseModules.Analyzer) == LicenseModules.None
            && (availableServicePlanFeatures & LicenseModules.Designer) != LicenseModules.None;
    }

    /// <summary>
    /// The mirror of HasDesignerOnlyLicense with the two modules swapped.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<bool> HasAnalyzerOnlyLicense()
    {
        LicenseModules availableLicenses = await certificateService.GetActiveModules();
        LicenseModules availableServicePlanFeatures = Settings.Instance.AvailableServicePlanFeatures;

        return (availableLicenses & LicenseModules.Analyzer) != LicenseModules.None
            && (availableLicenses & LicenseModules.Designer) == LicenseModules.None
            && (availableServicePlanFeatures & LicenseModules.Analyzer) != LicenseModules.None;
    }

    /// <summary>
    /// The active module set decides which certificates the certificate service measures.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<int> GetMinutesToLicenseExpiration()
    {
        LicenseModules availableModules = await certificateService.GetActiveModules();
        return await certificateService.GetMinutesToLicenseExpiration(availableModules);
    }

    /// <summary>
    /// Differs from GetArchivedServerLogsAsync only in the argument 0 versus 1. On failure it logs
    /// and returns an empty list, which callers cannot tell apart from having no logs.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<ICollection<string>> GetServerLogsAsync()
    {
        try
        {
            return await apiService.GetLogNamesAsync(0);
        }
        catch (Exception e)
        {
            logger.Error(e, LogMessages.CALMEZO_LICENSING_CLIENT_039_ERROR_GETTING_LOGS);
            return new List<string>();
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<ICollection<string>> GetArchivedServerLogsAsync()
    {
        try
        {
            return await apiService.GetLogNamesAsync(1);
        }
        catch (Exception e)
        {
            logger.Error(e, LogMessages.CALMEZO_LICENSING_CLIENT_039_ERROR_GETTING_LOGS);
            return new List<string>();
        }
    }

    /// <summary>
    /// On failure returns an empty MemoryStream instead of throwing, so an empty stream can also
    /// mean an error.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public async Task<MemoryStream> GetLogFileAsync(string logfile)
    {
        try
        {
            return await apiService.DownloadLogAsync(logfile);
        }
        catch (Exception e)
        {
            logger.Error(e, LogMessages.CALMEZO_LICENSING_CLIENT_039_ERROR_GETTING_LOGS);
            return new MemoryStream();
        }
    }

    /// <summary>
    /// Keeps only certificates that make Designer or Analyzer available; the Where is deferred and
    /// is evaluated again on each enumeration.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private async Task<IEnumerable<Certificate>> GetCertificatesAsync()
    {
        IEnumerable<Certificate> licenses = await certificateService.GetCertificates();
        licenses = licenses
            .Where(l => l.IsDesignerAvailable() || l.IsAnalyzerAvailable());

        return licenses;
    }

    /// <summary>
    /// A certificate counts as expiring when its NotAfter comes before now plus the configured
    /// minutes. Example: with 60 minutes, a certificate ending in 30 minutes returns true.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private bool IsCertificateExpiring(Certificate license)
    {
        DateTime expiration = license.GetX509Certificate2().NotAfter;
        DateTime now = DateTime.Now.AddMinutes(Settings.Instance.MinutesToLicenseExpiration);

        return expiration < now;
    }

    /// <summary>
    /// Only expiring certificates cause a server request. The reply is stored but not passed to
    /// UpdateLicenses or UpdateActivations as in RenewLicensesAsync, and exceptions propagate to
    /// RefreshLicensesAsync.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    private async Task CheckCertificateAsync(Certificate license)
    {
        if (IsCertificateExpiring(license))
        {
            // Perform an Update

            LicensingRequest? licensingRequest = new LicensingRequest { Password = Settings.Instance.CurrentToken, SystemId = Settings.Instance.CertificateThumbprint!, Email = Settings.Instance.ProductCodeEmail!, Mode = Mode.UpdateFromClient, Nonce = Settings.Instance.CurrentNonce };
            // The update request uses mode UpdateFromClient and sends the current token, e-mail,
            // thumbprint and nonce from Settings.
            IEnumerable<Certificate> certificates = await apiService.CreateLicenseAsync(licensingRequest!);
            var certs = certificates.ToList();

            // An empty reply leaves local storage untouched.
            if (!certificates.Any())
            {
                return;
            }

            await certificateService.StoreCertificatesAsync(certs);
        }
    }
    #endregion Public Methods
}
}
