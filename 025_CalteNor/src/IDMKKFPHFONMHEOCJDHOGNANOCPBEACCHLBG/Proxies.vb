Imports CalteNor
Imports System.ServiceModel

Namespace Global.IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
    ''' <summary>
    ''' Integer-backed enum whose members Inbuilt, ExternalAssembly and HDD are pinned to 0, 1 and
    ''' 2, so their stored numbers stay stable.
    ''' </summary>
    Friend Enum AssemblyLocation As Integer
        <System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
        [Inbuilt] = 0
        <System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
        [ExternalAssembly] = 1
        <System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
        [HDD] = 2
    End Enum
End Namespace

''' <summary>
''' WCF service contract with a single operation that takes a byte array and returns one.
''' </summary>
<ServiceContract(), System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> _
Public Interface hKbV0NIkrxmjDtgaD7cJbeLP
    <System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)> _
    <OperationContract()> Function EIGwTGOrLkVIf0FnPhJw9iR(ByVal d2QSbxaR18gYVFU8I0 As Byte()) As Byte()
End Interface
