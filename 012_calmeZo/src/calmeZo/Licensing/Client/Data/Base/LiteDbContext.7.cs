using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Common.Extensions;
using LiteDB;
using calmeZo.Licensing.Models.Schema;
using System.Threading.Tasks;
using System.Collections.Generic;
using System.Linq;
using System;

namespace calmeZo.Licensing.Client.Data.Base
{
    /// <summary>
    /// Implementaiton of the <see cref="IBaseDbContext"/> using LiteDb.
    /// </summary>
    /// <remarks>
    /// <para>
    /// LiteDB interactions use synchronous-void methods, however this DAL implements <see cref="IBaseDbContext"/>, and therefore
    /// the licensing usage comes in the form of async Task calls. To support this, we wrap all the void methods in an await Task.Run call.
    /// </para>
    /// <para>
    /// For example:
    /// </para>
    /// <para><code>await Task.Run(() => Licenses.Insert(license));</code></para>
    /// </remarks>
    public partial class LiteDbContext : ILicenseDbContext, IBaseDbContext, IDisposable
    {
        /// <summary>
        /// Awaiting Task.Run moves the synchronous query off the caller's thread; the result is
        /// returned only after the lock is released.
        /// </summary>
        public async Task<List<Certificate>> FindByAncestorCertificateId(Guid ancestorCertificateId)
        {
            // LiteDB though is completely synchronous, implementing async methods to facilitate check in process
            return await Task.Run(() =>
            {
                // The lock keeps these lookups one at a time; without it, concurrent Task.Run
                // workers could read the LiteDB collections at once.
                lock (syncRoot)
                {
                    // Returns an empty list, never null, when no certificate has this ancestor.
                    return certificates.Query().Where(c => c.Ancestor == ancestorCertificateId).ToList();
                }
            });
        }

        public async Task<List<Certificate>> FindBySigningCertificateId(Guid signingCertificateId)
        {
            // LiteDB though is completely synchronous, implementing async methods to facilitate check in process
            return await Task.Run(() =>
            {
                lock (syncRoot)
                {
                    // Returns an empty list when nothing was signed by this certificate.
                    return certificates.Query().Where(c => c.SigningCertificate == signingCertificateId).ToList();
                }
            });
        }

        public async Task<List<Certificate>> FindByType(CertificateType certificateType)
        {
            // LiteDB though is completely synchronous, implementing async methods to facilitate check in process
            return await Task.Run(() =>
            {
                lock (syncRoot)
                {
                    // Both sides are compared as int, so the match depends only on the enum's
                    // numeric value, not its name.
                    return certificates.Query().Where(c => (int)c.Type == (int)certificateType).ToList();
                }
            });
        }

        public async Task<Certificate> FindCertificateById(Guid certificateId)
        {
            // LiteDB though is completely synchronous, implementing async methods to facilitate check in process
            return await Task.Run(() =>
            {
                lock (syncRoot)
                {
                    // Yields null when no certificate has this id; if several share it, only the
                    // first match is returned.
                    return certificates.Query().Where(c => c.CertificateId == certificateId).FirstOrDefault();
                }
            });
        }

        public async Task<Machine> FindMachineByFingerprint(string fingerprint)
        {
            // LiteDB though is completely synchronous, implementing async methods to facilitate check in process
            return await Task.Run(() =>
            {
                lock (syncRoot)
                {
                    // Yields null when no machine matches; the match is exact, so a fingerprint
                    // differing only in case is not found.
                    return machines.Query().Where(m => m.Fingerprint == fingerprint).FirstOrDefault();
                }
            });
        }
    }
}
