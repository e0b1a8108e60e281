' Enumerates the sources a license key may come from, numbered from zero: built in, another
' assembly, or the hard disk.
Imports System.Reflection
Namespace Licensing
Friend Enum KeySource
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
    Inbuilt = 0

    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
    ExternalAssembly

    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
    HDD
End Enum
End Namespace
