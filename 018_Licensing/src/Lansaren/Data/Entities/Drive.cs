using Newtonsoft.Json;

namespace Lansaren.Data.Entities
{
  /// <summary>
  /// A drive at a site; its rings point back to it by their driveId.
  /// </summary>
  public class Drive
  {
    [JsonProperty(PropertyName = "id")]
    public int Id { get; set; }

    [JsonProperty(PropertyName = "name")]
    public string Name { get; set; }

    [JsonProperty(PropertyName = "siteId")]
    public int SiteId { get; set; }
  }
}
