/*
 * Returns stored licenses to the licensing server, choosing certificates by kind through filter
 * extensions and sending each through the API service only while the web server is online.
 */
using calmeZo.Licensing.Client.Services.Interfaces;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Models.Extensions;
using calmeZo.Licensing.Models.Schema;
using System;
using System.ComponentModel;
using System.Linq;
using System.Threading.Tasks;

namespace calmeZo.Licensing.Client.Services;

public partial class LicensingService : ILicensingService, IDisposable
{
    private readonly ICertificateService certificateService;

    /// <summary>
    /// Runs once before first use; LicenseManager.Validate throws a LicenseException when no valid
    /// license can be granted, which makes the type unusable.
    /// </summary>
    static LicensingService()
    {
        LicenseManager.Validate(typeof(LicensingService));
    }

    public async Task CheckInAnalyzerAsync()
    {
        // Materialized once so each filter below enumerates the same snapshot.
        var certificates = (await certificateService.GetStoredLicensesAsync()).ToList();
        if (!await IsAnalyzerAvailableAsync())
        {
            return;
        }

        // With a combined license nothing is checked in; the designer license is checked out
        // instead.
        if (await HasDesignerAnalyzerLicenseAsync())
        {
            logger.Information("Designer and analyzer license present, checking out designer license.");
            await CheckOutDesignerAsync();
            return;
        }

        foreach (var certificate in certificates.AnalyzerOnlyLicenses())
        {
            await CheckInCertificateAsync(certificate);
        }
    }

    public async Task CheckInDesignerAsync()
    {
        var certificates = (await certificateService.GetStoredLicensesAsync()).ToList();
        // Proceeds when either designer kind exists, and then also checks in analyzer-only
        // licenses.
        if (!certificates.DesignerAnalyzerLicenses().Any() && !certificates.DesignerOnlyLicenses().Any())
        {
            return;
        }

        foreach (var certificate in certificates.DesignerAnalyzerLicenses())
        {
            await CheckInCertificateAsync(certificate);
        }

        foreach (var certificate in certificates.DesignerOnlyLicenses())
        {
            await CheckInCertificateAsync(certificate);
        }

        foreach (var certificate in certificates.AnalyzerOnlyLicenses())
        {
            await CheckInCertificateAsync(certificate);
        }
    }

    private async Task CheckInCertificateAsync(Certificate license)
    {
        var status = await CheckWebServerStatusAsync();
        if (status == WebServerStatus.Online)
        {
            logger.Information(string.Format("Checking in license {0}.", license.CertificateId));
            await apiService.CheckInLicenseAsync(license);
        }

        // Runs even when the server is offline, so the stored licenses are reloaded after every
        // attempt.
        await LoadStoredLicensesAsync();
    }

    /// <summary>
    /// Null-conditional, so disposal tolerates an unset certificate service.
    /// </summary>
    public void Dispose() => certificateService?.Dispose();
}
