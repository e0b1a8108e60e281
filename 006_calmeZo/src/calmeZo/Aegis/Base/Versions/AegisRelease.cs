using calmeZo.GlobalResources;
using Localizable = calmeZo.GlobalResources.Localizable;
using Nonlocalizable = calmeZo.GlobalResources.Nonlocalizable;
using System;

namespace calmeZo.Aegis.Base.Versions
{
  /// <summary>
  /// Defines a release of Aegis, as identified by version number.
  /// </summary>
  public class AegisRelease
  {
    #region Constructor --------------------------------------------------
    /// <summary>
    /// Creates an instance of <see cref="AegisRelease"/>.
    /// </summary>
    /// <param name="version">
    /// The <see cref="Version"/> that will be used to identify this release.
    /// </param>
    internal AegisRelease(Version version)
    {
      this.version = version;
    }
    #endregion

    #region Public properties --------------------------------------------
    /// <summary>
    /// Gets the <see cref="Version"/> that identifies this release.
    /// </summary>
    public Version Version
    {
      get
      {
        return version;
      }
    }
    #endregion

    #region Static methods -----------------------------------------------
    /// <summary>
    /// Gets the name of an Aegis release, given the integer that represents it.
    /// </summary>
    /// <param name="integerReleaseNumber">The number that represents the release.</param>
    /// <returns>The name of the Aegis release, or "Unknown" if it can't be determined.</returns>
    public static string GetReleaseName(int integerReleaseNumber)
    {
      // Enum.IsDefined only passes integers that name a Version member, so the cast below never
      // yields an unnamed value whose name would be a bare number.
      if (!Enum.IsDefined(typeof(Version), integerReleaseNumber))
      {
        return Nonlocalizable.Versions.str_Unknown;
      }

      Version version = (Version)integerReleaseNumber;
      return AegisRelease.GetReleaseName(version);
    }

    /// <summary>
    /// Gets the name of an Aegis release, given its ReleaseEnum value.
    /// </summary>
    /// <param name="aegisReleaseEnum">The ReleaseEnum that corresponds to the release.</param>
    /// <returns>The name of the Aegis release, or "Unknown" if it can't be determined.</returns>
    public static string GetReleaseName(Version aegisReleaseEnum)
    {
      // The resource key is the member name, so a renamed Version member needs a matching resource
      // entry; without one the localized "Unknown" text is returned instead of null.
      return Nonlocalizable.Versions.ResourceManager.GetString(aegisReleaseEnum.ToString())
          ?? Localizable.Common.str_Unknown;
    }
    #endregion

    #region Overridden members -------------------------------------------
    /// <summary>
    /// Provides a rich description of this release.
    /// </summary>
    /// <returns>
    /// If this instance corresponds to current version of Aegis
    /// the release name followed by " (current)". Otherwise,
    /// just returns the release name.
    /// </returns>
    public override string ToString()
    {
      string releaseName = null;

      // Releases.Current never returns MostRecent, so an instance made from MostRecent never gets
      // the current suffix.
      if (this.Version == Releases.Current)
      {
        releaseName = AegisRelease.GetReleaseName(this.Version);
        releaseName += " " + Localizable.Common.str_current;
      }
      else
      {
        releaseName = AegisRelease.GetReleaseName(this.Version);
      }

      return releaseName;
    }
    #endregion

    #region Private data members -----------------------------------------
    private readonly Version version;
    #endregion
  }
}
