/*
 * Reads records from the LiteDB database held in DB, wrapping each synchronous LiteDB query in
 * Task.Run so it runs on a thread-pool thread and callers await the result. The generic lookups
 * use the collection LiteDB names after the type, while the certificate lookups use the collection
 * named by Collection.Certificate. Certificates are filtered by id or type, and most certificate
 * lists leave out records flagged as history.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using LiteDB;
using Serilog;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Client.Common;
using calmeZo.Licensing.Client.Common.Interfaces;
using calmeZo.Licensing.Client.Common.Loggers;
using calmeZo.Licensing.Client.Common.Services;
using calmeZo.Licensing.Client.Common.ServicesInternal;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Licensing.Models.Schema.Base;
using calmeZo.Licensing.Tooling;


namespace calmeZo.Licensing.Client.Data.Base
{
    public partial class LiteDbContext : ILicenseDbContext, IBaseDbContext, IDisposable
    {
        #region Generic

        public async Task<ICollection<T>> GetAll<T>()
        {
            // LoadAll<T> is passed as a method group to Task.Run, and the resulting List<T> is
            // returned as an ICollection.
            var result = await Task.Run<List<T>>(LoadAll<T>);
            return result;
        }

        public async Task<T> FindById<T>(int id)
        {
            return await Task.Run(() =>
            {
                var col = DB.GetCollection<T>();
                // LiteDB returns default(T) (null for reference types) when no document has this
                // id.
                return col.FindById(id);
            });
        }

        public async Task<T> FindByName<T>(string name)
        {
            return await Task.Run(() =>
            {
                var col = DB.GetCollection<T>();
                // The field is matched by the literal name "Name", so only the first matching
                // document comes back, and default(T) comes back when none match.
                return col.FindOne(Query.EQ("Name", name));
            });
        }
        #endregion

        #region Certificate

        public async Task<Certificate> GetCertificate(Guid certificateId)
        {
            return await Task.Run(() =>
            {
                Certificate result;

                var col = DB.GetCollection<Certificate>(Collection.Certificate);
                // This lookup does not check IsHistory, so it may return a history entry rather
                // than the current one, or null if none match.
                result = col.FindOne(l => l.CertificateId == certificateId);

                return result;
            });
        }

        public async Task<ICollection<Certificate>> ListCertificate(Guid certificateId)
        {
            var result = await Task.Run(() =>
            {
                var col = DB.GetCollection<Certificate>(Collection.Certificate);
                // Only current records are kept, because entries with IsHistory set to true are
                // dropped.
                return col.Query().Where(r => r.CertificateId == certificateId)
                    .Where(r => r.IsHistory == false).ToList();
            });
            return result;
        }

        public async Task<ICollection<Certificate>> ListCertificate(CertificateType certificateType)
        {
            var result = await Task.Run(() =>
            {
                var col = DB.GetCollection<Certificate>(Collection.Certificate);
                return col.Query().Where(r => r.Type == certificateType)
                    .Where(r => r.IsHistory == false).ToList();
            });
            return result;
        }

        public async Task<ICollection<Certificate>> ListCertificateAll(Guid certificateId)
        {
            var result = await Task.Run(() =>
            {
                var col = DB.GetCollection<Certificate>(Collection.Certificate);
                // No IsHistory filter is applied here, so current and history entries for the id
                // are both returned.
                return col.Query().Where(r => r.CertificateId == certificateId)
                    .ToList();
            });
            return result;
        }
        #endregion
    }
}
