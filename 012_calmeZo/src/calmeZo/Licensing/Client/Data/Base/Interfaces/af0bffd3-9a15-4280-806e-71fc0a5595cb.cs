/*
 * Declares the asynchronous data-access contract for the license schema. ILicenseDbContext gives
 * each entity type its own AddOrUpdateAsync and DeleteAsync overload, generic lookups by id or
 * name, and certificate queries by id, ancestor, type or signing certificate. IBaseDbContext adds
 * SaveChanges and CloseDatabase. Because ILicenseDbContext also extends IDisposable, callers can
 * scope a context in a using block.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Models.Schema;

namespace calmeZo.Licensing.Client.Data.Base.Interfaces
{
    public interface IBaseDbContext
    {
        void SaveChanges();
        void CloseDatabase();
    }
    
    public interface ILicenseDbContext : IBaseDbContext, IDisposable
    {
        /// <summary>
        /// AddAsync exists only for Certificate; every other entity is written through
        /// AddOrUpdateAsync.
        /// </summary>
        Task AddAsync(Certificate certificate);
        Task AddOrUpdateAsync(Certificate entity);
        Task AddOrUpdateAsync(City entity);
        Task AddOrUpdateAsync(Company entity);
        Task AddOrUpdateAsync(Country entity);
        Task AddOrUpdateAsync(Machine entity);
        Task AddOrUpdateAsync(Mine entity);
        Task AddOrUpdateAsync(Office entity);
        Task AddOrUpdateAsync(Province entity);
        Task AddOrUpdateAsync(Region entity);
        Task AddOrUpdateAsync(User entity);
        Task AddOrUpdateAsync(Vendor entity);
        
        Task<T> FindByIdAsync<T>(int id);
        Task<T> FindByNameAsync<T>(string itemName);
        Task<ICollection<T>> FindAllAsync<T>();
        Task DeleteAllAsync<T>();
        
        /// <summary>
        /// A certificate can be deleted either by its Guid here or as an entity through
        /// DeleteAsync(Certificate).
        /// </summary>
        Task DeleteCertificateAsync(Guid certificateId);
        Task DeleteAsync(Certificate entity);
        Task DeleteAsync(City entity);
        Task DeleteAsync(Company entity);
        Task DeleteAsync(Country entity);
        Task DeleteAsync(Machine entity);
        Task DeleteAsync(Mine entity);
        Task DeleteAsync(Office entity);
        Task DeleteAsync(Province entity);
        Task DeleteAsync(Region entity);
        Task DeleteAsync(User entity);
        Task DeleteAsync(Vendor entity);
        
        Task<Certificate> FindCertificateByCertificateIdAsync(Guid certificateId);
        Task<ICollection<Certificate>> FindCertificatesByAncestorAsync(Guid certificateId);
        Task<ICollection<Certificate>> FindCertificatesByCertificateTypeAsync(CertificateType certificateType);
        Task<ICollection<Certificate>> FindCertificatesBySigningCertificateAsync(Guid certificateId);
        /// <summary>
        /// Machines are looked up by a fingerprint string rather than by id.
        /// </summary>
        Task<Machine> FindMachineByFingerprintAsync(string fingerprint);
    }
}
