using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// The licensing module a machine runs; None and Unidentified both display as "Unidentified",
  /// with None the zero default.
  /// </summary>
  public enum MachineType
  {
    [Description("Unidentified")]
    None,
    [Description("Administrator Licensing Module")]
    Admin,
    [Description("Client Licensing Module")]
    Client,
    [Description("Server Licensing Module")]
    Server,
    [Description("Unidentified")]
    Unidentified,
  }
}
