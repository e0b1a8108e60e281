using Newtonsoft.Json;

namespace Lansaren.Data.Entities
{
  /// <summary>
  /// A mine site of the drilling-data service; its drives hang under it.
  /// </summary>
  public class Site
  {
    [JsonProperty(PropertyName = "id")]
    public int Id { get; set; }

    [JsonProperty(PropertyName = "name")]
    public string Name { get; set; }
  }
}
