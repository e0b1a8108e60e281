/*
 * Fetches the stored Machine whose fingerprint matches, running LiteDB's synchronous query on the
 * thread pool so callers can await it.
 */
using LiteDB;
using System;
using calmeZo.Licensing.Models.Schema;
using Serilog;
using System.Linq;
using System.Threading.Tasks;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using System.Security.Cryptography;

namespace calmeZo.Licensing.Client.Data.Base
{
    public partial class LiteDbContext : ILicenseDbContext, IBaseDbContext, IDisposable
    {
        public async Task<Machine> GetClientMachine(string fingerprint, string password)
        {
            var machine = await Task.Run(() =>
                _licenseDb.GetCollection<Machine>(nameof(Machine)).Find(m => m.FingerPrint.Equals(fingerprint)).FirstOrDefault()
            );

            // Null when no fingerprint matches; with duplicates, the first match found is
            // returned.
            return machine;
        }
    }

}
