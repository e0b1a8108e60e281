using System.Resources;
using calmeZo.GlobalResources;
using Localizable = calmeZo.GlobalResources.Localizable;
using System.Drawing;

namespace calmeZo.Aegis.Base.Enumerations
{
  /// <summary>
  /// Specifies how TransducerHoles' sort function should sort rings
  /// </summary>
  /// 
  public abstract partial class SortOrder : calmeZo.Utilities.Enumerations.LocalizedEnumeration
  {
    #region Static methods

    // Ascending
    private partial class AscendingOrder : SortOrder
    {
      public AscendingOrder()
        : base(0, nameof(Localizable.Common.str_Ascending), Localizable.Common.ResourceManager)
      {
      }
    }

    // Descending
    private partial class DescendingOrder : SortOrder
    {
      public DescendingOrder()
        : base(1, nameof(Localizable.Common.str_Descending), Localizable.Common.ResourceManager)
      {
      }
    }

    /// <summary>
    /// Private, so only the nested classes can derive and Ascending and Descending stay the only
    /// values. The null cast picks the Image overload, attaching no image.
    /// </summary>
    private SortOrder(int value, string name, ResourceManager resourceManager)
      : base(value, name, resourceManager, (Image)null)
    {
    }
    #endregion

    #region Public Properties
    /// <summary>
    /// Sort row data in ascending order
    /// </summary>
    public static readonly SortOrder Ascending = new AscendingOrder();
    /// <summary>
    /// Sort row data in descending order
    /// </summary>
    public static readonly SortOrder Descending = new DescendingOrder();
    #endregion
  }
}
