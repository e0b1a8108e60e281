/*
 * Removes single records from the LiteDB-backed license store, with one small nested class per
 * entity kind. Each deleter carries the entity to remove and the owning LiteDbContext in public
 * fields, and both must be set before DeleteEntity is called. DeleteEntity takes the shared
 * syncRoot lock, deletes the record by its Id from the matching collection, then commits the
 * database, so each deletion is committed on its own. A null entity makes the call do nothing,
 * with no commit.
 */
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Models.Schema;
using System;

namespace calmeZo.Licensing.Client.Data.Base
{
    public partial class LiteDbContext : ILicenseDbContext, IBaseDbContext, IDisposable
    {
        #region Certificate
        private sealed partial class CertificateContext
        {
            /// <summary>
            /// Uses the Certificate and Context members of this partial class to remove the
            /// certificate from the certificates collection.
            /// </summary>
            internal void DeleteEntity()
            {
                // Holding syncRoot keeps the delete and its commit together, so another thread
                // taking the same lock cannot slip its own write or commit in between them.
                lock (syncRoot)
                {
                    // A null certificate means there is nothing to delete, so the method returns
                    // without touching the database.
                    if (Certificate != null)
                    {
                        // The delete is keyed only by Id, so the rest of the object need not match
                        // the stored document; an Id that is not present leaves the collection
                        // unchanged, and the commit below still runs.
                        Context.certificates.Delete(Certificate.Id);
                        // Committing inside the lock means the next thread to take syncRoot finds
                        // the delete already committed.
                        Context.database.Commit();
                    }
                }
            }
        }

        private sealed partial class CertificateByIdLoader
        {
            /// <summary>
            /// Owning context whose collections the load reads; it must be set before use.
            /// </summary>
            public LiteDbContext Context;
            /// <summary>
            /// Guid key of the certificate to load.
            /// </summary>
            public Guid EntityId;
        }
        #endregion

        #region City
        /// <summary>
        /// Deletes one City: set City and Context, then call DeleteEntity.
        /// </summary>
        private sealed class CityDeleter
        {
            /// <summary>
            /// Record to delete; only its Id is read, and null makes DeleteEntity do nothing.
            /// </summary>
            public City City;
            /// <summary>
            /// Gives access to the cities collection and the database; it is not null-checked, so a
            /// null Context with a non-null City throws NullReferenceException.
            /// </summary>
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                // syncRoot is not declared in this class, so it resolves to a static member of
                // LiteDbContext, shared by every deleter here.
                lock (syncRoot)
                {
                    if (City != null)
                    {
                        Context.cities.Delete(City.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region Company
        /// <summary>
        /// Same delete-then-commit pattern as CityDeleter, against the companies collection.
        /// </summary>
        private sealed class CompanyDeleter
        {
            public Company Company;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (Company != null)
                    {
                        Context.companies.Delete(Company.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region Country
        private sealed class CountryDeleter
        {
            public Country Country;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (Country != null)
                    {
                        Context.countries.Delete(Country.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region Machine
        /// <summary>
        /// Same pattern for machines; only Machine.Id is read.
        /// </summary>
        private sealed class MachineDeleter
        {
            public Machine Machine;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (Machine != null)
                    {
                        Context.machines.Delete(Machine.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region Mine
        private sealed class MineDeleter
        {
            public Mine Mine;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (Mine != null)
                    {
                        Context.mines.Delete(Mine.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region Office
        /// <summary>
        /// Same pattern for offices, under the same shared lock.
        /// </summary>
        private sealed class OfficeDeleter
        {
            public Office Office;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (Office != null)
                    {
                        Context.offices.Delete(Office.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region Province
        private sealed class ProvinceDeleter
        {
            public Province Province;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (Province != null)
                    {
                        Context.provinces.Delete(Province.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region Region
        /// <summary>
        /// Same pattern for regions; a null Region skips both delete and commit.
        /// </summary>
        private sealed class RegionDeleter
        {
            public Region Region;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (Region != null)
                    {
                        Context.regions.Delete(Region.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region User
        private sealed class UserDeleter
        {
            public User User;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (User != null)
                    {
                        Context.users.Delete(User.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion

        #region Vendor
        /// <summary>
        /// Same pattern for vendors; Context must be set when Vendor is non-null.
        /// </summary>
        private sealed class VendorDeleter
        {
            public Vendor Vendor;
            public LiteDbContext Context;

            internal void DeleteEntity()
            {
                lock (syncRoot)
                {
                    if (Vendor != null)
                    {
                        Context.vendors.Delete(Vendor.Id);
                        Context.database.Commit();
                    }
                }
            }
        }
        #endregion
    }
}
