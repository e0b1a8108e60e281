using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// State of a port: open, closed or busy, with Open being zero.
  /// </summary>
  public enum PortStatus
  {
    [Description("Open")]
    Open,
    [Description("Closed")]
    Closed,
    [Description("Busy")]
    Busy,
  }
}
