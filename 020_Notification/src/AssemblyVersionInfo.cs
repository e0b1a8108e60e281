/// <summary>
/// Holds the version number, release label, year and release date as compile-time string constants.
/// </summary>
static class AssemblyVersionInfo
{
    public const string Version = "5.1.0.1772";
    public const string VersionLabel = "2021.1";
    public const string CurrentYear = "2021";
    public const string ReleaseDate = "2021-04-12";
}
