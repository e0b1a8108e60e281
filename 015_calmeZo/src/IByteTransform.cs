    /*
     * Declares a WCF service contract with one operation, which takes a byte array and returns a
     * byte array.
     */
    using System.ServiceModel;
    using System.Reflection;

    [ServiceContract]
    [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
    public interface IByteTransform
    {
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        [OperationContract]
        byte[] ProcessBytes(byte[] d2QSbxaR18gYVFU8I0);
    }
