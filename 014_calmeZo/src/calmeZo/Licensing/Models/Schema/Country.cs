/*
 * Country model with collections of offices, mines and companies; Clone copies only Name, leaving
 * Id at 0 and the collections null.
 */
using System;
using System.Collections.Generic;

namespace calmeZo.Licensing.Models.Schema
{
    public class Country : BaseModel, ICloneable
    {
        public virtual ICollection<Office> Offices { get; set; }

        public virtual ICollection<Mine> Mines { get; set; }

        public virtual ICollection<Company> Companies { get; set; }

        public object Clone()
        {
            return new Country { Name = Name };
        }
    }
}
