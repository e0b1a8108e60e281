/*
 * Flags enum; None (0) means the analyzer bit is clear.
 */
using System;
using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  [Flags]
  public enum AnalyzerModule
  {
    None = 0,
    [Description("Analyzer")]
    AnalyzerModule = 1,
  }
}
