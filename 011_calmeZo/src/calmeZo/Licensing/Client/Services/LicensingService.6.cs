/*
 * Answers licensing questions for the client: one method asks the licensing server for its health,
 * and the others check the licenses held by the certificate service. The health check gives null
 * when no licensing URL is set, when the server gives no response, or when its status is anything
 * but activated. Each license check reads the stored licenses anew, filters them by edition and
 * reports whether any match.
 */
#define TRACE
#pragma warning disable 1591

namespace calmeZo.Licensing.Client.Services
{
    using System;
    using System.Diagnostics;
    using System.Linq;
    using System.Threading.Tasks;
    using System.Timers;
    using calmeZo.Licensing.Api.Models;
    using calmeZo.Licensing.Client.Data;
    using calmeZo.Licensing.Client.Services.Interfaces;
    using calmeZo.Licensing.Common.Base;
    using calmeZo.Licensing.Common.Extensions;
    using calmeZo.Licensing.Common.Helpers;
    using calmeZo.Licensing.Models.Extensions;
    using Serilog;

    public partial class LicensingService : ILicensingService, IDisposable
    {
        #region Public Methods

        public async Task<HealthCheck> GetHealthCheckAsync()
        {
            logger.Information($"{GetType().Name} - {nameof(GetHealthCheckAsync)}");

            // With no licensing URL there is no server to ask, so null is returned without a call,
            // the same result as an unhealthy server.
            if (string.IsNullOrEmpty(Settings.Instance.LicensingUrl))
                return null;

            var result = await apiService.CheckServerHealthAsync(5000, "", 0);
            logger.Debug(nameof(GetHealthCheckAsync), LogType.ServiceClient, result);
            if (result == null) return null;

            // Only an Activated status passes; any other status also ends as null.
            if (result.Status == ActivationStatus.Activated) return result;

            return null;
        }

        public async Task<bool> HasAnalyzerOnlyLicenseAsync()
        {
            // The stored licenses are read on each call; none of these methods keep them.
            var licenseResponse = await certificateService.GetStoredLicensesAsync();

            var isAnalyzerOnly = licenseResponse.AnalyzerOnlyLicenses().Any();

            return isAnalyzerOnly;
        }

        public async Task<bool> HasDesignerAnalyzerLicenseAsync()
        {
            var licenseResponse = await certificateService.GetStoredLicensesAsync();

            var isDesignerAnalyzer = licenseResponse.DesignerAnalyzerLicenses().Any();

            return isDesignerAnalyzer;
        }

        public async Task<bool> HasDesignerOnlyLicenseAsync()
        {
            var licenseResponse = await certificateService.GetStoredLicensesAsync();
            var isDesignerOnly = licenseResponse.DesignerOnlyLicenses().Any();

            return isDesignerOnly;
        }

        public async Task<bool> IsAnalyzerAvailableAsync()
        {
            // The licenses are put into a list because they may be filtered twice, so the source
            // is not enumerated again.
            var licenseResponse = (await certificateService.GetStoredLicensesAsync()).ToList();

            // Designer-analyzer licenses are checked first; if any exist, the analyzer-only filter
            // is skipped.
            var isAnalyzerDesigner = licenseResponse.DesignerAnalyzerLicenses().Any();
            if (isAnalyzerDesigner) return true;

            var isAnalyzerOnly = licenseResponse.AnalyzerOnlyLicenses().Any();

            return isAnalyzerOnly;
        }

        public async Task<bool> HasAnalyzerOrDesignerOnlyLicenseAsync()
        {
            var licenseResponse = (await certificateService.GetStoredLicensesAsync()).ToList();

            // Same order as above: designer-analyzer first, then designer-only.
            var isAnalyzerDesigner = licenseResponse.DesignerAnalyzerLicenses().Any();
            if (isAnalyzerDesigner) return true;

            var isDesignerOnly = licenseResponse.DesignerOnlyLicenses().Any();

            return isDesignerOnly;
        }
        #endregion
    }
}
