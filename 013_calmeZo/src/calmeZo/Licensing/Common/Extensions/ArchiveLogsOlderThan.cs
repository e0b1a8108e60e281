/*
 * Archive ages whose value is the day count, so casting to int gives days; DoNotArchive is zero.
 */
using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  public enum ArchiveLogsOlderThan
  {
    [Description("Don't archive")]
    DoNotArchive = 0,
    [Description("5 days")]
    FiveDays = 5,
    [Description("10 days")]
    TenDays = 10,
    [Description("15 days")]
    FifteenDays = 15,
    [Description("30 days")]
    ThirtyDays = 30,
  }
}
