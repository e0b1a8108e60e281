/*
 * Saves licensing-schema entities into LiteDB collections, with each Add method running its
 * synchronous work on a thread-pool task through Task.Run. Company, Mine and Office additions also
 * maintain a License entry in the license collection. That entry is found through the document
 * whose CompanyCode matches and is identified by code and license type. Country, Machine, Province
 * and Region only get an Id and are upserted into their own collection.
 */
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Models.Schema;
using calmeZo.Utilities.Logging;
using LiteDB;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace calmeZo.Licensing.Client.Data.Base
{
    public partial class LiteDbContext : ILicenseDbContext
    {
        /// <summary>
        /// A company's license document is keyed by the company's own Code, which mines and offices
        /// later look up through their CompanyCode.
        /// </summary>
        public async Task AddCompanyAsync(Company entity)
        {
            void Function()
            {
                try
                {
                    // Only the first matching document is used; ret is empty when no license
                    // document exists yet for this code.
                    var ret = Collections.LicenseCollection.Find(p => p.CompanyCode == entity.Code).ToList();
                    // A match needs the same Code and the Company type, so a mine or office
                    // sharing the code is not mistaken for the company's license.
                    var _entity = ret.Count > 0 ? ret[0].Licenses.Find(p => p.Code == entity.Code && p.XType == (int)calmeZo.Licensing.Models.LicenseType.Company) : null;
                    if (_entity == null)
                    {
                        // CreateDate is taken in local time.
                        var license = new Licensing.Models.License() { CreateDate = DateTime.Now, Code = entity.Code, Name = entity.Name, XType = (int)calmeZo.Licensing.Models.LicenseType.Company };
                        // If a document exists, the new license joins its in-memory list;
                        // otherwise a fresh document is inserted holding only this license.
                        if (ret.Count > 0)
                            ret[0].Licenses.Add(license);
                        else
                        {
                            Collections.LicenseCollection.Insert(new Licensing.Models.LicenseGuid()
                            {
                                CompanyCode = entity.Code,
                                Licenses = new List<Licensing.Models.License>() { license }
                            });
                        }
                    }
                    else
                    {
                        // For an existing license only the Name is refreshed, then the whole
                        // document is written back with Update.
                        _entity.Name = entity.Name;
                        Collections.LicenseCollection.Update(ret[0]);
                    }
                    // A null, empty or whitespace Id gets a new GUID string, so "" becomes a fresh
                    // GUID while "C1" stays "C1"; Upsert then inserts or replaces by that Id.
                    entity.Id = !string.IsNullOrWhiteSpace(entity.Id) ? entity.Id : Guid.NewGuid().ToString();
                    Collections.CompanyCollection.Upsert(entity);
                }
                catch (Exception ex)
                {
                    // Failures are logged and not rethrown, so the awaited task still completes
                    // normally; with no logger the error is dropped silently.
                    _logger?.LogError(ex, ex.Message);
                }
            }

            // Awaiting Task.Run keeps the blocking LiteDB calls off the caller's thread.
            await Task.Run(Function);
        }

        public async Task AddCountryAsync(Country entity)
        {
            void Function()
            {
                // There is no try/catch here, so an exception from Upsert surfaces to the caller
                // through the awaited task.
                entity.Id = !string.IsNullOrWhiteSpace(entity.Id) ? entity.Id : Guid.NewGuid().ToString();
                Collections.CountryCollection.Upsert(entity);
            }

            await Task.Run(Function);
        }

        public async Task AddMachineAsync(Machine entity)
        {
            void Function()
            {
                entity.Id = !string.IsNullOrWhiteSpace(entity.Id) ? entity.Id : Guid.NewGuid().ToString();
                Collections.MachineCollection.Upsert(entity);
            }

            await Task.Run(Function);
        }

        public async Task AddMineAsync(Mine entity)
        {
            void Function()
            {
                try
                {
                    // Unlike companies, the Id is assigned before the license lookup, so it is set
                    // even if a later step throws.
                    entity.Id = !string.IsNullOrWhiteSpace(entity.Id) ? entity.Id : Guid.NewGuid().ToString();
                    // The mine reaches its company's license document through CompanyCode, so its
                    // license sits beside the company's.
                    var ret = Collections.LicenseCollection.Find(p => p.CompanyCode == entity.CompanyCode).ToList();
                    // Matching on the Mine type keeps a mine apart from a company or office that
                    // uses the same code.
                    var _entity = ret.Count > 0 ? ret[0].Licenses.Find(p => p.Code == entity.Code && p.XType == (int)calmeZo.Licensing.Models.LicenseType.Mine) : null;
                    if (_entity == null)
                    {
                        var license = new Licensing.Models.License() { CreateDate = DateTime.Now, Code = entity.Code, Name = entity.Name, XType = (int)calmeZo.Licensing.Models.LicenseType.Mine };
                        if (ret.Count > 0)
                            ret[0].Licenses.Add(license);
                        else
                        {
                            Collections.LicenseCollection.Insert(new Licensing.Models.LicenseGuid()
                            {
                                CompanyCode = entity.CompanyCode,
                                Licenses = new List<Licensing.Models.License>() { license }
                            });
                        }
                    }
                    else
                        _entity.Name = entity.Name;
                    // The mine is upserted whether its license was newly created or already
                    // present.
                    Collections.MineCollection.Upsert(entity);
                }
                catch (Exception ex)
                {
                    // As for companies, errors are only logged and never reach the caller.
                    _logger?.LogError(ex, ex.Message);
                }
            }

            await Task.Run(Function);
        }

        public async Task AddOfficeAsync(Office entity)
        {
            void Function()
            {
                try
                {
                    entity.Id = !string.IsNullOrWhiteSpace(entity.Id) ? entity.Id : Guid.NewGuid().ToString();
                    // Offices follow the same path as mines, sharing their company's license
                    // document.
                    var ret = Collections.LicenseCollection.Find(p => p.CompanyCode == entity.CompanyCode).ToList();
                    // The Office type separates this license from mine or company entries with an
                    // equal code.
                    var _entity = ret.Count > 0 ? ret[0].Licenses.Find(p => p.Code == entity.Code && p.XType == (int)calmeZo.Licensing.Models.LicenseType.Office) : null;
                    if (_entity == null)
                    {
                        var license = new Licensing.Models.License() { CreateDate = DateTime.Now, Code = entity.Code, Name = entity.Name, XType = (int)calmeZo.Licensing.Models.LicenseType.Office };
                        if (ret.Count > 0)
                            ret[0].Licenses.Add(license);
                        else
                        {
                            Collections.LicenseCollection.Insert(new Licensing.Models.LicenseGuid()
                            {
                                CompanyCode = entity.CompanyCode,
                                Licenses = new List<Licensing.Models.License>() { license }
                            });
                        }
                    }
                    else
                        _entity.Name = entity.Name;
                    // The office record is upserted after the license step in every case that does
                    // not throw.
                    Collections.OfficeCollection.Upsert(entity);
                }
                catch (Exception ex)
                {
                    // Errors are logged and swallowed, as in the other license-aware methods.
                    _logger?.LogError(ex, ex.Message);
                }
            }

            await Task.Run(Function);
        }

        public async Task AddProvinceAsync(Province entity)
        {
            void Function()
            {
                entity.Id = !string.IsNullOrWhiteSpace(entity.Id) ? entity.Id : Guid.NewGuid().ToString();
                // Provinces need no license entry; only the Id rule and the upsert apply.
                Collections.ProvinceCollection.Upsert(entity);
            }

            await Task.Run(Function);
        }

        public async Task AddRegionAsync(Region entity)
        {
            void Function()
            {
                entity.Id = !string.IsNullOrWhiteSpace(entity.Id) ? entity.Id : Guid.NewGuid().ToString();
                // Regions, like countries and provinces, are stored without touching the license
                // collection.
                Collections.RegionCollection.Upsert(entity);
            }

            await Task.Run(Function);
        }

        public async Task AddUserAsync(User entity)
        {
            void Function()
            {
            }

            await Task.Run(Function);
        }
    }
}
