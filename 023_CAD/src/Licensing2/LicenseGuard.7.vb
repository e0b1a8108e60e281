' Multiword unsigned arithmetic for a license provider, with numbers held as arrays of 32-bit
' words in which index 0 is the least significant word, plus sequential Ansi records for native
' interop. FileEntry embeds PairNode values, and each PairNode embeds two FixedName values, so the
' whole record marshals as one flat block. The BigMath routines are shared and stateless. Most
' return a new BigNumber; the two multiply-accumulate routines instead write into a
' caller-supplied product array. ModularInverse handles one-word moduli through ModularInverseWord
' and otherwise runs extended Euclid using MultiByteDivide and ModularReducer.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace Licensing2
Partial Friend Class LicenseGuard
    Inherits LicenseProvider
#Region "Structures"
    ''' <summary>
    ''' Field order and the fixed sizes below define the native layout, so reordering or resizing
    ''' any field changes every offset after it.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Friend Structure FileEntry
        Public Handle As IntPtr
        Public Kind As Integer
        ''' <summary>
        ''' ByValTStr keeps one slot for the terminating null, so at most 259 characters survive
        ''' marshaling and longer paths are cut.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public Path As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)> Public Label As String
        Public Stamp As UInteger
        ''' <summary>
        ''' The eight token bytes are stored inline in the record rather than behind a pointer.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> Public Token As Byte()
        Public Index As Integer
        Public Offset As UInteger
        Public Size As UInteger
        Public Owner As IntPtr
        ''' <summary>
        ''' PairNode is a Structure, so these five fields are full inline copies rather than links,
        ''' and changing one of them never affects another entry.
        ''' </summary>
        Public Left As PairNode
        Public Right As PairNode
        Public Parent As PairNode
        Public IsActive As Boolean
        Public Head As PairNode
        Public Tail As PairNode
        Public Width As Integer
        Public Height As Integer
    End Structure

    ''' <summary>
    ''' Each PairNode holds two 16-character names inline, so the record has a fixed size.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Friend Structure PairNode
        Public Address As IntPtr
        Public First As FixedName
        Public Second As FixedName
        Public Count As Integer
    End Structure

    ''' <summary>
    ''' Wraps a fixed 16-character Ansi string so that it can be nested by value inside other
    ''' records.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Friend Structure FixedName
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public Text As String
    End Structure
#End Region
#Region "Delegates"
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42")>
    Friend Delegate Sub ActivateCompletedEventHandler(ByVal sender As Object, ByVal e As ActivateCompletedEventArgs)
#End Region
    Partial Friend Class BigNumber
        Partial Private NotInheritable Class BigMath
            ''' <summary>
            ''' Builds a new number with each output word assembled from one input word, taken
            ''' wordShift positions higher, plus the low bits of the word above it.
            ''' </summary>
            Public Shared Function ShiftRight(ByVal value As BigNumber, ByVal bits As Integer) As BigNumber
                Dim wordShift As Integer
                Dim result As BigNumber
                Dim index As UInteger, word As UInteger, carry As UInteger
                If bits = 0 Then
                    Return New BigNumber(value)
                End If
                ' For example, bits = 37 gives wordShift 1 and bitShift 5.
                wordShift = bits >> 5
                Dim bitShift As Integer = bits And 31
                ' The loops below never write the top result word, and Normalize is called before
                ' returning.
                result = New BigNumber(NumberSign.Positive, value.Length - CUInt(wordShift) + 1UI)
                index = CUInt(result.Data.Length - 1)
                ' A separate copy path is needed because VB masks shift counts to five bits, so
                ' word << (32 - bits) would be word << 0 when bits is a nonzero multiple of 32.
                If bitShift = 0 Then
                    Do While index > 0UI
                        index -= 1UI
                        result.Data(CInt(index)) = value.Data(CInt(index) + wordShift)
                    Loop
                Else
                    ' Walking from high to low words, carry brings the bits dropped off the word
                    ' above into the top of this one. For example, with low-first words {0, 1} and
                    ' bits = 4, the high word gives 0 with carry &H10000000, so the low word
                    ' becomes &H10000000, which is 2^32 shifted right by 4.
                    carry = 0UI
                    Do While index > 0UI
                        index -= 1UI
                        word = value.Data(CInt(index) + wordShift)
                        result.Data(CInt(index)) = (word >> bits) Or carry
                        carry = word << (32 - bits)
                    Loop
                End If
                result.Normalize()
                Return result
            End Function

            ''' <summary>
            ''' Multiplies a number by one word using a 64-bit running carry, then puts the final
            ''' carry in the extra top word. For example, {&amp;HFFFFFFFF} times 2 gives
            ''' {&amp;HFFFFFFFE, 1}. The post-tested loop runs at least once, so value must have at
            ''' least one word.
            ''' </summary>
            Public Shared Function MultiplyByWord(ByVal value As BigNumber, ByVal factor As UInteger) As BigNumber
                Dim result As New BigNumber(NumberSign.Positive, value.Length + 1UI)
                Dim index As UInteger = 0UI
                Dim carry As ULong = 0UL
                Do
                    carry += CULng(value.Data(CInt(index))) * factor
                    result.Data(CInt(index)) = CUInt(carry And &HFFFFFFFFUL)
                    carry >>= 32
                    index += 1UI
                Loop While index < value.Length
                result.Data(CInt(index)) = CUInt(carry And &HFFFFFFFFUL)
                result.Normalize()
                Return result
            End Function

            ''' <summary>
            ''' Schoolbook multiplication that adds multiplicand times multiplier into product
            ''' starting at productOffset. Row i is shifted one word further, through productBase.
            ''' </summary>
            Public Shared Sub MultiplyAccumulate(ByVal multiplicand() As UInteger, ByVal multiplicandOffset As UInteger, ByVal multiplicandLength As UInteger, ByVal multiplier() As UInteger, ByVal multiplierOffset As UInteger, ByVal multiplierLength As UInteger, ByVal product() As UInteger, ByVal productOffset As UInteger)
                Dim xIndex As UInteger = multiplicandOffset
                Dim xEnd As UInteger = xIndex + multiplicandLength
                Dim yStart As UInteger = multiplierOffset
                Dim yEnd As UInteger = yStart + multiplierLength
                Dim productBase As UInteger = productOffset
                Do While xIndex < xEnd
                    ' Zero words add nothing to the product, so their whole row is skipped.
                    If multiplicand(CInt(xIndex)) <> 0UI Then
                        Dim carry As ULong = 0UL
                        Dim productIndex As UInteger = productBase
                        Dim yIndex As UInteger = yStart
                        Do While yIndex < yEnd
                            ' The worst case is (2^32-1)^2 + 2(2^32-1) = 2^64-1, so one ULong
                            ' always holds the product, the existing word and the carry.
                            carry += CULng(multiplicand(CInt(xIndex))) * multiplier(CInt(yIndex)) + product(CInt(productIndex))
                            product(CInt(productIndex)) = CUInt(carry And &HFFFFFFFFUL)
                            carry >>= 32
                            yIndex += 1UI
                            productIndex += 1UI
                        Loop
                        ' The word above each row is assigned, not added, so product must hold
                        ' zero from that position upward for the total to be correct.
                        If carry <> 0UL Then
                            product(CInt(productIndex)) = CUInt(carry And &HFFFFFFFFUL)
                        End If
                    End If
                    xIndex += 1UI
                    productBase += 1UI
                Loop
            End Sub

            ''' <summary>
            ''' Works like MultiplyAccumulate but keeps only the lowest productLimit words starting
            ''' at productOffset, and drops every partial product and carry that would land at or
            ''' beyond that bound.
            ''' </summary>
            Public Shared Sub MultiplyAccumulateRange(ByVal multiplicand() As UInteger, ByVal multiplicandOffset As Integer, ByVal multiplicandLength As Integer, ByVal multiplier() As UInteger, ByVal multiplierOffset As Integer, ByVal multiplierLength As Integer, ByVal product() As UInteger, ByVal productOffset As Integer, ByVal productLimit As Integer)
                Dim xIndex As UInteger = CUInt(multiplicandOffset)
                Dim xEnd As UInteger = xIndex + CUInt(multiplicandLength)
                Dim yStart As UInteger = CUInt(multiplierOffset)
                Dim yEnd As UInteger = yStart + CUInt(multiplierLength)
                Dim productBase As UInteger = CUInt(productOffset)
                ' productEnd stays fixed while productBase moves up, so each later row has room
                ' for one word fewer.
                Dim productEnd As UInteger = productBase + CUInt(productLimit)
                Do While xIndex < xEnd
                    If multiplicand(CInt(xIndex)) <> 0UI Then
                        Dim carry As ULong = 0UL
                        Dim productIndex As UInteger = productBase
                        Dim yIndex As UInteger = yStart
                        Do While yIndex < yEnd AndAlso productIndex < productEnd
                            carry += CULng(multiplicand(CInt(xIndex))) * multiplier(CInt(yIndex)) + product(CInt(productIndex))
                            product(CInt(productIndex)) = CUInt(carry And &HFFFFFFFFUL)
                            carry >>= 32
                            yIndex += 1UI
                            productIndex += 1UI
                        Loop
                        If carry <> 0UL Then
                            If productIndex < productEnd Then
                                product(CInt(productIndex)) = CUInt(carry And &HFFFFFFFFUL)
                            End If
                        End If
                    End If
                    xIndex += 1UI
                    productBase += 1UI
                Loop
            End Sub

            ''' <summary>
            ''' Runs Euclid's algorithm on whole numbers until the remainder fits in one word. It
            ''' then finishes with binary GCD on 32-bit words.
            ''' </summary>
            Public Shared Function GreatestCommonDivisor(ByVal first As BigNumber, ByVal second As BigNumber) As BigNumber
                Dim current As BigNumber = first
                Dim other As BigNumber = second
                Dim previous As BigNumber = other
                ' Each step replaces the pair (other, current) with (current, other Mod current).
                Do While current.Length > 1UI
                    previous = current
                    current = other Mod current
                    other = previous
                Loop
                ' A zero remainder means the divisor before it is the GCD. This includes a zero
                ' first argument, where the result is second.
                If current = 0UI Then
                    Return previous
                End If
                Dim lowCurrent As UInteger = current.Data(0)
                ' The GCD divides current, so other can first be reduced below it, which lets the
                ' rest of the work use one word.
                Dim lowOther As UInteger = other Mod lowCurrent
                Dim shift As Integer = 0
                ' Shared factors of two are removed here and counted in shift, then restored at
                ' the end.
                Do While ((lowOther Or lowCurrent) And 1UI) = 0UI
                    lowOther >>= 1
                    lowCurrent >>= 1
                    shift += 1
                Loop
                ' Both values are made odd, and then the larger is replaced by half their even
                ' difference. For gcd(12, 18) the values become 12 and 6, shift is 1, then 6 and
                ' 3, and the loop gives 3, so the result is 3 << 1 = 6.
                Do While lowOther <> 0UI
                    Do While (lowOther And 1UI) = 0UI
                        lowOther >>= 1
                    Loop
                    Do While (lowCurrent And 1UI) = 0UI
                        lowCurrent >>= 1
                    Loop
                    If lowOther >= lowCurrent Then
                        lowOther = (lowOther - lowCurrent) >> 1
                    Else
                        lowCurrent = (lowCurrent - lowOther) >> 1
                    End If
                Loop
                Return CType(lowCurrent << shift, BigNumber)
            End Function

            ''' <summary>
            ''' Extended Euclid on one-word values, tracking coefficient magnitudes only. For value
            ''' 3 and modulus 7, modCoefficient becomes 2 and modRemainder becomes 1, so 7 - 2 = 5
            ''' is returned, and 3 * 5 = 15 ≡ 1 (mod 7).
            ''' </summary>
            Public Shared Function ModularInverseWord(ByVal value As BigNumber, ByVal modulus As UInteger) As UInteger
                Dim modRemainder As UInteger = modulus
                Dim valueRemainder As UInteger = value Mod modulus
                Dim modCoefficient As UInteger = 0UI
                Dim valueCoefficient As UInteger = 1UI
                Do While valueRemainder <> 0UI
                    If valueRemainder = 1UI Then
                        Return valueCoefficient
                    End If
                    ' The two coefficients have opposite signs, so both are kept as unsigned
                    ' magnitudes and grown by addition.
                    modCoefficient += modRemainder \ valueRemainder * valueCoefficient
                    modRemainder = modRemainder Mod valueRemainder
                    If modRemainder = 0UI Then
                        Exit Do
                    End If
                    If modRemainder = 1UI Then
                        ' The coefficient paired with modRemainder is negative, so it is turned
                        ' into its positive residue.
                        Return modulus - modCoefficient
                    End If
                    valueCoefficient += valueRemainder \ modRemainder * modCoefficient
                    valueRemainder = valueRemainder Mod modRemainder
                Loop
                ' Zero is returned when value is a multiple of modulus or when the two share a
                ' factor, so no inverse exists.
                Return 0UI
            End Function

            ''' <summary>
            ''' Extended Euclid on multiword numbers, with every coefficient combined through
            ''' ModularReducer.Difference for this modulus.
            ''' </summary>
            Public Shared Function ModularInverse(ByVal value As BigNumber, ByVal modulus As BigNumber) As BigNumber
                ' One-word moduli take the cheaper word routine, which returns 0 instead of
                ' throwing when there is no inverse.
                If modulus.Length = 1UI Then
                    Return CType(ModularInverseWord(value, modulus.Data(0)), BigNumber)
                End If
                Dim coefficients As BigNumber() = {CType(0, BigNumber), CType(1, BigNumber)}
                Dim quotients(1) As BigNumber
                Dim remainders As BigNumber() = {CType(0, BigNumber), CType(0, BigNumber)}
                Dim stepCount As Integer = 0
                Dim dividend As BigNumber = modulus
                Dim divisor As BigNumber = value
                Dim reducer As New ModularReducer(modulus)
                Do While divisor <> 0UI
                    ' Coefficient updates run one division behind the remainders, so quotients(0)
                    ' is the quotient from two divisions back, and the first two passes only
                    ' divide.
                    If stepCount > 1 Then
                        Dim nextCoefficient As BigNumber = reducer.Difference(coefficients(0), coefficients(1) * quotients(0))
                        coefficients(0) = coefficients(1)
                        coefficients(1) = nextCoefficient
                    End If
                    Dim quotientAndRemainder As BigNumber() = MultiByteDivide(dividend, divisor)
                    quotients(0) = quotients(1)
                    quotients(1) = quotientAndRemainder(0)
                    remainders(0) = remainders(1)
                    remainders(1) = quotientAndRemainder(1)
                    dividend = divisor
                    divisor = quotientAndRemainder(1)
                    stepCount += 1
                Loop
                ' remainders(0) is the last nonzero remainder, which is the GCD. Any value other
                ' than 1 means no inverse. A zero value never enters the loop and also throws
                ' here.
                If remainders(0) <> 1UI Then
                    Throw New ArithmeticException(Features.StringLookup.sn(1388))
                End If
                ' Applies the update that is still pending. With value 3 and modulus 7, the
                ' divisions give quotients 2 and 3, so this returns Difference(0, 1 * 2).
                Return reducer.Difference(coefficients(0), coefficients(1) * quotients(0))
            End Function
        End Class
    End Class

End Class
End Namespace
