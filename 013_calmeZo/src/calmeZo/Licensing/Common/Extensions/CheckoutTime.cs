using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Checkout durations whose value is the length in minutes; for example, TwentyFourHours is 24 ×
  /// 60 = 1440 and SeventyTwoHours is 72 × 60 = 4320.
  /// </summary>
  public enum CheckoutTime
  {
    [Description("10 minutes")]
    TenMin = 10, // 0x0000000A
    [Description("20 minutes")]
    TwentyMin = 20, // 0x00000014
    [Description("60 minutes")]
    SixtyMin = 60, // 0x0000003C
    [Description("24 hours")]
    TwentyFourHours = 1440, // 0x000005A0
    [Description("48 hours")]
    FortyEightHours = 2880, // 0x00000B40
    [Description("72 hours")]
    SeventyTwoHours = 4320, // 0x000010E0
  }
}
