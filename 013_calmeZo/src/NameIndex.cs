/*
 * Declares a static name-to-int dictionary that starts null, and a WCF service contract with one
 * operation that maps a byte array to a byte array.
 */
using System.Collections.Generic;
using System.Reflection;
using System.ServiceModel;

internal class NameIndex
{
    internal static Dictionary<string, int> IndexByName = null;
}

[ServiceContract]
[Obfuscation(Exclude = true, StripAfterObfuscation = false)]
public interface IBinaryTransformService
{
    [OperationContract]
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    byte[] TransformBytes(byte[] data);
}
