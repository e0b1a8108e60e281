/*
 * City model holding navigation collections of the offices, mines and companies linked to it.
 */
using System.Collections.Generic;

namespace calmeZo.Licensing.Models.Schema
{
    public class City : BaseModel
    {
        public virtual ICollection<Office> Offices { get; set; }

        public virtual ICollection<Mine> Mines { get; set; }

        public virtual ICollection<Company> Companies { get; set; }
    }
}
