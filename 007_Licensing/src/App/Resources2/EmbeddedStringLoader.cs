namespace App.Resources2
{
    /// <summary>
    /// The hidden string table that the obfuscator put in this assembly: the code asks it for its
    /// hidden strings by offset. The encoded table and its decoder are not part of these sources,
    /// and what they hide stays hidden: no hidden string is given back (every lookup yields an
    /// empty string, so a resource looked up under it is not found).
    /// </summary>
    internal static class EmbeddedStringLoader
    {
        internal static string LookupString(int offset)
        {
            return string.Empty;
        }
    }
}
