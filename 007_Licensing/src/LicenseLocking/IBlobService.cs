/*
 * Declares the WCF service contract used by the licensing calls, with one operation that takes and
 * returns a byte array. Also declares a static string-to-int map and an enum of three storage
 * kinds.
 */
using System.Collections.Generic;
using System.ServiceModel;

internal class NameIndex
{
    /// <summary>
    /// Has no initializer, so it stays null until something assigns it.
    /// </summary>
    internal static Dictionary<string, int> Entries;
}

[ServiceContract]
[System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
public interface IBlobService
{
    [System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    [OperationContract]
    byte[] ProcessBlob(byte[] data);
}

namespace LicenseLocking
{
    /// <summary>
    /// The explicit values 0, 1 and 2 keep the stored numbers fixed even if the members are
    /// reordered.
    /// </summary>
    internal enum StorageKind
    {
        [System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        Inbuilt = 0,
        [System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        ExternalAssembly = 1,
        [System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        HardDisk = 2
    }
}
