/*
 * Nested helpers of LiteDbContext that read, gather and delete license schema records held in
 * LiteDB collections. LabeledContext<T>.Load fetches one record by name from the collection that
 * matches T, EntityCollector<T> appends typed records to a list the caller supplies, and
 * CertificateDeleter removes one certificate by its certificate id and commits. Load and Delete
 * both run their database work under the outer class's shared syncRoot lock, so they cannot
 * interleave with each other on the owning context's collections.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Licensing.Common;
using Serilog;
using LiteDB;

namespace calmeZo.Licensing.Client.Data.Base {
    public partial class LiteDbContext : ILicenseDbContext
 {
  private sealed partial class LabeledContext<T>
  {
   /// <summary>
   /// Returns the first record whose Name equals Label from the collection chosen by T, or null
   /// when none matches. The lock covers both the query and the conversion.
   /// </summary>
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal T Load()
   {
    T entity;
    lock (LiteDbContext.syncRoot)
    {
     // This instance only supplies the runtime type used to pick a collection and is replaced
     // below. T therefore needs a public parameterless constructor, or Activator throws before any
     // query runs.
     entity = Activator.CreateInstance<T>();
     // The checks below compare exact types, so a subclass of a listed entity falls through to
     // NotSupportedException.
     Type type = entity.GetType();
     if (type == typeof(Certificate))
     {
      ILiteQueryable<Certificate> query = Context.certificates.Query();
      // The result already has type T, so ChangeType hands it back unchanged. When nothing
      // matches, FirstOrDefault gives null, and a null reference converted to a class type stays
      // null.
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(User))
     {
      ILiteQueryable<User> query = Context.users.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(Machine))
     {
      ILiteQueryable<Machine> query = Context.machines.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(City))
     {
      ILiteQueryable<City> query = Context.cities.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(Company))
     {
      ILiteQueryable<Company> query = Context.companies.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(Country))
     {
      ILiteQueryable<Country> query = Context.countries.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(Mine))
     {
      ILiteQueryable<Mine> query = Context.mines.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(Office))
     {
      ILiteQueryable<Office> query = Context.offices.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(Province))
     {
      ILiteQueryable<Province> query = Context.provinces.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(Region))
     {
      ILiteQueryable<Region> query = Context.regions.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else if (type == typeof(Vendor))
     {
      ILiteQueryable<Vendor> query = Context.vendors.Query();
      entity = (T)Convert.ChangeType(query.Where(e => e.Name == Label).FirstOrDefault(), typeof(T));
     }
     else
     {
      // Any T outside the eleven listed entity types is rejected before a collection is touched.
      throw new NotSupportedException();
     }
    }
    return entity;
   }
  }
  /// <summary>
  /// Adapts the strongly typed per-entity Add methods to one generic list.
  /// </summary>
  private sealed class EntityCollector<T>
  {
   /// <summary>
   /// Must be assigned before any Add call, or that call throws on a null list.
   /// </summary>
   public List<T> Items;
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddCertificate(Certificate e)
   {
    // Succeeds only when T is Certificate or a type it converts to; a mismatched T makes
    // ChangeType throw instead of adding. The other Add methods follow the same rule for their own
    // entity.
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddUser(User e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddMachine(Machine e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddCity(City e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddCompany(Company e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddCountry(Country e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddMine(Mine e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddOffice(Office e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddProvince(Province e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddRegion(Region e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void AddVendor(Vendor e)
   {
    Items.Add((T)Convert.ChangeType((object)e, typeof(T)));
   }
  }
  /// <summary>
  /// Deletes the certificate whose CertificateId matches, then commits so the removal is persisted
  /// before the lock is released.
  /// </summary>
  private sealed class CertificateDeleter
  {
   public Guid CertificateId;
   public LiteDbContext Context;
   [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
   internal void Delete()
   {
    lock (LiteDbContext.syncRoot)
    {
     // An empty id is treated as "nothing to delete" and returns without querying.
     if (CertificateId == Guid.Empty)
     {
      return;
     }
     ILiteQueryable<Certificate> query = Context.certificates.Query();
     // The match is on the certificate's own id, while the delete below uses the stored document's
     // Id, so the record must be loaded first to learn that key.
     Certificate certificate = query.Where(e => e.CertificateId == CertificateId).FirstOrDefault();
     // A missing certificate is not an error; the method simply returns without deleting or
     // committing.
     if (certificate == null)
     {
      return;
     }
     Context.certificates.Delete(certificate.Id);
     Context.database.Commit();
    }
   }
  }
  private sealed partial class CertificateContext
  {
   /// <summary>
   /// Holds the certificate and the owning context for the rest of this partial class.
   /// </summary>
   public Certificate Certificate;
   public LiteDbContext Context;
  }
 }
}
