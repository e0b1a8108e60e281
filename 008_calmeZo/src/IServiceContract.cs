/*
 * Declares a WCF service contract with one operation that takes and returns byte arrays.
 */
using calmeZo.GlobalResources;
using System.Reflection;
using System.ServiceModel;

[ServiceContract]
[Obfuscation(StripAfterObfuscation = false, Exclude = true)]
public interface IServiceContract
{
    [OperationContract]
    [Obfuscation(StripAfterObfuscation = false, Exclude = true)]
    byte[] processServiceRequest(byte[] pInArray);
}
