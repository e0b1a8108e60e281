namespace calmeZo.Aegis.Base.Versions
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using calmeZo.Aegis.Base.Exceptions;
  using Version = calmeZo.Aegis.Base.Version;

  /// <summary>
  /// Contains a collection of Aegis releases.
  /// </summary>
  public class Releases
  {
    #region Construction and initialization ------------------------------

    /// <summary>
    /// Default constructor.
    /// </summary>
    public Releases ()
    {
    }
    #endregion

    #region Public properties --------------------------------------------
    public static Version Current
    {
      get
      {
        // Enum.GetValues returns members sorted by value, so this is the highest-valued release
        // other than MostRecent. Last throws if Version has no other member.
        return ( from Version release
                 in (IEnumerable<Version>)Enum.GetValues ( typeof ( Version ) )
                 where release != Version.MostRecent
                 select release ).Last ();
      }
    }
    #endregion

    /// <summary>
    /// Gets all the releases of Aegis in reverse order.
    /// </summary>
    public static IEnumerable<AegisRelease> All ()
    {
      // MostRecent is left out; after the Reverse below the highest-valued release comes first.
      IEnumerable<AegisRelease> supportedReleases = from Version release
                                                    in Enum.GetValues ( typeof ( Version ) ).Cast<Version> ().ToList ()
                                                    where release != Version.MostRecent
                                                    select new AegisRelease ( release );

      return supportedReleases.Reverse ();
    }

    /// <summary>
    /// Check whether the release of Aegis is newer than the version
    /// Aegis currently supports.
    /// </summary>
    /// <param name="releaseNumber">The current release of Aegis.</param>
    public static void CheckForFutureReleaseOfAegis ( int releaseNumber , string releaseName )
    {
      // Only numbers above Current are rejected; data from the current or any older release passes
      // without error.
      if ( releaseNumber > ( int )Releases.Current )
      {
        throw new NewerReleaseOfAegisException ( releaseName );
      }
    }
  }
}
