/*
 * Declares three members, Inbuilt, ExternalAssembly and HDD, each attributed to keep its declared
 * name.
 */
using System.Reflection;

namespace EncryptionHelpers
{
    internal enum StorageKind
    {
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        Inbuilt,
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        ExternalAssembly,
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        HDD
    }
}
