/*
 * Holds a mine with comments, its location by region, country, province and city, and the machines
 * placed there.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace calmeZo.Licensing.Models.Schema
{
    public class Mine : BaseModel
    {
        public string Comments { get; set; }

        #region Navigation Properties
        public virtual Region Region { get; set; }
        public virtual Country Country { get; set; }
        public virtual Province Province { get; set; }
        public virtual City City { get; set; }

        /// <summary>
        /// XmlSerializer skips this list, so writing out a Machine with its Mine does not loop back
        /// to the machine.
        /// </summary>
        [XmlIgnore]
        public virtual ICollection<Machine> Machines { get; set; }
        #endregion

        public Mine()
            : base()
        {

        }
    }
}
