/*
 * Lists the three places a key can come from: built in, an external assembly, or the local disk.
 */
using System.Reflection;

namespace SyncHelpers

{
    internal enum KeySourceKind
    {
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        Inbuilt,
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        ExternalAssembly,
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        LocalDisk
    }
}
