/*
 * Declares a WCF service contract with one operation that maps bytes to bytes.
 */
using System.Reflection;
using System.ServiceModel;

[Obfuscation(Exclude = true, StripAfterObfuscation = false)]
[ServiceContract]
public interface IDataTransform
{
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    [OperationContract]
    byte[] Transform(byte[] data);
}
