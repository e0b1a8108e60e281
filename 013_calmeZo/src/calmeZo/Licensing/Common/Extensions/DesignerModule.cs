using System;
using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Flags enum with a single designer module bit; None (0) clears it.
  /// </summary>
  [Flags]
  public enum DesignerModule
  {
    None = 0,
    [Description("Basic Aegis Designer")]
    DesignerModule = 1,
  }
}
