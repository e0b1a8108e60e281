/*
 * Lists three storage kinds: Inbuilt, ExternalAssembly and HDD.
 */
using System.Reflection;

namespace Licensing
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
