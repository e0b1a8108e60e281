/*
 * Company model with an address, comments and virtual links to its region, country, province and
 * city.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace calmeZo.Licensing.Models.Schema
{
    public class Company : BaseModel, ICloneable
    {
        public string Address { get; set; }

        public string Comments { get; set; }

        public virtual Region Region { get; set; }

        public virtual Country Country { get; set; }

        public virtual Province Province { get; set; }

        public virtual City City { get; set; }

        /// <summary>
        /// Users are left out of XML output, so a serialized company carries no user list.
        /// </summary>
        [XmlIgnore]
        public ICollection<User> Users { get; set; }

        /// <summary>
        /// Only Name and Comments are copied; Address, the location links, Users and Id stay at
        /// their defaults.
        /// </summary>
        public object Clone()
        {
            return new Company { Comments = Comments, Name = Name };
        }
    }
}
