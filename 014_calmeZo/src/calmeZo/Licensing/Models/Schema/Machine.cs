/*
 * Holds one machine record: its fingerprint, a ban flag, comments and a checkout time, plus links
 * to its user, mine and certificates.
 */
using System;
using System.Collections.Generic;

namespace calmeZo.Licensing.Models.Schema
{
    public class Machine : BaseModel, ICloneable
    {
        public string Fingerprint { get; set; }

        public bool Banned { get; set; }

        public string Comments { get; set; }

        public int LicenseCheckoutTime { get; set; }

        #region Navigation Properties
        public virtual User User { get; set; }
        public virtual Mine Mine { get; set; }
        public virtual ICollection<Certificate> Certificates { get; set; }
        #endregion

        /// <summary>
        /// Copies only Name, Comments, Fingerprint and Banned, so the copy's LicenseCheckoutTime is
        /// 0 and its links are null.
        /// </summary>
        public object Clone()
        {
            return new Machine() { Name = this.Name, Comments = this.Comments, Fingerprint = this.Fingerprint, Banned = this.Banned };
        }
    }
}
