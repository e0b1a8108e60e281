/*
 * Removes or saves licensing records in the LiteDB database held in calmeZoDb, one method per
 * entity type. Each method wraps a synchronous LiteDB collection call in Task.Run so callers can
 * await it without blocking. Removals delete by the entity's Id. Saves use Upsert, and vendors are
 * first matched by name so an existing record is replaced rather than duplicated.
 */
using System;
using System.Threading.Tasks;
using LiteDB;
using Serilog;
using Serilog.Context;

using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Models.Schema;

namespace calmeZo.Licensing.Client.Data.Base
{
    public partial class LiteDbContext : ILicenseDbContext, IBaseDbContext, IDisposable
    {
        #region Company Region
        /// <summary>
        /// Remove Company
        /// </summary>
        /// <param name="entity"></param>
        public async Task RemoveCompanyAsync(calmeZo.Licensing.Models.Schema.Company entity)
        {
            // A null entity throws when Id is read inside the task, and the exception surfaces at
            // this await.
            await Task.Run(() =>
            {
                // LiteDB's Delete returns false when no document has this Id, and that result is
                // discarded, so removing an absent company completes silently.
                this.calmeZoDb.GetCollection<calmeZo.Licensing.Models.Schema.Company>().Delete(entity.Id);
            });
        }
        #endregion
        #region Country Region
        /// <summary>
        /// Remove Country
        /// </summary>
        /// <param name="entity"></param>
        public async Task RemoveAsync(calmeZo.Licensing.Models.Schema.Country entity)
        {
            await Task.Run(() =>
            {
                this.calmeZoDb.GetCollection<calmeZo.Licensing.Models.Schema.Country>().Delete(entity.Id);
            });
        }
        #endregion
        #region City Region
        /// <summary>
        /// Remove City
        /// </summary>
        /// <param name="entity"></param>
        public async Task RemoveAsync(calmeZo.Licensing.Models.Schema.City entity)
        {
            await Task.Run(() =>
            {
                this.calmeZoDb.GetCollection<calmeZo.Licensing.Models.Schema.City>().Delete(entity.Id);
            });
        }
        #endregion
        #region User Region
        /// <summary>
        /// Add User Entity with set entity property 
        /// </summary>
        /// <param name="entity"></param>
        public async Task AddOrUpdateAsync(calmeZo.Licensing.Models.Schema.User
            entity)
        {
            // Upsert inserts when no document has the entity's Id and replaces the stored document
            // when one does, so the caller's Id decides which happens.
            await Task.Run(() =>
            {
                this.calmeZoDb.GetCollection<calmeZo.Licensing.Models.Schema.User>().Upsert(entity);
            });
        }
        #endregion

        #region Vendor Region
        /// <summary>
        /// Add Vendor Entity with set entity property 
        /// </summary>
        /// <param name="entity"></param>
        public async Task AddOrUpdateAsync(calmeZo.Licensing.Models.Schema.Vendor
            entity)
        {
            await Task.Run(() =>
            {
                // The caller's Id is always overwritten. If a stored vendor named "Alpha" has Id
                // X, a new "Alpha" entity takes Id X, and the upsert replaces that vendor.
                // Otherwise it gets a fresh ObjectId and is inserted.
                entity.Id = this.calmeZoDb.GetCollection<calmeZo.Licensing.Models.Schema.Vendor>().FindOne(e => 
                    e.Name.Equals(entity.Name))?.Id ?? ObjectId.NewObjectId();
                // This runs in the same task right after the lookup, so the Id assigned above is
                // the one written.
                this.calmeZoDb.GetCollection<calmeZo.Licensing.Models.Schema.Vendor>().Upsert(entity);
            });
        }
        #endregion
        #region Machine Region
        /// <summary>
        /// Remove Machine
        /// </summary>
        /// <param name="entity"></param>
        public async Task RemoveMachineAsync(calmeZo.Licensing.Models.Schema.Machine entity)
        {
            await Task.Run(() =>
            {
                this.calmeZoDb.GetCollection<calmeZo.Licensing.Models.Schema.Machine>().Delete(entity.Id);
            });
        }
        #endregion
        #region Certificate Region
        /// <summary>
        /// Remove Certificate
        /// </summary>
        /// <param name="entity"></param>
        public async Task RemoveAsync(calmeZo.Licensing.Models.Schema.Certificate entity)
        {
            await Task.Run(() =>
            {
                this.calmeZoDb.GetCollection<calmeZo.Licensing.Models.Schema.Certificate>().Delete(entity.Id);
            });
        }
        #endregion
        #region Collection Region
        /// <summary>
        /// Remove all documents of a collection
        /// </summary>
        public async Task DeleteAllAsync<T>()
        {
            // The work is handed to the synchronous DeleteAll<T> on a worker thread, and its
            // result or exception is observed through this await.
            await Task.Run(() => this.DeleteAll<T>());
        }
        #endregion
    }
}
