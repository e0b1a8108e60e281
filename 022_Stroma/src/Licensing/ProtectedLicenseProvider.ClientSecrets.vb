' Holds a modular arithmetic routine nested inside LargeNumber, plus interop types for the license
' provider. ComputePower runs a Euclidean division loop over a modulus and a value. It keeps only
' the last two quotients, remainders and coefficients, and combines coefficients through a
' ModularContext built on the modulus. NativeEntryRecord, RegionBounds and LabelRecord form one
' nested layout whose fixed-size buffers are set by MarshalAs.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.CodeDom.Compiler

Namespace Licensing
Partial Friend Class ProtectedLicenseProvider
    Inherits LicenseProvider

    Partial Friend Class LargeNumber

        Partial Private NotInheritable Class NumberMath

            Public Shared Function ComputePower(ByVal value As LargeNumber, ByVal modulus As LargeNumber) As LargeNumber
                ' When the modulus's IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH is 1, the loop is
                ' skipped and the result comes from OOEECHFNKGGGKCFNOALDDNEBJGFDBEKANMKI with the
                ' first FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG entry.
                If modulus.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH = 1UI Then
                    Return CType(OOEECHFNKGGGKCFNOALDDNEBJGFDBEKANMKI(value, modulus.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(0)), LargeNumber)
                End If

                Dim coefficients As LargeNumber() = New LargeNumber(1) {}
                coefficients(0) = 0
                coefficients(1) = 1
                Dim quotients As LargeNumber() = New LargeNumber(1) {}
                Dim remainders As LargeNumber() = New LargeNumber(1) {}
                remainders(0) = 0
                remainders(1) = 0
                ' Division starts with the modulus over the value. A zero value skips the loop,
                ' which leaves remainders(0) at 0, so the method throws.
                Dim stepIndex As Integer = 0
                Dim dividend As LargeNumber = modulus
                Dim divisor As LargeNumber = value
                Dim context As New ModularContext(modulus)

                While divisor <> 0UI
                    ' Coefficients are updated only from the third division on, once quotients(0)
                    ' holds a real quotient rather than Nothing.
                    If stepIndex > 1 Then
                        Dim nextCoefficient As LargeNumber = context.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE(coefficients(0), coefficients(1) * quotients(0))
                        coefficients(0) = coefficients(1)
                        coefficients(1) = nextCoefficient
                    End If

                    Dim division As LargeNumber() = CMFAAIDAABDOABJNMMKLICPMJLEIGNGMMPNM(dividend, divisor)
                    quotients(0) = quotients(1)
                    quotients(1) = division(0)
                    remainders(0) = remainders(1)
                    remainders(1) = division(1)
                    dividend = divisor
                    divisor = division(1)
                    stepIndex += 1
                End While

                ' When the loop ends, remainders(0) is the last nonzero remainder. For value 3 and
                ' modulus 7, dividing 7 by 3 gives 2 remainder 1, then 3 by 1 gives 3 remainder 0.
                ' So remainders(0) is 1, and the result is the context call on 0 and 1*2.
                If remainders(0) <> 1UI Then
                    Throw New ArithmeticException(Global.d.ControlResources.lg(1004))
                End If

                Return context.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE(coefficients(0), coefficients(1) * quotients(0))
            End Function

        End Class

    End Class

    ''' <summary>
    ''' Structures are laid out sequentially by default, so field order and the SizeConst values fix
    ''' the unmanaged shape. ByValTStr strings longer than their buffer are cut short.
    ''' </summary>
    Friend Structure NativeEntryRecord
        Public Handle As IntPtr
        Public Usage As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public ExeName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)> _
        Public ModuleName As String
        Public Priority As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Public Reserved As Byte()
        Public ParentId As Integer
        Public ThreadCount As UInteger
        Public HeapId As UInteger
        Public ModuleHandle As IntPtr
        Public PrimaryBounds As RegionBounds
        Public SecondaryBounds As RegionBounds
        Public TertiaryBounds As RegionBounds
        Public IsActive As Boolean
        Public Extent As RegionBounds
        Public Limit As RegionBounds
        Public Width As Integer
        Public Height As Integer
    End Structure

    ''' <summary>
    ''' Embeds two LabelRecord values in place, each holding a 16-character buffer.
    ''' </summary>
    Friend Structure RegionBounds
        Public Anchor As IntPtr
        Public Start As LabelRecord
        Public [End] As LabelRecord
        Public Depth As Integer
    End Structure

    <GeneratedCode("wsdl", "2.0.50727.42")> _
    Friend Delegate Sub ActivateCompletedEventHandler(ByVal sender As Object, ByVal e As ActivateCompletedEventArgs)

    Friend Structure LabelRecord
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Public Label As String
    End Structure

End Class
End Namespace
