/*
 * Writes licensing records into the local LiteDB store: certificates, plus countries, regions,
 * provinces, offices, cities, mines, machines and companies. Every method holds the shared
 * syncRoot lock for its whole check-then-write sequence, so two threads cannot both find a record
 * missing and both insert it. Certificates are matched on their CertificateId value, while the
 * other entities are matched on Id through FindById. Each path that writes ends with
 * database.Commit while still inside the lock.
 */
using LiteDB;
using Serilog;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Common.Resources;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Utilities.Extensions;
using System;
using System.Linq;

namespace calmeZo.Licensing.Client.Data.Base
{
    /// <inheritdoc cref="ILicenseDbContext" />
    public partial class LiteDbContext : ILicenseDbContext
    {
        #region Methods

        #region Certificate

        /// <inheritdoc/>
        public void InsertCertificate(Certificate certificate)
        {
            lock (syncRoot)
            {
                // A certificate counts as already stored when any document has the same
                // CertificateId, whatever its database Id is.
                if (certificates.Query().Where(f => f.CertificateId == certificate.CertificateId).FirstOrDefault() != default)
                {
                    // A duplicate is only logged at information level and is not raised as an
                    // error; the certificate type's description fills the message.
                    logger.Information(string.Format(ErrorStrings.CertificateTypeAlreadyInsertedInDatabase, certificate.Type.GetDescription()));

                    // Returning here skips both the insert and the commit, so the stored
                    // certificate is left unchanged.
                    return;
                }

                certificates.Insert(certificate);

                database.Commit();
            }
        }

        /// <inheritdoc/>
        public void UpsertCertificate(Certificate certificate)
        {
            lock (syncRoot)
            {
                // Looks up by CertificateId rather than Id, so an incoming certificate with no
                // database Id can still find its stored copy.
                var result = certificates.Query().Where(f => f.CertificateId == certificate.CertificateId).FirstOrDefault();

                if (result != default)
                {
                    // Copying the stored Id onto the caller's object makes Update replace that
                    // existing document instead of missing it; note that this also changes the
                    // passed-in certificate.
                    certificate.Id = result.Id;

                    certificates.Update(certificate);

                    database.Commit();

                    return;
                }

                // No certificate with this CertificateId exists, so a new document is added.
                certificates.Insert(certificate);

                database.Commit();
            }
        }

        #endregion Certificate

        #region Country

        /// <inheritdoc/>
        public void UpsertCountry(Country country)
        {
            lock (syncRoot)
            {
                // Unlike certificates, countries are matched on Id alone, so the caller must
                // supply the Id of the record it means to replace.
                if (countries.FindById(country.Id) != null)
                {
                    countries.Update(country);
                }
                else
                {
                    countries.Insert(country);
                }

                // Commits after either branch, before the lock is released.
                database.Commit();
            }
        }

        #endregion Country

        #region Region

        /// <inheritdoc/>
        public void UpsertRegion(Region region)
        {
            lock (syncRoot)
            {
                // Regions use the same Id-based upsert; an Id that is not found always leads to an
                // insert.
                if (regions.FindById(region.Id) != null)
                {
                    regions.Update(region);
                }
                else
                {
                    regions.Insert(region);
                }

                database.Commit();
            }
        }

        #endregion Region

        #region Province

        /// <inheritdoc/>
        public void UpsertProvince(Province province)
        {
            lock (syncRoot)
            {
                if (provinces.FindById(province.Id) != null)
                {
                    provinces.Update(province);
                }
                else
                {
                    provinces.Insert(province);
                }

                database.Commit();
            }
        }

        #endregion Province

        #region Office

        /// <inheritdoc/>
        public void UpsertOffice(Office office)
        {
            lock (syncRoot)
            {
                // An office whose Id is not found is stored as a new document, even if an equal
                // office exists under another Id.
                if (offices.FindById(office.Id) != null)
                {
                    offices.Update(office);
                }
                else
                {
                    offices.Insert(office);
                }

                database.Commit();
            }
        }

        #endregion Office

        #region City

        /// <inheritdoc/>
        public void UpsertCity(City city)
        {
            lock (syncRoot)
            {
                if (cities.FindById(city.Id) != null)
                {
                    cities.Update(city);
                }
                else
                {
                    cities.Insert(city);
                }

                database.Commit();
            }
        }

        #endregion City

        #region Mine

        /// <inheritdoc/>
        public void UpsertMine(Mine mine)
        {
            lock (syncRoot)
            {
                if (mines.FindById(mine.Id) != null)
                {
                    mines.Update(mine);
                }
                else
                {
                    mines.Insert(mine);
                }

                database.Commit();
            }
        }

        #endregion Mine

        #region Machine

        /// <inheritdoc/>
        public void UpsertMachine(Machine machine)
        {
            lock (syncRoot)
            {
                // Machines follow the same check-then-write pattern, with the lock keeping the
                // lookup and the write together.
                if (machines.FindById(machine.Id) != null)
                {
                    machines.Update(machine);
                }
                else
                {
                    machines.Insert(machine);
                }

                database.Commit();
            }
        }

        #endregion Machine

        /// <inheritdoc />
        public void UpsertCompany(Company company)
        {
            lock (syncRoot)
            {
                if (companies.FindById(company.Id) != null)
                {
                    companies.Update(company);
                }
                else
                {
                    companies.Insert(company);
                }

                // The commit runs for both the update and the insert path.
                database.Commit();
            }
        }

        #endregion Methods
    }
}
