using System.Reflection;
using System.ServiceModel;

[ServiceContract]
[Obfuscation(Exclude = true, StripAfterObfuscation = false)]
public interface IBlobTransform
{
    [OperationContract]
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    byte[] Transform(byte[] data);
}
