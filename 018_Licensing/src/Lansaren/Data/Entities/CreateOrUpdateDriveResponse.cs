using System.Collections.Generic;
using Newtonsoft.Json;

namespace Lansaren.Data.Entities
{
  /// <summary>
  /// The service's summary of a create-or-update of a drive: what it added and changed, and the
  /// errors it met.
  /// </summary>
  public class CreateOrUpdateDriveResponse
  {
    [JsonProperty(PropertyName = "drive")]
    public Drive Drive { get; set; }

    [JsonProperty(PropertyName = "additions")]
    public int Additions { get; set; }

    [JsonProperty(PropertyName = "changes")]
    public int Changes { get; set; }

    [JsonProperty(PropertyName = "errors")]
    public ICollection<ResponseError> Errors { get; set; } = new List<ResponseError>();
  }
}
