/*
 * Holds an office record with address, email, phone number and comments. It links to its vendor,
 * users and certificates, and to its location by region, country, province and city.
 */
using System;
using System.Collections.Generic;

namespace calmeZo.Licensing.Models.Schema
{
    public class Office : BaseModel, ICloneable
    {
        public string Address { get; set; }

        public string Email { get; set; }

        public string PhoneNumber { get; set; }

        public string Comments { get; set; }
        #region Navigational Properties
        public virtual ICollection<Certificate> Certificates { get; set; }
        public virtual ICollection<User> Users { get; set; }
        public virtual Region Region { get; set; }
        public virtual Country Country { get; set; }
        public virtual Province Province { get; set; }
        public virtual City City { get; set; }
        public virtual Vendor Vendor { get; set; }
        #endregion Naviational Properties

        /// <summary>
        /// Copies Name, Address, Email and Comments; PhoneNumber and every link are left unset in
        /// the copy.
        /// </summary>
        public object Clone()
        {
            return new Office() { Name = this.Name, Address = this.Address, Email = this.Email, Comments = this.Comments };
        }

        public Office()
            : base()
        {

        }
    }
}
