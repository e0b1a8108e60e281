/*
 * Reconciles the locally stored activation certificate with the licensing server's view, and
 * checks out license certificates from the server into local storage. CheckRegistrationAsync reads
 * the local activation first, then asks CheckWebServerStatusAsync whether the server answers, then
 * compares the server's registration answer and activation certificate with the local license to
 * choose a RegistrationStatus. The checkout methods store each certificate returned by apiService
 * through certificateService, then call LoadStoredLicensesAsync. Each while (true) loop runs at
 * most once and uses break as an early exit.
 */
using Serilog;
using calmeZo.Licensing.Client.Base;
using calmeZo.Licensing.Client.Services.Interfaces;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Common.Services;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Management;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Utilities;
using calmeZo.Licensing.Common;
using calmeZo.Licensing.Api.Models;
using calmeZo.Licensing.Models;
using calmeZo.Licensing.Client.Data;

namespace calmeZo.Licensing.Client.Services
{
    /// <summary>
    /// The Licensing Service
    /// </summary>
    public partial class LicensingService : ILicensingService, IDisposable
    {
        /// <summary>
        /// Check Registration
        /// </summary>
        public async Task<RegistrationStatus> CheckRegistrationAsync()
        {
            logger.Information("Check software license registration...");

            RegistrationStatus status = RegistrationStatus.NotRegistered;

            Certificate licenseCertificate = await certificateService.CurrentActivationAsync();

            // Runs once; each break leaves with the status decided so far, so an offline or
            // unactivated server returns a result based only on local storage.
            while (true)
            {
                if (licenseCertificate is null)
                {
                    logger.Information("No valid software license");
                    status = RegistrationStatus.NotRegistered;
                }
                else
                {
                    logger.Information("Valid software license found.");
                    status = RegistrationStatus.Registered;
                    // The authenticator gets a second read of the current activation, not the
                    // licenseCertificate value already held.
                    restAuthenticator.Authentication = await certificateService.CurrentActivationAsync();
                }

                //Check if Web Service is up and running
                if (await CheckWebServerStatusAsync() != WebServerStatus.Online)
                {
                    break;
                }

                HealthCheck health = await apiService.CheckServerHealthAsync();

                // A null health result or any status other than Activated stops here, keeping the
                // local-only Registered or NotRegistered result.
                if (health is null || health.Status != ActivationStatus.Activated)
                {
                    break;
                }

                logger.Information("dorleTro is up and running. Let's try to validate our software license.");

                RegistrationStatus output = await apiService.CheckRegistrationAsync();
                // The Id of the server's activation certificate is compared below with the local
                // license's SigningCertificate to tell a matching server from a different one.
                X509Certificate2 output2 = X509CertificateService.CertificateFromString(health.ActivationCertificate);


                // Example: local Registered and server NotRegistered with equal Ids deletes local
                // certificates and gives NotRegistered; with different Ids it gives
                // RegistrationMatchesDifferentServer; local NotRegistered and server NotRegistered
                // stays NotRegistered.
                switch (output)
                {
                    case RegistrationStatus.NotRegistered:
                        if (status == RegistrationStatus.Registered)
                        {
                            if (licenseCertificate != null && licenseCertificate.SigningCertificate == output2.GetCertificateInformation().Id)
                            {
                                // Every stored certificate is removed here, not only the
                                // activation.
                                await certificateService.DeleteAllAsync();
                                status = RegistrationStatus.NotRegistered;
                            }
                            else
                            {
                                status = RegistrationStatus.RegistrationMatchesDifferentServer;
                            }
                        }
                        break;

                    case RegistrationStatus.Registered:
                        if (status == RegistrationStatus.NotRegistered)
                        {
                            // The server reports a registration that has no local certificate.
                            status = RegistrationStatus.Invalid;
                        }
                        else if (status == RegistrationStatus.Registered && licenseCertificate != null)
                        {
                            // Equal Ids leave the status as Registered.
                            if (licenseCertificate.SigningCertificate != output2.GetCertificateInformation().Id)
                            {
                                status = RegistrationStatus.RegistrationMatchesDifferentServer;
                            }
                        }
                        break;

                    case RegistrationStatus.RegistrationExpired:
                        status = RegistrationStatus.RegistrationExpired;
                        break;

                    // Any other server answer, such as Invalid or Error, becomes Error.
                    default:
                        status = RegistrationStatus.Error;
                        break;
                }
                break;
            }

            return status;
        }

        /// <summary>
        /// Checkout License
        /// </summary>
        /// <param name="license"></param>
        public async Task CheckoutLicenseAsync(Certificate license)
        {
            while (true)
            {
                // The checkout duration comes from Settings; a null result stores nothing.
                Certificate output = await apiService.CheckoutLicenseAsync(license, Settings.Instance.LicenseCheckoutTime);
                if (output != null)
                {
                    await certificateService.InsertAsync(output);
                }
                // The reload runs whether or not a certificate was inserted.
                await LoadStoredLicensesAsync();
                break;
            }
        }

        /// <summary>
        /// Checkout licenses
        /// </summary>
        /// <param name="licenseModules"></param>
        /// <param name="excludeMixedLicenses"></param>
        public async Task CheckoutLicensesAsync(LicenseModules licenseModules, bool excludeMixedLicenses = false)
        {
            while (true)
            {
                List<Certificate> outputLicenses = await apiService.CheckoutLicensesAsync(licenseModules, Settings.Instance.LicenseCheckoutTime, excludeMixedLicenses);
                // An empty result leaves the stored certificates as they are; only the reload
                // below follows.
                if (!outputLicenses.Any())
                {
                    logger.Information("Couldn't checkout any license packs. Keeping the current, if any?");
                }
                else
                {
                    foreach (var license in outputLicenses)
                    {
                        // Each returned certificate is inserted separately, so a batch may hold
                        // several license packs.
                        await certificateService.InsertAsync(license);
                    }
                }

                // Reloading after the inserts makes the newly stored certificates visible to the
                // rest of the service.
                await LoadStoredLicensesAsync();
                break;
            }
        }

        /// <summary>
        /// Check Web Server Status
        /// </summary>
        public async Task<WebServerStatus> CheckWebServerStatusAsync()
        {
            logger.Information("Checking whether dorleTro is up and running...");

            while (true)
            {
                // Without a configured URL the result is Offline and no server call is made.
                if (string.IsNullOrEmpty(Settings.Instance.LicensingUrl))
                {
                    break;
                }

                // Any non-null health whose status is not NotActivated counts as Online, so a
                // server that answers with Activated is Online, while a null response or
                // NotActivated is Offline.
                HealthCheck health = await apiService.CheckServerHealthAsync(5000);
                logger.Debug("{LogType} Health: {Health}", LogType.Server, health);
                //Server responded, if database is available WebServer Status is Up and Running(not necessarily Activation Status)
                if (health != null && health.Status != ActivationStatus.NotActivated)
                {
                    return WebServerStatus.Online;
                }
                else
                {
                    return WebServerStatus.Offline;
                }
            }

            // Reached only through the empty-URL break above.
            return WebServerStatus.Offline;
        }
    }
}
