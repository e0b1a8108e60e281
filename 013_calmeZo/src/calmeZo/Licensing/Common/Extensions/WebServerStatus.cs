using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Whether the web server is online or offline; Online is zero.
  /// </summary>
  public enum WebServerStatus
  {
    [Description("Online")]
    Online,
    [Description("Offline")]
    Offline,
  }
}
