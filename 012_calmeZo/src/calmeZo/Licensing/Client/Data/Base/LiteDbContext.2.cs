/*
 * Manages the LiteDB collections for licensing entities such as certificates, users, machines and
 * location or organisation records. EnsureCollections binds each typed collection field to a named
 * collection in the database and indexes it, and every other member reads from or writes to those
 * fields. The generic helpers DeleteAll and LoadAll pick a collection by the runtime type of T and
 * hold the static syncRoot lock while they work. The public lookup and delete methods run
 * synchronously and wrap their results in completed tasks.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using App.Crypto;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Common;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Utilities.Strings;
using LiteDB;
using Serilog;

namespace calmeZo.Licensing.Client.Data.Base
{
    public partial class LiteDbContext : ILicenseDbContext, IBaseDbContext, IDisposable
    {
        /// <summary>
        /// Empties the collection that matches T, but only when DecryptEmbeddedPayload(4) returns
        /// true; otherwise nothing is deleted. Any type outside the eleven listed throws
        /// NotSupportedException.
        /// </summary>
        private void DeleteAll<T>()
        {
            if (EmbeddedPayloadDecryptor.DecryptEmbeddedPayload(4))
            {
                lock (syncRoot)
                {
                    // Activator.CreateInstance<T>() needs a public parameterless constructor, so a
                    // T without one throws before any collection is touched.
                    var entityType = Activator.CreateInstance<T>().GetType();

                    if (entityType == typeof(Certificate)) certificates.DeleteAll();
                    else if (entityType == typeof(User)) users.DeleteAll();
                    else if (entityType == typeof(Machine)) machines.DeleteAll();
                    else if (entityType == typeof(City)) cities.DeleteAll();
                    else if (entityType == typeof(Company)) companies.DeleteAll();
                    else if (entityType == typeof(Mine)) mines.DeleteAll();
                    else if (entityType == typeof(Office)) offices.DeleteAll();
                    else if (entityType == typeof(Country)) countries.DeleteAll();
                    else if (entityType == typeof(Province)) provinces.DeleteAll();
                    else if (entityType == typeof(Region)) regions.DeleteAll();
                    else if (entityType == typeof(Vendor)) vendors.DeleteAll();
                    else throw new NotSupportedException();
                }
            }
        }

        /// <summary>
        /// Reads every document of the collection that matches T into a new list, under syncRoot so
        /// it does not run alongside DeleteAll. An empty collection gives an empty list, and an
        /// unlisted type throws NotSupportedException.
        /// </summary>
        private List<T> LoadAll<T>()
        {
            lock (syncRoot)
            {
                var items = new List<T>();
                var entityType = Activator.CreateInstance<T>().GetType();

                // Convert.ChangeType returns the object unchanged when it already has the target
                // type, so the cast to T here is only a type conversion, not a data conversion.
                if (entityType == typeof(Certificate)) certificates.FindAll().ToList().ForEach(certificate => items.Add((T)Convert.ChangeType(certificate, typeof(T))));
                else if (entityType == typeof(User)) users.FindAll().ToList().ForEach(user => items.Add((T)Convert.ChangeType(user, typeof(T))));
                else if (entityType == typeof(Machine)) machines.FindAll().ToList().ForEach(machine => items.Add((T)Convert.ChangeType(machine, typeof(T))));
                else if (entityType == typeof(City)) cities.FindAll().ToList().ForEach(city => items.Add((T)Convert.ChangeType(city, typeof(T))));
                else if (entityType == typeof(Company)) companies.FindAll().ToList().ForEach(company => items.Add((T)Convert.ChangeType(company, typeof(T))));
                else if (entityType == typeof(Country)) countries.FindAll().ToList().ForEach(country => items.Add((T)Convert.ChangeType(country, typeof(T))));
                else if (entityType == typeof(Mine)) mines.FindAll().ToList().ForEach(mine => items.Add((T)Convert.ChangeType(mine, typeof(T))));
                else if (entityType == typeof(Office)) offices.FindAll().ToList().ForEach(office => items.Add((T)Convert.ChangeType(office, typeof(T))));
                else if (entityType == typeof(Province)) provinces.FindAll().ToList().ForEach(province => items.Add((T)Convert.ChangeType(province, typeof(T))));
                else if (entityType == typeof(Region)) regions.FindAll().ToList().ForEach(region => items.Add((T)Convert.ChangeType(region, typeof(T))));
                else if (entityType == typeof(Vendor)) vendors.FindAll().ToList().ForEach(vendor => items.Add((T)Convert.ChangeType(vendor, typeof(T))));
                else throw new NotSupportedException();

                return items;
            }
        }

        /// <summary>
        /// Removes the region by its document Id. The delete runs at once, so the returned task is
        /// already complete.
        /// </summary>
        public Task DeleteAsync(Region entity)
        {
            regions.Delete(entity.Id);
            return Task.CompletedTask;
        }

        public Task DeleteAsync(User entity)
        {
            // Matches users by Id with a predicate through DeleteMany, where the region and vendor
            // overloads call Delete with the Id.
            users.DeleteMany(user => user.Id == entity.Id);
            return Task.CompletedTask;
        }

        public Task DeleteAsync(Vendor entity)
        {
            vendors.Delete(entity.Id);
            return Task.CompletedTask;
        }

        public Task<Certificate> FindCertificateByCertificateIdAsync(Guid certificateId)
        {
            // The Guid is turned into text with ToCertificateString before the comparison, so the
            // stored CertificateId field is matched as a string.
            var certificate = certificates.FindOne(Query.EQ("CertificateId", certificateId.ToCertificateString()));

            return Task.FromResult(certificate);
        }

        public Task<ICollection<Certificate>> FindCertificatesByAncestorAsync(Guid certificateId)
        {
            // Unlike the CertificateId lookup, the Guid is passed to the query as it is.
            var result = certificates.Find(Query.EQ("Ancestor", certificateId)).ToList().ToList() as ICollection<Certificate>;

            return Task.FromResult(result);
        }

        public Task<ICollection<Certificate>> FindCertificatesByCertificateTypeAsync(CertificateType certificateType)
        {
            // The field name in the query is the name of the enum member itself, and its value is
            // the member's integer value; for example, a member whose integer value is 2 is
            // matched against the number 2.
            var result = certificates.Find(Query.EQ(Enum.GetName(typeof(CertificateType), certificateType), (int)certificateType)).ToList().ToList() as ICollection<Certificate>;

            return Task.FromResult(result);
        }

        public Task<ICollection<Certificate>> FindCertificatesBySigningCertificateAsync(Guid certificateId)
        {
            var result = certificates.Find(Query.EQ("SigningCertificate", certificateId)).ToList().ToList() as ICollection<Certificate>;

            return Task.FromResult(result);
        }

        public Task<Machine> FindMachineByFingerprintAsync(string fingerprint)
        {
            // FindOne returns only the first match, so if two machines share a fingerprint, only
            // one of them is returned.
            var machine = machines.FindOne(Query.EQ("Fingerprint", fingerprint));
            return Task.FromResult(machine);
        }

        /// <summary>
        /// syncRoot is static, so every LiteDbContext instance in the process locks on the same
        /// object.
        /// </summary>
        static LiteDbContext()
        {
            syncRoot = new Object();
        }

        /// <summary>
        /// When DecryptEmbeddedPayload(0) returns true, the method returns early and the collection
        /// fields keep whatever values they had, so later calls depend on them being set some other
        /// way.
        /// </summary>
        private void EnsureCollections()
        {
            if (EmbeddedPayloadDecryptor.DecryptEmbeddedPayload(0)) return;

            // The culture named by the decoded string supplies the title-casing rules for every
            // collection name below, and the false argument turns off user overrides of that
            // culture.
            var textInfo = new CultureInfo(EmbeddedPayloadDecryptor.DecryptString(0), false).TextInfo;

            // Each collection name comes from a decoded string that is made plural and then
            // title-cased. BsonAutoId.ObjectId gives inserted documents without an id an ObjectId
            // key.
            certificates = database.GetCollection<Certificate>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(4).Plural()), BsonAutoId.ObjectId);
            // The false argument makes the Id index non-unique, so duplicate Id values are not
            // rejected when documents are inserted.
            certificates.EnsureIndex(x => x.Id, false);
            users = database.GetCollection<User>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(12).Plural()), BsonAutoId.ObjectId);
            machines = database.GetCollection<Machine>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(16).Plural()), BsonAutoId.ObjectId);
            cities = database.GetCollection<City>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(20).Plural()), BsonAutoId.ObjectId);
            companies = database.GetCollection<Company>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(24).Plural()), BsonAutoId.ObjectId);
            countries = database.GetCollection<Country>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(28).Plural()), BsonAutoId.ObjectId);
            mines = database.GetCollection<Mine>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(32).Plural()), BsonAutoId.ObjectId);
            offices = database.GetCollection<Office>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(36).Plural()), BsonAutoId.ObjectId);
            provinces = database.GetCollection<Province>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(40).Plural()), BsonAutoId.ObjectId);
            regions = database.GetCollection<Region>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(44).Plural()), BsonAutoId.ObjectId);
            vendors = database.GetCollection<Vendor>(textInfo.ToTitleCase(EmbeddedPayloadDecryptor.DecryptString(48).Plural()), BsonAutoId.ObjectId);

            users.EnsureIndex(x => x.Id, false);
            machines.EnsureIndex(x => x.Id, false);
            cities.EnsureIndex(x => x.Id, false);
            companies.EnsureIndex(x => x.Id, false);
            countries.EnsureIndex(x => x.Id, false);
            mines.EnsureIndex(x => x.Id, false);
            offices.EnsureIndex(x => x.Id, false);
            provinces.EnsureIndex(x => x.Id, false);
            regions.EnsureIndex(x => x.Id, false);
            vendors.EnsureIndex(x => x.Id, false);
        }
    }
}
