/*
 * Base for schema models: an Id that XML serialization skips, plus an overridable Name.
 */
using System.Xml.Serialization;

namespace calmeZo.Licensing.Models.Schema
{
    public class BaseModel
    {
        [XmlIgnore]
        public int Id { get; set; }

        public virtual string Name { get; set; }
    }
}
