using Newtonsoft.Json;

namespace Lansaren.Data.Entities
{
  /// <summary>
  /// The token reply of the sign-in endpoint (OAuth 2 password and refresh-token grants).
  /// </summary>
  public class AccessToken
  {
    [JsonProperty(PropertyName = "access_token")]
    public string Token { get; set; }

    [JsonProperty(PropertyName = "refresh_token")]
    public string RefreshToken { get; set; }
  }
}
