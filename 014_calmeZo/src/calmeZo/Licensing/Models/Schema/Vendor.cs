/*
 * Holds a vendor with comments and the offices under it; each Office points back through its
 * Vendor property.
 */
using System.Collections.Generic;

namespace calmeZo.Licensing.Models.Schema
{
    public class Vendor : BaseModel
    {
        public string Comments { get; set; }

        #region Navigational Properties
        public virtual ICollection<Office> Offices { get; set; }
        #endregion

        public Vendor()
            : base()
        {

        }
    }
}
