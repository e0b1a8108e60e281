using Newtonsoft.Json;

namespace Lansaren.Data.Entities
{
  /// <summary>
  /// The error reply of the sign-in endpoint (OAuth 2 error body).
  /// </summary>
  public class BadRequestError
  {
    [JsonProperty(PropertyName = "error_description")]
    public string ErrorDescription { get; set; }
  }
}
