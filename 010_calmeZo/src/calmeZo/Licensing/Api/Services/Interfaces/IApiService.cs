/*
 * Declares the asynchronous contract a licensing client uses against a server, covering health
 * checks, logs, server activation, license import and management, client machines, registration,
 * checkout and check-in, and deletion requests. Every operation returns a Task, so callers await
 * each call, while the settable Authenticator is the one member that is not asynchronous.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading.Tasks;
using calmeZo.Licensing.Api.Models;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Models.Schema;
using RestSharp.Authenticators;

namespace calmeZo.Licensing.Api.Services.Interfaces;

public interface IApiService
{
    /// <summary>
    /// Has a setter, so the RestSharp authenticator can be replaced on an existing instance after
    /// construction.
    /// </summary>
    IAuthenticator Authenticator { get; set; }

    /// <summary>
    /// All three parameters are optional, so a call with no arguments passes 0, an empty string and
    /// 0.
    /// </summary>
    Task<HealthCheck> CheckServerHealthAsync(int timeout = 0, string url = "", int port = 0);

    Task<ICollection<string>> GetLogsAsync();

    Task<ICollection<string>> GetArchivedLogsAsync();

    Task<MemoryStream> GetLogFileAsync(string logfile);

    Task<string> CreateActivationRequestAsync(CertificateInformation certificateInformation);

    Task<ActivateServerResult> ActivateServerAsync(List<Certificate> certificateBundle);

    Task<string> DeactivateServerAsync();

    Task<LicenseImportResult> ImportLicenseAsync(List<Certificate> licenseBundle);

    Task<IEnumerable<Certificate>> RetrieveAllLicensesAsync();

    Task FlipEnableOnLicenseAsync(Guid licenseId);

    Task DeleteLicenseAsync(Guid licenseId);

    Task<List<Machine>> RetrieveAllClientsAsync();

    Task FlipBanClientAsync(string fingerprint);

    Task UpdateCheckoutTimeAsync(string fingerprint, CheckoutTime checkoutTime);

    Task DeleteClientAsync(string fingerprint);

    Task<RegistrationStatus> CheckRegistrationAsync();

    Task<RegistrationResponseDto> RegisterAsync();

    Task<bool> UnRegisterAsync();

    Task<LicenseResponseDto> RetrieveAvailableLicensesAsync();

    Task<Certificate> CheckoutLicenseAsync(Certificate license, int checkoutMinutes);

    /// <summary>
    /// The flag is optional and defaults to false, so two-argument calls pass false.
    /// </summary>
    Task<List<Certificate>> CheckoutLicensesAsync(LicenseModules licenseModules,
                                                  int            checkoutMinutes,
                                                  bool           excludeMixedLicenses = false);

    Task CheckInLicenseAsync(Certificate license);

    Task<ClientLicenseDeletion> GenerateDeletionRequest(Guid licenseId);

    Task<bool> ValidateDeletionApproval(string approval);
}
