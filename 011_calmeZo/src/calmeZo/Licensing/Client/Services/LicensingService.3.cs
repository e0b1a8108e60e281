using calmeZo.Licensing.Api.Models;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Models.Extensions;
using System;
using System.Linq;
using System.Threading.Tasks;

namespace calmeZo.Licensing.Client.Services
{
    /// <summary>
    /// Provides licensing services for activation, checkout, and certificate management.
    /// </summary>
    public partial class LicensingService : Interfaces.ILicensingService, IDisposable
    {
        #region Methods

        /// <summary>
        /// Checks the health of the specified server asynchronously.
        /// </summary>
        /// <param name="serverName">The name of the server to check.</param>
        /// <param name="port">The port to check.</param>
        /// <returns>A task containing the <see cref="HealthCheck"/> result or <c>null</c> if the server is not activated.</returns>
        public async Task<HealthCheck> CheckServerHealthAsync(string serverName, int port)
        {
            // The first argument 5000 is passed to the API service as given.
            var healthCheck = await apiService.CheckServerHealthAsync(5000, serverName, port);
            // A reply that is null or not activated is treated the same and yields null to the
            // caller.
            if (healthCheck is not null && healthCheck.Status == ActivationStatus.Activated)
            {
                logger.Information(Constants.Server + serverName + Constants.WillBeChecked);
                return healthCheck;
            }
            else
            {
                logger.Information(string.Format(Constants.ServerDoesNotHaveDesignerOrAnalyzerLicenses, serverName, port));
            }
            return null;
        }

        /// <summary>
        /// Checks out the requested license modules (analyzer, then designer when the designer is not available).
        /// </summary>
        /// <param name="licenseModules">The license modules to check out.</param>
        /// <returns>A task that represents the asynchronous check-out operation.</returns>
        public async Task CheckOutAsync(LicenseModules licenseModules)
        {
            if (licenseModules.HasAnalyzer())
            {
                await CheckOutAnalyzerAsync();
            }
            if (licenseModules.HasDesigner())
            {
                // A designer request is made only when IsDesignerAvailable reports false; an
                // analyzer checkout above may already have supplied a combined license.
                var designerAvailable = await HasAnalyzerOrDesignerOnlyLicenseAsync();
                if (!designerAvailable)
                {
                    await CheckOutDesignerAsync();
                }
            }
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Requests an analyzer license when none is stored and checks in the designer-only licenses
        /// that a designer/analyzer license makes redundant.
        /// </summary>
        /// <returns>A task that represents the asynchronous check-out operation.</returns>
        private async Task CheckOutAnalyzerAsync()
        {
            // The list is materialised so the three license filters below enumerate the same
            // snapshot instead of re-reading storage.
            var certificates = (await certificateService.GetStoredLicensesAsync()).ToList();
            // Either kind of stored analyzer license ends the request; the logged constant is used
            // as it stands.
            if (certificates.DesignerAnalyzerLicenses().Any() || certificates.AnalyzerOnlyLicenses().Any())
            {
                logger.Information(Constants.AnalyzerLicenseNotPresent);
                return;
            }
            var licenseModules = new LicenseModules
            {
                DesignerModule = DesignerModule.None,
                AnalyzerModule = AnalyzerModule.AnalyzerModule
            };
            // Asking for designer and analyzer together only when no designer-only license exists;
            // otherwise only the analyzer is requested.
            if (!certificates.DesignerOnlyLicenses().Any())
            {
                licenseModules.DesignerModule = DesignerModule.DesignerModule;
            }
            await CheckoutLicensesAsync(licenseModules, false);

            // Storage is read again because the request may have added a combined license; the
            // earlier list is stale.
            certificates = (await certificateService.GetStoredLicensesAsync()).ToList();
            // Designer-only licenses are checked in only once a combined license is confirmed
            // stored, so the designer module is never left without a license.
            if (certificates.DesignerAnalyzerLicenses().Any() && certificates.DesignerOnlyLicenses().Any())
            {
                foreach (var designerLicense in certificates.DesignerOnlyLicenses())
                {
                    await CheckInCertificateAsync(designerLicense);
                }
            }
        }

        /// <summary>
        /// Requests a designer license when no designer-only license is stored.
        /// </summary>
        /// <returns>A task that represents the asynchronous check-out operation.</returns>
        private async Task CheckOutDesignerAsync()
        {
            var certificates = (await certificateService.GetStoredLicensesAsync()).ToList();
            // Any stored designer-only license ends the request without contacting the server.
            if (certificates.DesignerOnlyLicenses().Any())
            {
                logger.Information(Constants.DesignerLicenseNotPresent);
                return;
            }
            var licenseModules = new LicenseModules
            {
                DesignerModule = DesignerModule.DesignerModule,
                AnalyzerModule = AnalyzerModule.None
            };
            // The second argument tells the request whether a combined designer/analyzer license
            // is already stored.
            await CheckoutLicensesAsync(licenseModules, certificates.DesignerAnalyzerLicenses().Any());
        }

        #endregion
    }
}
