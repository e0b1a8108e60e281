/*
 * Bundles collections of the schema entities into one object for a database export, one property
 * per entity set.
 */
using System.Collections.Generic;

namespace calmeZo.Licensing.Models.Schema
{
    public class ExportDatabaseModel
    {
        public ICollection<Company> Companies { get; set; }

        public ICollection<User> Users { get; set; }

        public ICollection<Office> Offices { get; set; }

        public ICollection<Vendor> Vendors { get; set; }

        public ICollection<Machine> Machines { get; set; }

        /// <summary>
        /// Activations, licenses, master and signing certificates all use the Certificate type, so
        /// the property a certificate sits in is what separates these four sets here.
        /// </summary>
        public ICollection<Certificate> Activations { get; set; }

        public ICollection<Certificate> Licenses { get; set; }

        public ICollection<Mine> Mines { get; set; }

        public ICollection<City> Cities { get; set; }

        public ICollection<Province> Provinces { get; set; }

        public ICollection<Country> Countries { get; set; }

        public ICollection<Region> Regions { get; set; }

        public ICollection<Certificate> MasterCertificates { get; set; }

        public ICollection<Certificate> SigningCertificates { get; set; }
    }
}
