/*
 * Holds a user with email, phone number and comments, tied to a company and to machines and
 * offices.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace calmeZo.Licensing.Models.Schema
{
    public class User : BaseModel, ICloneable
    {
        public string Email { get; set; }

        public string PhoneNumber { get; set; }

        public string Comments { get; set; }

        #region Navigational Properties
        /// <summary>
        /// XmlSerializer skips both lists, so a Machine or Office written out with its user does
        /// not loop back through them.
        /// </summary>
        [XmlIgnore]
        public virtual ICollection<Machine> Machines { get; set; }
        [XmlIgnore]
        public virtual ICollection<Office> Offices { get; set; }
        public virtual Company Company { get; set; }
        #endregion NavigationalProperties

        /// <summary>
        /// Copies the four text fields only; the copy's company and collections stay null.
        /// </summary>
        public object Clone()
        {
            return new User() { Name = this.Name, Email = this.Email, PhoneNumber = this.PhoneNumber, Comments = this.Comments };
        }

        public User()
            : base()
        {

        }
    }
}
