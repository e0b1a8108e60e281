using System;
using System.Collections.Generic;
using System.IO;
using System.Threading.Tasks;
using calmeZo.Licensing.Api.Models;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;

namespace calmeZo.Licensing.Client.Services.Interfaces
{
    /// <summary>
    /// The licensing client as the program uses it (the interface was not among the sources; its
    /// members are the jobs the program asks of it: server health and status, registration,
    /// checkout and the modules available).
    /// </summary>
    public interface ILicensingService : IDisposable
    {
        Task<HealthCheck> CheckServerHealthAsync(string serverName, int port);

        Task<HealthCheck> GetHealthCheckAsync();

        Task<WebServerStatus> CheckWebServerStatusAsync();

        Task<RegistrationStatus> CheckRegistrationAsync();

        Task CheckOutAsync(LicenseModules licenseModules);

        Task<bool> IsAnalyzerAvailableAsync();

        Task<bool> HasAnalyzerOrDesignerOnlyLicenseAsync();

        Task<bool> HasAnalyzerOnlyLicenseAsync();

        Task<bool> HasDesignerAnalyzerLicenseAsync();

        Task<bool> HasDesignerOnlyLicenseAsync();

        Task UpdateLicenseInformationAsync();

        Task UnregisterClientAsync();

        bool InstallServerCertificatesAsync(HealthCheck host);

        Task ProcessCertificatesAsync();

        Task<int> RenewLicensesAsync(int days);

        Task CheckInDesignerAsync();

        Task CheckInAnalyzerAsync();

        Task<ICollection<string>> GetLogsAsync();

        Task<MemoryStream> GetLogFileAsync(string logfile);
    }
}
