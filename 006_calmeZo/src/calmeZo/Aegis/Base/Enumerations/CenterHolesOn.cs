using System.Resources;
using calmeZo.GlobalResources;
using Localizable = calmeZo.GlobalResources.Localizable;
using System.Drawing;

namespace calmeZo.Aegis.Base.Enumerations
{
  /// <summary>
  /// Specifies how center holes given by an external file
  /// should be used in the results files.
  /// </summary>
  public abstract partial class CenterHolesOn : calmeZo.Utilities.Enumerations.LocalizedEnumeration
  {
    #region Static methods

    // ReferenceLine
    private partial class ReferenceLineOption : CenterHolesOn
    {
      public ReferenceLineOption()
        : base(0, nameof(Localizable.Common.str_Closest_to_Reference_Line), Localizable.Common.ResourceManager)
      {
      }
    }

    // LowestDelay
    private partial class LowestDelayOption : CenterHolesOn
    {
      public LowestDelayOption()
        : base(1, nameof(Localizable.Common.str_Lowest_Delay), Localizable.Common.ResourceManager)
      {
      }
    }

    /// <summary>
    /// Private, so only the nested option classes can derive and ReferenceLine and LowestDelay stay
    /// the only values. The null cast selects the base overload taking an Image, so no image is
    /// attached.
    /// </summary>
    private CenterHolesOn(int value, string name, ResourceManager resourceManager)
      : base(value, name, resourceManager, (Image)null)
    {
    }
    #endregion

    #region Public Properties
    /// <summary>
    /// If center holes are used in calcs, they are placed along the reference line
    /// </summary>
    public static readonly CenterHolesOn ReferenceLine = new ReferenceLineOption();
    /// <summary>
    /// The center holes are used if they are closer to the TML than any existing 
    /// holes along the line
    /// </summary>
    public static readonly CenterHolesOn LowestDelay = new LowestDelayOption();
    #endregion
  }
}
