/*
 * Lists three license sources with fixed values 0, 1 and 2, which code storing them as numbers
 * depends on.
 */
using System.Reflection;

namespace IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
{
  internal enum LicenseSource
  {
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    Inbuilt = 0,
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    ExternalAssembly = 1,
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    HDD = 2
  }
}
