using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Models.Schema;

namespace calmeZo.Licensing.Client.Services.Interfaces
{
    /// <summary>
    /// The local store of certificates as the licensing client uses it (the interface was not
    /// among the sources; its members are those its callers use).
    /// </summary>
    public interface ICertificateService : IDisposable
    {
        Task<Certificate> CurrentActivationAsync();

        Task<bool> ProcessCertificatesAsync(IEnumerable<Certificate> certificates);

        Task<IEnumerable<Certificate>> GetStoredLicensesAsync();

        Task InsertAsync(Certificate certificate);

        Task DeleteAsync(Guid certificateId);

        Task DeleteAllAsync();

        Task DeleteAllByCertificateTypeAsync(CertificateType certificateType);
    }
}
