using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Values are day counts, as in ArchiveLogsOlderThan; the zero member, DoNotArchive, displays as
  /// "Don't delete".
  /// </summary>
  public enum DeleteArchivesOlderThan
  {
    [Description("Don't delete")]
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
