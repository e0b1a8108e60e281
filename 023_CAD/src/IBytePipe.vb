Imports System.ServiceModel
Imports System.Reflection
''' <summary>
''' WCF service contract whose single operation lets a client and a host exchange raw byte arrays.
''' </summary>
<Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
<ServiceContract>
Public Interface IBytePipe
    ''' <summary>
    ''' The operation is not one-way, so each call sends one array and waits for the reply array.
    ''' </summary>
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
    <OperationContract()>
    Function ProcessBytes(data As Byte()) As Byte()
End Interface
