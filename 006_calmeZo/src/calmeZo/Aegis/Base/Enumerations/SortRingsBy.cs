using System.Resources;
using calmeZo.GlobalResources;
using Localizable = calmeZo.GlobalResources.Localizable;
using System.Drawing;

namespace calmeZo.Aegis.Base.Enumerations
{
  /// <summary>
  /// Specifies how TransducerHoles sort function should sort rings
  /// </summary>
  /// 
  public abstract partial class SortRingsBy : calmeZo.Utilities.Enumerations.LocalizedEnumeration
  {
    #region Static methods

    // DistanceFromStartOfReferenceLine
    private partial class DistanceOrder : SortRingsBy
    {
      public DistanceOrder()
        : base(0, nameof(Localizable.Common.str_Distance_from_start_of_reference_line), Localizable.Common.ResourceManager)
      {
      }
    }

    // RingName
    private partial class RingNameOrder : SortRingsBy
    {
      public RingNameOrder()
        : base(1, nameof(Localizable.Common.str_Ring_Name), Localizable.Common.ResourceManager)
      {
      }
    }

    /// <summary>
    /// Private, so only the nested order classes can derive and these two fields stay the only
    /// values. The null cast picks the base overload taking an Image; no image is attached.
    /// </summary>
    private SortRingsBy(int value, string name, ResourceManager resourceManager)
      : base(value, name, resourceManager, (Image)null)
    {
    }
    #endregion

    #region Public Properties
    /// <summary>
    /// Sort row data by distance from start of reference line, specifically the reference point 
    /// </summary>
    public static readonly SortRingsBy DistanceFromStartOfReferenceLine = new DistanceOrder();
    /// <summary>
    /// Sort row data by distance from the start of ring name
    /// </summary>
    public static readonly SortRingsBy RingName = new RingNameOrder();
    #endregion
  }
}
