''' <summary>
''' Service contract with one operation that takes a byte array and returns a byte array, exposed
''' through WCF.
''' </summary>
<System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
<System.ServiceModel.ServiceContract()>
Public Interface IPayloadService
    <System.ServiceModel.OperationContract(),
    System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
    Function Process(ByVal payload As Byte()) As Byte()
End Interface
