/*
 * Handles stored licences, unregistering this machine and installing server certificates for the
 * licensing service. Stored licences are loaded and each is checked in turn. Unregistering
 * contacts the server only when the machine is registered and the server reports itself online.
 * After that it deletes the local licences and checks registration again to log the result.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using calmeZo.Licensing.Client.Services.Interfaces;
using calmeZo.Licensing.Api.Models;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Services;

namespace calmeZo.Licensing.Client.Services
{
    public partial class LicensingService : ILicensingService, IDisposable
    {
        private async Task LoadStoredLicensesAsync()
        {
            // ToList reads all stored licences before the loop starts. Each one is then checked
            // and awaited in order, never in parallel.
            var certificates = (await certificateService.GetStoredLicensesAsync()).ToList();
            foreach (var certificate in certificates)
            {
                await CheckCertificateAsync(certificate);
            }
        }

        /// <summary>
        /// Unregisters this machine from the server when it is registered and the server is up;
        /// the licences stored here are deleted in every case.
        /// </summary>
        public async Task UnregisterClientAsync()
        {
            var status = await CheckRegistrationAsync();
            // When the machine is not registered, or the server is not online, the server call is
            // skipped. The local licences are still deleted, so the server may keep a registration
            // that this machine no longer holds.
            if (status == RegistrationStatus.Registered)
            {
                var webServerStatus = await CheckWebServerStatusAsync();
                if (webServerStatus == WebServerStatus.Online)
                {
                    await apiService.UnRegisterAsync();
                }
            }

            await certificateService.DeleteAllAsync();
            // Checking again after the delete shows whether removing the licences cleared the
            // registration. A status still Registered is logged as an error.
            status = await CheckRegistrationAsync();

            if (status == RegistrationStatus.Registered)
            {
                logger.Error($"*** License Error :{status.ToString()} ***");
            }
            else
            {
                logger.Information($"Certificate status is {status.ToString()}");
            }
        }

        /// <summary>
        /// Installs the server's signing and activation certificates that are not yet installed;
        /// true when both are installed afterwards.
        /// </summary>
        public bool InstallServerCertificatesAsync(HealthCheck host)
        {
            // The signing certificate is handled first. If it fails to install, the method returns
            // false without trying the activation certificate.
            foreach (var text in new[] { host.SigningCertificate, host.ActivationCertificate })
            {
                var certificate = X509CertificateService.CertificateFromString(text);
                // The thumbprint lookup leaves a certificate that is already installed untouched,
                // and such a certificate still counts toward a true result.
                if (X509CertificateService.GetCertificateFromStoreByThumbprint(certificate.Thumbprint) == null)
                {
                    logger.Information("Installing the server certificate {Thumbprint}.", certificate.Thumbprint);
                    X509CertificateService.InstallCertificate(certificate);
                    // Installing is checked against the store rather than assumed, so a silent
                    // install failure yields false.
                    if (!X509CertificateService.IsCertificateInstalled(certificate))
                    {
                        return false;
                    }
                }
            }
            return true;
        }
    }
}
