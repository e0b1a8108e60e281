/*
 * Provides awaitable delete and read-all operations over a LiteDB database for the licensing
 * entities, all using the shared _db handle. Each method wraps the synchronous LiteDB call in
 * Task.Run and awaits it. Before deleting, a method ensures unique indexes on that entity's
 * identifying fields, then removes the document by its Id. Certificates are instead removed by
 * matching their Guid field.
 */
using LiteDB;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Models.Entity;

namespace calmeZo.Licensing.Client.Data.Base
{
    public partial class LiteDbContext : ILicenseDbContext
    {
        #region Public Method

        /// <summary>
        /// 刪除mine資料
        /// </summary>
        public async Task Delete(Mine entity)
        {
            // Task.Run moves the blocking LiteDB work onto a thread-pool thread, so the caller's
            // thread is not held during disk access.
            await Task.Run(() =>
            {
                var collection = _db.GetCollection<Mine>();
                // EnsureIndex builds the unique index only when it does not exist yet, so later
                // calls on the same collection cost little.
                collection.EnsureIndex(x => x.Title, true);
                collection.EnsureIndex(x => x.TaxpayerIdentificationNumber, true);
                // The boolean result of Delete is discarded, so deleting an entity whose Id is not
                // stored completes without error.
                collection.Delete(entity.Id);
            });
        }

        /// <summary>
        /// 刪除office資料
        /// </summary>
        public async Task Delete(Office entity)
        {
            await Task.Run(() =>
            {
                var collection = _db.GetCollection<Office>();
                collection.EnsureIndex(x => x.Title, true);
                collection.EnsureIndex(x => x.TaxpayerIdentificationNumber, true);
                collection.Delete(entity.Id);
            });
        }

        /// <summary>
        /// 刪除province資料
        /// </summary>
        public async Task Delete(Province entity)
        {
            await Task.Run(() =>
            {
                var collection = _db.GetCollection<Province>();
                collection.EnsureIndex(x => x.Title, true);
                collection.Delete(entity.Id);
            });
        }

        /// <summary>
        /// 刪除Region資料
        /// </summary>
        public async Task Delete(Region entity)
        {
            await Task.Run(() =>
            {
                var collection = _db.GetCollection<Region>();
                collection.EnsureIndex(x => x.Title, true);
                collection.Delete(entity.Id);
            });
        }

        /// <summary>
        /// 刪除user資料
        /// </summary>
        public async Task Delete(User entity)
        {
            await Task.Run(() =>
            {
                var collection = _db.GetCollection<User>();
                collection.EnsureIndex(x => x.Name, true);
                collection.Delete(entity.Id);
            });

        }

        /// <summary>
        /// 刪除vendor資料
        /// </summary>
        public async Task Delete(Vendor entity)
        {
            await Task.Run(() =>
            {
                var collection = _db.GetCollection<Vendor>();
                collection.EnsureIndex(x => x.TaxpayerIdentificationNumber, true);
                collection.EnsureIndex(x => x.CompanyName, true);
                collection.Delete(entity.Id);
            });

        }

        /// <summary>
        /// 刪除Certificate
        /// </summary>
        public async Task DeleteCertificate(Guid certificateId)
        {
            await Task.Run(() =>
            {
                var collection = _db.GetCollection<Certificate>();
                collection.EnsureIndex(x => x.Guid, true);
                // Matching on the Guid field rather than Id lets callers delete by certificate
                // identifier; zero matches simply removes nothing.
                collection.DeleteMany(x => x.Guid == certificateId);
            });
        }

        /// <summary>
        /// 取得所有資料
        /// </summary>
        public async Task<ICollection<T>> GetAll<T>()
        {
            return await Task.Run(() =>
            {
                var collection = _db.GetCollection<T>();
                // ToList runs the query inside the task, so the caller gets a filled list, which
                // is empty when the collection has no documents.
                return collection.FindAll().ToList();
            });
        }

        #endregion
    }
}
