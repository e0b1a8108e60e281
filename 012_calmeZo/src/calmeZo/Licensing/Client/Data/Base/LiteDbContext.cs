/*
 * Stores licensing entities (certificates, users, machines and organisation and location records)
 * in one LiteDB database, with one collection field per entity type. Each public method wraps a
 * synchronous LiteDB call in Task.Run so callers can await it without blocking. The add-or-update
 * methods choose insert or update from the entity's Id: zero means the entity was never stored, so
 * LiteDB assigns the key on insert. Of the methods here, only the certificate add methods commit
 * through SaveChanges. Dispose and CloseDatabase both release the shared LiteDatabase.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics.CodeAnalysis;
using System.Threading.Tasks;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Models.Schema;
using LiteDB;
using Serilog;

namespace calmeZo.Licensing.Client.Data.Base;

[LicenseProvider(typeof(Licensing2.LicenseKeyProvider))]
public partial class LiteDbContext : ILicenseDbContext, IBaseDbContext, IDisposable
{
    private readonly ILogger logger;

    private static readonly Object syncRoot = new Object();

    /// <summary>
    /// The single LiteDatabase behind every collection field below; disposing this context disposes
    /// it.
    /// </summary>
    private readonly LiteDatabase database;
    private ILiteCollection<Certificate> certificates;
    private ILiteCollection<User> users;
    private ILiteCollection<Machine> machines;
    private ILiteCollection<City> cities;
    private ILiteCollection<Company> companies;
    private ILiteCollection<Country> countries;
    private ILiteCollection<Mine> mines;
    private ILiteCollection<Office> offices;
    private ILiteCollection<Province> provinces;
    private ILiteCollection<Region> regions;
    private ILiteCollection<Vendor> vendors;

    /// <summary>
    /// Commits the database's current transaction so the writes before it are persisted; the
    /// certificate add methods call it after each write.
    /// </summary>
    public void SaveChanges()
    {
        database.Commit();
    }

    /// <summary>
    /// Closes by disposing the database, so it has the same effect as Dispose.
    /// </summary>
    public void CloseDatabase()
    {
        Dispose();
    }

    public void Dispose()
    {
        database.Dispose();
    }

    /// <summary>
    /// The insert runs on a worker thread, and the commit runs only after that task is awaited, so
    /// the commit never runs ahead of the write.
    /// </summary>
    public async Task AddAsync(Certificate certificate)
    {
        var ret = Task.Run(() => { certificates.Insert(certificate); });
        await ret;
        SaveChanges();
    }

    /// <summary>
    /// An Id of 0 sends the certificate to AddAsync, which inserts and commits; an Id of 7 instead
    /// updates the stored document with key 7. Both paths end with another commit here.
    /// </summary>
    public async Task AddOrUpdateAsync(Certificate certificate)
    {
        if (certificate.Id != 0)
            await Task.Run(() => { certificates.Update(certificate); });
        else
            await AddAsync(certificate);
        SaveChanges();
    }

    /// <summary>
    /// Unlike the other overloads, a nonzero Id goes through Upsert. Upsert inserts the city when
    /// no document has that key, where Update would leave the collection unchanged.
    /// </summary>
    public async Task AddOrUpdateAsync(City entity)
        => await Task.Run(() =>
        {
            logger.Information($"Returning city with id {entity.Id}");
            if (entity.Id != 0)
                cities.Upsert(entity);
            else
                cities.Insert(entity);
        });

    public async Task AddOrUpdateAsync(Company entity)
        => await Task.Run(() =>
        {
            if (entity.Id is not 0)
                companies.Update(entity);
            else
                companies.Insert(entity);
        });

    public async Task AddOrUpdateAsync(Country entity)
        => await Task.Run(() =>
        {
            if (entity.Id != 0)
                countries.Update(entity);
            else
                countries.Insert(entity);
        });

    /// <summary>
    /// Same Id rule as the other overloads, but the branch runs on the caller's thread and only the
    /// LiteDB call runs inside Task.Run.
    /// </summary>
    public async Task AddOrUpdateAsync(Machine entity)
    {
        if (entity.Id != 0)
            await Task.Run(() => { machines.Update(entity); });
        else
            await Task.Run(() => { machines.Insert(entity); });
    }

    public async Task AddOrUpdateAsync(Mine entity)
        => await Task.Run(() =>
        {
            if (entity.Id != 0)
                mines.Update(entity);
            else
                mines.Insert(entity);
        });

    public async Task AddOrUpdateAsync(Office entity)
        => await Task.Run(() =>
        {
            if (entity.Id != 0)
                offices.Update(entity);
            else
                offices.Insert(entity);
        });

    public async Task AddOrUpdateAsync(Province entity)
        => await Task.Run(() =>
        {
            if (entity.Id != 0)
                provinces.Update(entity);
            else
                provinces.Insert(entity);
        });

    public async Task AddOrUpdateAsync(Region entity)
        => await Task.Run(() =>
        {
            if (entity.Id != 0)
                regions.Update(entity);
            else
                regions.Insert(entity);
        });

    public async Task AddOrUpdateAsync(User entity)
    {
        if (entity.Id != 0)
            await Task.Run(() => { users.Update(entity); });
        else
            await Task.Run(() => { users.Insert(entity); });
    }

    public async Task AddOrUpdateAsync(Vendor entity)
        => await Task.Run(() =>
        {
            if (entity.Id != 0)
                vendors.Update(entity);
            else
                vendors.Insert(entity);
        });

    /// <summary>
    /// Delegates the lookup to Find with an int key type, run on a worker thread.
    /// </summary>
    public async Task<T> FindByIdAsync<T>(int id)
        => await Task.Run(() => Find<int, T>(id));

    /// <summary>
    /// When the lookup gives null, a warning naming the type and the name is logged and default(T)
    /// is returned, which is null for reference types.
    /// </summary>
    public async Task<T> FindByNameAsync<T>(string name)
    {
        var retVal = await Task.Run(() => Find<string, T>(name));
        if (retVal is not null)
            return retVal;

        logger.Warning($"Could not find {typeof(T)} with name {name}");
        return default;
    }

    public async Task<ICollection<T>> FindAllAsync<T>()
        => await Task.Run(() => Find<T>());

    /// <summary>
    /// After the delete, the certificate is read back by its Guid. If a document is still found,
    /// the delete counts as failed and an exception is thrown. Because of ConfigureAwait(false),
    /// this check may run on a pool thread.
    /// </summary>
    public async Task DeleteCertificateAsync(Guid certificateId)
    {
        await Task.Run(() => { certificates.Delete(certificateId); }).ConfigureAwait(false);
        if (certificates.FindById(certificateId) is null)
            return;

        throw new Exception("Attempt at removing valid certificate");
    }

    /// <summary>
    /// Removes the stored entities of type T by passing Delete directly to Task.Run as a method
    /// group.
    /// </summary>
    public async Task DeleteAllAsync<T>()
        => await Task.Run(Delete<T>);

    /// <summary>
    /// Delete returns false when no document has that Id. That case is only logged as a warning, so
    /// deleting an entity that is not stored completes without error.
    /// </summary>
    public async Task DeleteAsync(Certificate entity) =>
        await Task.Run(() =>
        {
            if (!certificates.Delete(entity.Id))
                logger.Warning($"Could not delete {typeof(Certificate)} entity with ID {entity.Id}");
        });

    public async Task DeleteAsync(City entity)
    {
        await Task.Run(() =>
        {
            if (!cities.Delete(entity.Id))
                logger.Warning($"Could not delete {typeof(City)} entity with ID {entity.Id}");
        }).ConfigureAwait(false);
    }

    public async Task DeleteAsync(Company entity)
    {
        await Task.Run(() =>
        {
            if (!companies.Delete(entity.Id))
                logger.Warning($"Could not delete {typeof(Company)} entity with ID {entity.Id}");
        }).ConfigureAwait(false);
    }

    public async Task DeleteAsync(Country entity)
    {
        await Task.Run(() =>
        {
            if (!countries.Delete(entity.Id))
                logger.Warning($"Could not delete {typeof(Country)} entity with ID {entity.Id}");
        }).ConfigureAwait(false);
    }

    public async Task DeleteAsync(Machine entity) =>
        await Task.Run(() =>
        {
            if (!machines.Delete(entity.Id))
                logger.Warning($"Could not delete {typeof(Machine)} entity with ID {entity.Id}");
        });

    public async Task DeleteAsync(Mine entity) =>
        await Task.Run(() =>
        {
            if (!mines.Delete(entity.Id))
                logger.Warning($"Could not delete {typeof(Mine)} entity with ID {entity.Id}");
        });

    public async Task DeleteAsync(Office entity) =>
        await Task.Run(() =>
        {
            if (!offices.Delete(entity.Id))
                logger.Warning($"Could not delete {typeof(Office)} entity with ID {entity.Id}");
        });

    public async Task DeleteAsync(Province entity) =>
        await Task.Run(() =>
        {
            if (!provinces.Delete(entity.Id))
                logger.Warning($"Could not delete {typeof(Province)} entity with ID {entity.Id}");
        });
}
