namespace Resources
{
    /// <summary>
    /// The string table that the obfuscator put in this assembly: the code asks it for its hidden
    /// strings by offset. The encoded table and its decoder are not part of these sources, and what
    /// they hide stays hidden, so no hidden string is given back: every lookup yields null.
    /// </summary>
    internal static class EncryptedStringTable
    {
        internal static string LookupString(int offset)
        {
            return null;
        }
    }
}
