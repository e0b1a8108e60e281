/*
 * Checks the release bookkeeping of the Base assembly: which project versions still open, the
 * exception and release name for a newer one, how version numbers map to release names and how
 * releases are listed. It also checks how localized enumerations convert to and from their display
 * names.
 */
using System.Linq;
using calmeZo.Aegis.Base.Enumerations;
using calmeZo.Aegis.Base.Exceptions;
using calmeZo.Aegis.Base.Versions;
using calmeZo.Utilities.Enumerations;
using Xunit;
using Version = calmeZo.Aegis.Base.Version;

namespace Tests.AegisBase
{
    public class ReleasesTests
    {
        [Fact]
        public void AProjectOfThisOrAnOlderReleaseOpens()
        {
            // Pinning Current means this test must change whenever the current release moves; the
            // two calls after it need no assert, as the test passes only if neither throws.
            Assert.Equal(Version.Aegis_2023_2, Releases.Current);
            Releases.CheckForFutureReleaseOfAegis((int)Version.Aegis_2023_2, AegisRelease.GetReleaseName((int)Version.Aegis_2023_2));
            Releases.CheckForFutureReleaseOfAegis((int)Version.Aegis_2021_2, "2021.2");
        }

        [Fact]
        public void AProjectOfANewerReleaseIsRefusedWithItsReleaseName()
        {
            // One past the current version is the smallest newer one, and the exception is
            // expected to carry the release name given with the call.
            var ex = Assert.Throws<NewerReleaseOfAegisException>(() => Releases.CheckForFutureReleaseOfAegis((int)Version.Aegis_2023_2 + 1, "2024.1"));
            Assert.Equal("2024.1", ex.ReleaseName);
        }

        [Fact]
        public void ReleaseNamesComeFromTheVersionsTable()
        {
            Assert.Equal("2022.5", AegisRelease.GetReleaseName(81));
            // A number with no entry in the table gives "Unknown" rather than an exception.
            Assert.Equal("Unknown", AegisRelease.GetReleaseName(5));
            // All() is expected newest first, with only the current release marked in its text,
            // and without the MostRecent entry.
            var releases = Releases.All().ToList();
            Assert.Equal(Version.Aegis_2023_2, releases[0].Version);
            Assert.Equal(Version.Aegis_2023_1, releases[1].Version);
            Assert.Equal("2023.2 current", releases[0].ToString());
            Assert.Equal("2023.1", releases[1].ToString());
            Assert.DoesNotContain(releases, r => r.Version == Version.MostRecent);
        }
    }

    public class EnumerationTests
    {
        [Fact]
        public void TheTypeConverterListsAndReadsTheLocalizedNames()
        {
            var converter = new LocalizedEnumerationTypeConverter<SortRingsBy>();
            // The standard values are the display names, in this order, not the str_ names.
            Assert.Equal(new[] { "Distance from start of reference line", "Ring Name" }, converter.GetStandardValues(null).Cast<string>());
            // Assert.Same shows that converting a display name yields the very instance held by
            // SortRingsBy.RingName, and the next line shows a str_ name gives null.
            Assert.Same(SortRingsBy.RingName, converter.ConvertFrom(null, null, "Ring Name"));
            Assert.Null(converter.ConvertFrom(null, null, "str_Ring_Name"));
            Assert.Equal("Closest to Reference Line", CenterHolesOn.ReferenceLine.ToString());
            Assert.True(SortOrder.Descending == LocalizedEnumeration.FromLocalizedName<SortOrder>("Descending"));
            Assert.True(SortOrder.Ascending != SortOrder.Descending);
        }
    }
}
