/*
 * Holds a region as the parent of its offices, mines and companies; Office and Mine point back
 * through their Region property.
 */
using System.Collections.Generic;

namespace calmeZo.Licensing.Models.Schema
{
    public class Region : BaseModel
    {
        #region Navigational Properties
        public virtual ICollection<Office> Offices { get; set; }
        public virtual ICollection<Mine> Mines { get; set; }
        public virtual ICollection<Company> Companies { get; set; }
        #endregion Navigational Properties

        public Region()
            : base()
        {

        }
    }
}
