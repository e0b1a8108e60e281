/*
 * Gives access to server health and logs by forwarding to the api service, reports the minutes
 * left before the soonest stored license expires, and fetches the licenses the server offers.
 * RetrieveLicensesAsync checks registration first, then web server status, and only calls the
 * server when it is online. A successful fetch updates the shared Settings singleton's maximum
 * checkout time.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading.Tasks;
using calmeZo.Licensing.Api.Models;
using calmeZo.Licensing.Client.Services.Interfaces;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Models.Extensions;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Utilities.Extensions;
using Serilog;

namespace calmeZo.Licensing.Client.Services;

public partial class LicensingService : ILicensingService, IDisposable
{
    #region 

    public async Task<HealthCheck> GetServerHealthAsync()
        => await GetHealthCheckAsync();

    public async Task<ICollection<string>> GetArchivedLogsAsync()
    {
        return await apiService.GetArchivedLogsAsync();
    }

    public async Task<MemoryStream> GetLogFileAsync(string logfile)
    {
        return await apiService.GetLogFileAsync(logfile);
    }

    public async Task<ICollection<string>> GetLogsAsync()
    {
        return await apiService.GetLogsAsync();
    }

    public async Task<int> GetLicenseExpirationMinutesAsync()
    {
        // The int.MaxValue sentinel marks that no certificate was seen. Certificates expiring in
        // 90 and 30 minutes give 30, and an already expired one gives a negative value.
        int minutes = int.MaxValue;
        IEnumerable<Certificate> certificates = await certificateService.GetStoredLicensesAsync();

        foreach (var certificate in certificates)
        {
            var expiresIn = certificate.GetX509Certificate2().NotAfter - DateTime.Now;
            // The cast truncates toward zero, so 29.9 minutes becomes 29.
            minutes = Math.Min((int)expiresIn.TotalMinutes, minutes);
        }

        // With no stored certificates the sentinel is still in place, so 0 is returned.
        if (minutes == int.MaxValue)
        {
            minutes = 0;
        }

        return minutes;
    }
    #endregion

    #region 

    private async Task<IEnumerable<Certificate>> RetrieveLicensesAsync()
    {
        RegistrationStatus registrationStatus = await CheckRegistrationAsync();
        if (registrationStatus == RegistrationStatus.Invalid
            || registrationStatus == RegistrationStatus.NotRegistered)
        {
            logger.Information($"{EnumExtensions.GetDescription(registrationStatus)}. calmeZo.Licensing     .");
            logger.Information("  List .");

            // An unusable registration clears the stored List certificates and returns an empty
            // collection.
            await certificateService.DeleteAllByCertificateTypeAsync(CertificateType.List);
            return new List<Certificate>();
        }

        WebServerStatus webServerStatus = await CheckWebServerStatusAsync();
        List<Certificate> temporarilyCertificates = [];

        if (webServerStatus == WebServerStatus.Online)
        {
            logger.Information("calmeZo.Licensing      ...");
            LicenseResponseDto? response = await apiService.RetrieveAvailableLicensesAsync();
            if (response is not null)
            {
                Settings.Instance.MaximumLicenseCheckoutTime = (int)response.MaxCheckoutTime;
                logger.Information($" {response.Certificates.Count} .");
                temporarilyCertificates.AddRange(response.Certificates);
                // Stored List certificates are deleted only after a non-null response arrives. The
                // new certificates are returned to the caller and are not saved here.
                await certificateService.DeleteAllByCertificateTypeAsync(CertificateType.List);
            }
            else
            {
                logger.Error("Failed to retrieve the available licenses.");
            }
        }

        // When the server is offline or returns no response, the result is empty and the stored
        // List certificates stay in place.
        return temporarilyCertificates;
    }
    #endregion
}
