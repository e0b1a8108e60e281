/*
 * Manages locally stored licensing certificates through a database context, checking incoming
 * certificates against the machine fingerprint exposed by MachineInformationService.
 * ProcessCertificatesAsync runs three stages in a fixed order: creation certificates are validated
 * and installed on a background task, then activation certificates, then license certificates, and
 * a failed chain in an earlier stage stops the later ones. Lookup methods read activation or
 * license certificates back, and stored license certificates past their expiry are deleted as they
 * are read. The service disposes the database context it was given.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Services;
using calmeZo.Licensing.Models.Extensions;
using calmeZo.Licensing.Models.Schema;
using Serilog;

namespace calmeZo.Licensing.Client.Services
{
    public class CertificateService : Interfaces.ICertificateService, IDisposable
    {
        private readonly ILicenseDbContext _db;
        private readonly ILogger _logger;

        public CertificateService(ILicenseDbContext db, ILogger logger)
        {
            _db = db;
            _logger = logger;
        }
        
        /// <summary>
        /// Returns the first stored activation certificate issued for this machine's fingerprint
        /// that is marked available and carries a non-empty private certificate, or null when none
        /// qualifies; if several qualify, whichever the database query returns first wins.
        /// </summary>
        public async Task<Certificate> CurrentActivationAsync()
        {
            var certificates = await _db
                .FindCertificatesByCertificateTypeAsync(CertificateType.Activation);
            
            var currentActivationCertificate = certificates
                .Where(x =>
                {
                    var certificateInformation = x.GetCertificateInformation();
                    
                    return certificateInformation.Fingerprint == MachineInformationService.Fingerprint &&
                           x.Type == CertificateType.Activation;

                })
                .Where(x =>
                {
                    if (!x.Available)
                        return false;

                    return !string.IsNullOrEmpty(x.PrivateCertificate);

                })
                .FirstOrDefault();

            return currentActivationCertificate;
        }
    
        public async Task<bool> ProcessCertificatesAsync(IEnumerable<Certificate> certificates)
        {
            // Materialized once so the three stages below each filter the same list instead of
            // re-enumerating the caller's sequence.
            certificates = certificates.ToList();

            // If any creation certificate fails chain validation the method returns false before
            // activation or license certificates are touched. Because stages run in sequence, a
            // false result from a later stage can leave installs and inserts from earlier stages
            // in place.
            var certificatesBackupsExists = await ProcessInBackgroundAsync(certificates);
            
            _logger.Information($"[{nameof(ProcessCertificatesAsync)}] CertificatesBackupsExists? {certificatesBackupsExists}");

            if (!certificatesBackupsExists)
                return false;

            var restoreCertificatesBackups = await ProcessActivationCertificatesAsync(certificates);

            _logger.Information($"[{nameof(ProcessCertificatesAsync)}] RestoreCertificatesBackups? {restoreCertificatesBackups}");

            if (!restoreCertificatesBackups)
                return false;
            
            var certificatesCreationExists = await AddMatchingCertificatesAsync(certificates);
            
            _logger.Information($"[{nameof(ProcessCertificatesAsync)}] CertificatesCreationExists? {certificatesCreationExists}");

            return certificatesCreationExists;
        }

        /// <summary>
        /// Returns the stored license certificates still within their validity period and deletes
        /// each one whose NotAfter lies before the current local time; the list built here holds
        /// only the certificates that were kept.
        /// </summary>
        public async Task<IEnumerable<Certificate>> GetStoredLicensesAsync()
        {
            var expiredCertificates = new List<Certificate>();

            _logger.Information($"[{nameof(GetStoredLicensesAsync)}] Reading storaged licenses...");

            var certificates = await _db.FindCertificatesByCertificateTypeAsync(CertificateType.License);

            foreach (var certificate in certificates)
            {
                var x509Certificate2 = certificate.GetX509Certificate2();
                
                var today = DateTime.Now;

                // A certificate whose NotAfter equals the current time is kept, since only a
                // strictly earlier NotAfter deletes it.
                if (x509Certificate2.NotAfter < today)
                {
                    await _db.DeleteAsync(certificate);

                    continue;
                }

                _logger.Information($"[{nameof(GetStoredLicensesAsync)}] Certificate {certificate.CertificateId} is valid.");

                expiredCertificates.Add(certificate);
            }

            return expiredCertificates;
        }

        public async Task InsertAsync(Certificate certificate)
        {
            await _db.AddAsync(certificate);
        }

        public async Task DeleteAsync(Guid certificateId)
        {
            await _db.DeleteCertificateAsync(certificateId);
        }

        public async Task DeleteAllAsync()
        {
            // Removes every Certificate row regardless of type, one awaited delete per entry.
            var certificates = await _db.FindAllAsync<Certificate>();

            foreach (var certificate in certificates)
            {
                await _db.DeleteAsync(certificate);
            }
        }

        public async Task DeleteAllByCertificateTypeAsync(CertificateType certificateType)
        {
            var certificates = await _db.FindCertificatesByCertificateTypeAsync(certificateType);

            foreach (var certificate in certificates)
            {
                await _db.DeleteAsync(certificate);
            }
        }
        
        /// <summary>
        /// Stores only license certificates whose fingerprint matches this machine. Ones for other
        /// machines are skipped without affecting the result, while a broken chain sets the result
        /// to false and the loop still processes the rest.
        /// </summary>
        async Task<bool> AddMatchingCertificatesAsync(IEnumerable<Certificate> certificates)
        {
            var result = true;

            certificates = certificates
                .Where(x => x.Type == CertificateType.License)
                .ToList();

            foreach (var certificate in certificates)
            {
                if (!certificate.ValidateCertificateChain())
                {
                    _logger.Information("The certificate chain is invalid.");

                    result = false;

                    continue;
                }

                var certificateInformation = certificate.GetCertificateInformation();
                
                if (certificateInformation.Fingerprint != MachineInformationService.Fingerprint)
                {
                    continue;
                }

                await _db.AddAsync(certificate);
            }

            return result;
        }

        /// <summary>
        /// Activation certificates issued for another fingerprint are installed via
        /// InstallCertificate instead of being skipped, and only those matching this machine are
        /// written to the database. A chain failure marks the result false, but the remaining
        /// certificates are still handled.
        /// </summary>
        async Task<bool> ProcessActivationCertificatesAsync(IEnumerable<Certificate> certificates)
        {
            var result = true;

            certificates = certificates
                .Where(x => x.Type == CertificateType.Activation)
                .ToList();
            
            foreach (var certificate in certificates)
            {
                if (!certificate.ValidateCertificateChain())
                {
                    _logger.Information("The certificate chain is invalid.");

                    result = false;

                    continue;
                }

                var certificateInformation = certificate.GetCertificateInformation();

                if (certificateInformation.Fingerprint != MachineInformationService.Fingerprint)
                {
                    certificate.InstallCertificate();

                    continue;
                }

                await _db.AddAsync(certificate);
            }

            return result;
        }

        /// <summary>
        /// Runs on a thread-pool task and, being static, logs through the global Serilog logger
        /// with this class as context instead of the injected one. Every creation certificate with
        /// a valid chain is installed and none are stored in the database.
        /// </summary>
        static async Task<bool> ProcessInBackgroundAsync(IEnumerable<Certificate> certificates)
        {
            return await Task.Run(() =>
            {
                var logger = Log.Logger.ForContext<CertificateService>();

                var result = true;

                var certificatesCreation = certificates
                    .Where(x => x.Type == CertificateType.Creation)
                    .ToList();

                foreach (var certificateCreation in certificatesCreation)
                {
                    if (!certificateCreation.ValidateCertificateChain())
                    {
                        logger.Information("The certificate chain is invalid.");

                        result = false;

                        continue;
                    }

                    certificateCreation.InstallCertificate();
                }

                return result;
            });
        }

        /// <summary>
        /// Disposes the injected context, so that context must not be used by other code after this
        /// service is disposed.
        /// </summary>
        public void Dispose() => _db?.Dispose();
    }
}
