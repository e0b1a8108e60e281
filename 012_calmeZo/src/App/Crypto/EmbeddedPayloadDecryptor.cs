namespace App.Crypto
{
    /// <summary>
    /// The hidden string table and guard that the obfuscator put in this assembly: the code asks it
    /// for its hidden strings and guard values by offset. The encoded table and its decoder are not
    /// part of these sources, and what they hide stays hidden: no hidden string is given back (every
    /// lookup yields null) and no guard holds (every guard yields false).
    /// </summary>
    internal static class EmbeddedPayloadDecryptor
    {
        internal static bool DecryptEmbeddedPayload(int offset)
        {
            return false;
        }

        internal static string DecryptString(int offset)
        {
            return null;
        }
    }
}
