/*
 * Reconciles license certificates with this machine by comparing each certificate's hardware
 * fingerprint with the machine's own. Certificates that match are either checked out again when
 * automatic renewal is on and they are expiring, or stored through the certificate service.
 * RenewLicensesAsync and ProcessCertificatesAsync share that per-certificate handling, but only
 * RenewLicensesAsync also counts other machines' certificates that are near expiry.
 * UpdateLicenseInformationAsync registers with the server and, for a new registration, stores the
 * returned bundle and switches the API client to authenticate with the bundle's private-key
 * certificate.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using calmeZo.Licensing.Client.Services.Interfaces;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Services;
using calmeZo.Licensing.Models.Extensions;
using calmeZo.Licensing.Models.Schema;

namespace calmeZo.Licensing.Client.Services
{
    public partial class LicensingService: ILicensingService, IDisposable
    {
        /// <summary>
        /// Checks or stores the licenses of this machine and counts the other licenses that expire within the remaining days.
        /// </summary>
        /// <param name="days">The remaining days before license expiration.</param>
        /// <returns>Count of licenses of other machines that expire within the remaining days.</returns>
        public async Task<int> RenewLicensesAsync(int days)
        {
            var count = 0;

            var certificates = await RetrieveLicensesAsync();
            foreach (var certificate in certificates)
            {
                var certInformation = certificate.GetCertificateInformation();
                // Null fingerprints are compared as empty strings, so a certificate without a
                // fingerprint matches a machine that reports none.
                if ((certInformation.Fingerprint ?? string.Empty) == (MachineInformationService.Fingerprint ?? string.Empty))
                {
                    logger.Information($"Hardware fingerprint matched for license {certificate.CertificateId}");
                    if (Settings.Instance.AutomaticallyRenewLicenses && IsCertificateExpiring(certificate))
                    {
                        await CheckCertificateAsync(certificate);
                    }
                    else
                    {
                        // This branch runs when automatic renewal is off or the certificate is not
                        // expiring, so a matching certificate is always either re-checked or
                        // stored.
                        await certificateService.InsertAsync(certificate);                        
                    }

                    // This machine's certificates are skipped here, so they never add to the
                    // returned count.
                    continue;
                }

                var xCertificate = certificate.GetX509Certificate2();
                // The window is applied by moving the expiry date back by the given number of
                // days. With days = 7 and NotAfter on the 20th, this gives the 13th, so the
                // certificate is counted from the 13th onward, including after it has already
                // expired.
                var notAfter = xCertificate.NotAfter.AddDays(-days);
                // Only calendar dates are compared, so the time of day of NotAfter does not affect
                // the result.
                if (notAfter.Date <= DateTime.Today.Date)
                {
                    count++;
                }                
            }

            return count;
        }

        /// <summary>
        /// Stores the licenses of this machine and checks the ones that are about to expire.
        /// </summary>
        public async Task ProcessCertificatesAsync()
        {
            var certificates = await RetrieveLicensesAsync();
            foreach (var certificate in certificates)
            {
                var certInformation = certificate.GetCertificateInformation();
                if ((certInformation.Fingerprint ?? string.Empty) != (MachineInformationService.Fingerprint ?? string.Empty))
                {
                    logger.Information($"Hardware fingerprint doesn't match for license {certificate.CertificateId}");
                    continue;
                }

                logger.Information($"Hardware fingerprint matched for license {certificate.CertificateId}");
                if (Settings.Instance.AutomaticallyRenewLicenses && IsCertificateExpiring(certificate))
                {
                    await CheckCertificateAsync(certificate);
                }
                else
                {
                    await certificateService.InsertAsync(certificate);
                }
            }
        }

        /// <summary>
        /// Registers the machine if it doesn't exist, otherwise updates license information.
        /// </summary>
        public async Task UpdateLicenseInformationAsync()
        {
            var response = await apiService.RegisterAsync(); // Register the hardware/software or update the license information.
            // A missing response or a fingerprint for another machine stops the method before any
            // status handling, so nothing is stored.
            if (response == null ||
                (response.Fingerprint ?? string.Empty) != (MachineInformationService.Fingerprint ?? string.Empty))
            {
                logger.Error("The fingerprint sent from Server doesn't match with current machine's fingerprint.");
                return;
            }

            switch (response.Status)
            {
                case RegistrationStatus.New:
                    logger.Information("Registration completed successfully, storing new certificates.");

                    if (response.CertificateBundle == null)
                    {
                        logger.Error($"The registration response doesn't contain any certificate bundle.");
                        return;
                    }

                    // The authenticator is only replaced when the bundle was stored successfully;
                    // otherwise the API client keeps its previous authentication.
                    if (await certificateService.ProcessCertificatesAsync(response.CertificateBundle))
                    {
                        // Only the first certificate in the bundle that carries a private key is
                        // used for signing requests.
                        var signatureKey = response.CertificateBundle.FirstOrDefault(item => item.HasPrivateKey());

                        restAuthenticator.Authentication = signatureKey;
                        // The authentication key is set on the authenticator before it is
                        // attached, so subsequent API calls sign with the new key.
                        apiService.Authenticator = restAuthenticator;
                        logger.Information("Certificate information has been stored or updated.");
                    }
                    else
                    {
                        logger.Error("Certificate information could not be stored.");
                    }
                    break;

                case RegistrationStatus.Updated:
                    logger.Information("License has been updated.");
                    break;

                default:
                    logger.Error($"Unknown status is returned for the machine fingerprint.");
                    break;
            }
        }

        /// <summary>
        /// Removes the stored copy of an expiring license and checks it out again, and does nothing
        /// when the license is not expiring.
        /// </summary>
        private async Task CheckCertificateAsync(Certificate license)
        {
            if (IsCertificateExpiring(license))
            {
                logger.Information($"The license expires within {Settings.Instance.MinutesToLicenseExpiration} minutes and is validated again.");
                // The stored certificate is deleted before checkout, so the checkout does not run
                // while the old copy is still stored.
                await certificateService.DeleteAsync(license.CertificateId);
                await CheckoutLicenseAsync(license);
            }
        }
    }  
}
