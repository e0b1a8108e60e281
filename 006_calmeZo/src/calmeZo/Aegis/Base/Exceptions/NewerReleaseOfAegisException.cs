namespace calmeZo.Aegis.Base.Exceptions
{
  using System;

  /// <summary>
  /// Exception that is thrown when Aegis is trying to work with a staging database that was created with a newer 
  /// release of Aegis than is presently installed. It provides a human-readable name for the release version.
  /// 
  /// The minimum/maximum release versions of Aegis supported by this release can be found in the resource files under Versions.
  /// </summary>
  public partial class NewerReleaseOfAegisException : Exception
  {
    #region Public Fields
    /// <summary>
    /// Gets the name of the release of Aegis.
    /// </summary>
    public readonly string ReleaseName;
    #endregion

    public NewerReleaseOfAegisException(string releaseName)
    {
      ReleaseName = releaseName;
    }
  }
}
