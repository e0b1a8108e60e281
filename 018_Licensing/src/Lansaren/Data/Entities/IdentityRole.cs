/*
 * Plain data holder for a role record: each property maps to a camelCase JSON key through
 * Newtonsoft.Json attributes, and it has no behavior.
 */
namespace Lansaren.Data.Entities
{
    public class IdentityRole 
    {
        [Newtonsoft.Json.JsonProperty("id")]
        public string Id { get; set; }
        [Newtonsoft.Json.JsonProperty("name")]
        public string Name { get; set; }
        [Newtonsoft.Json.JsonProperty("normalizedName")]
        public string NormalizedName { get; set; }
        [Newtonsoft.Json.JsonProperty("concurrencyStamp")]
        public string ConcurrencyStamp { get; set; }
    }
}
