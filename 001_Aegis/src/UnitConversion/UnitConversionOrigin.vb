' Lists where a unit conversion comes from: Inbuilt, ExternalAssembly or HDD. Being Friend, it is
' visible only inside this assembly.
Imports Aegis
Imports System.Reflection

Namespace Global.UnitConversion
''' <summary>
''' Origin for this unit conversion
''' </summary>
Friend Enum UnitConversionOrigin
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
    Inbuilt
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
    ExternalAssembly
    <Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
    HDD
End Enum
End Namespace
