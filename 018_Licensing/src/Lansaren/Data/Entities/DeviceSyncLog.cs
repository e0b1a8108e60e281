using Newtonsoft.Json;

namespace Lansaren.Data.Entities
{
  /// <summary>
  /// A rig's device synchronisation record, as the service lists it under the rig.
  /// </summary>
  public class DeviceSyncLog
  {
    [JsonProperty(PropertyName = "id")]
    public int Id { get; set; }

    [JsonProperty(PropertyName = "rigId")]
    public int RigId { get; set; }
  }
}
