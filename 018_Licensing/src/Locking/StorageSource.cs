/*
 * Lists three storage sources, implicitly numbered 0, 1 and 2; reordering the members changes
 * those values.
 */
namespace Locking
{
    enum StorageSource
    {
            [System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        Inbuilt,
            [System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        ExternalAssembly,
            [System.Reflection.Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        HDD
    }
}
