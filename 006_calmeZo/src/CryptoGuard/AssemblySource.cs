using System.Reflection;

namespace CryptoGuard
{
    internal enum AssemblySource
    {
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        Inbuilt = 0,
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        ExternalAssembly = 1,
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        HDD = 2
    }
}
