' Multi-word unsigned integer arithmetic for the licensing class ca, kept as shared helpers nested
' inside the big-integer type HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH: right shift, multiply by one
' word, schoolbook multiply-accumulate into word arrays, GCD, and modular inverse. The helpers
' read the type's word array FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG and its length field
' IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH, build results with the (sign, length) constructor, and
' call GIJCAKMBIMLKKBMDDEOINACJEHANEKMIMCAH on a result before returning it. The modular inverse
' depends on the GCD-style division helper and on a reducer object built from the modulus. The
' rest of the file declares interop structures with fixed inline buffers, two attribute types, an
' event-style delegate, and an entry point that makes two ca calls under one lock.
Imports CalteNor
Imports System.Runtime.InteropServices
Imports DFBAKIHAIDJMOKIKFJECDPJKPNLHOKEIAJFD
Imports AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP
Imports IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG

Namespace Global.a
Partial Friend Class ca
    Inherits System.ComponentModel.LicenseProvider
#Region "授權模組啟用專用"
    Partial Friend Class HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH

        Partial Private NotInheritable Class FHPFJGCOGIMOBIFDCDBHPEOABJHLKEAHCKGK

            ''' <summary>
            '''向右逐位移指定位數
            ''' </summary>
            Public Shared Function EMJLLOGMMMIBOHJBBLCEJBIKHIIPPPLDIDAF(ByVal value As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH, ByVal shift As Integer) As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
                ' A zero shift returns a new instance built from value, which keeps both the bit
                ' loop and the word loop from running.
                If shift = 0 Then
                    Return New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(value)
                End If
                ' The shift is split into whole 32-bit words and leftover bits; for example shift
                ' 37 gives wordShift 1 and bitShift 5.
                Dim wordShift As Integer = shift >> 5
                Dim bitShift As Integer = shift And 31
                ' The result is sized to the source length minus the dropped words plus one, so
                ' wordShift must not exceed the length plus one or the UInteger subtraction cannot
                ' be formed.
                Dim result As New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH.BKEBEAKADJADEICJFEDKEFDEAGHJHOOHLLFB.positive, value.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH - CUInt(wordShift) + 1UI)
                ' Starts from the array's own length, and the loops below decrement before
                ' writing, so the top slot of the result is left as the constructor set it.
                Dim index As UInteger = CUInt(result.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG.Length - 1)
                ' Zero bit shifts get their own loop because VB masks UInteger shift counts to
                ' 0..31, so word << (32 - 0) would shift by 0 and corrupt the carry.
                If bitShift <> 0 Then
                    Dim carry As UInteger = 0UI
                    ' Runs from the most significant word downward so that the bits falling off
                    ' each higher word can be carried into the next lower one.
                    Do While index > 0UI
                        index -= 1UI
                        Dim word As UInteger = value.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(index + wordShift)
                        result.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(index) = (word >> bitShift) Or carry
                        ' Keeps the low bitShift bits of this word, moved to the top of a 32-bit
                        ' value, to be ORed into the next lower result word.
                        carry = word << (32 - bitShift)
                    Loop
                Else
                    Do While index > 0UI
                        index -= 1UI
                        result.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(index) = value.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(index + wordShift)
                    Loop
                End If
                result.GIJCAKMBIMLKKBMDDEOINACJEHANEKMIMCAH()

                Return result
            End Function

            Public Shared Function JGDGHLCEDCDGJMDKPLGDLGFILAKEJJCHHKEB(ByVal value As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH, ByVal multiplier As UInteger) As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
                ' One word longer than the input so the final carry always has a slot.
                Dim result As New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH.BKEBEAKADJADEICJFEDKEFDEAGHJHOOHLLFB.positive, value.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH + 1UI)
                Dim index As UInteger = 0UI
                Dim carry As ULong = 0UL
                ' A post-test loop, so word 0 is read even when the length field is 0.
                Do
                    ' Cannot overflow: the largest step is (2^32-1)*(2^32-1) + (2^32-1), below
                    ' 2^64; for example 0xFFFFFFFF * 2 stores 0xFFFFFFFE and carries 1.
                    carry += CULng(value.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(index)) * CULng(multiplier)
                    result.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(index) = CUInt(carry And UInteger.MaxValue)
                    carry >>= 32
                    index += 1UI
                Loop While index < value.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH
                ' After the loop index equals the input length, so the leftover carry becomes the
                ' extra top word.
                result.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(index) = CUInt(carry)
                result.GIJCAKMBIMLKKBMDDEOINACJEHANEKMIMCAH()
                Return result
            End Function
            ''' <summary>
            '''數學模組,應用64位模擬結果,需要注意的是必須確保模擬結果小於2^64
            ''' </summary>
            Public Shared Sub LCIPPILBKEIHGNAIGHNCMFCPEAJFCBBHGAMP(ByVal source() As UInteger, ByVal sourceStart As UInteger, ByVal sourceLength As UInteger, ByVal multiplier() As UInteger, ByVal multiplierStart As UInteger, ByVal multiplierLength As UInteger, ByVal result() As UInteger, ByVal resultStart As UInteger)
                ' Adds source[i]*multiplier[j] into result[resultStart+i+j] for each pair, so
                ' result must hold sourceLength + multiplierLength words from resultStart.
                Dim sourceIndex As UInteger = sourceStart
                Dim sourceEnd As UInteger = sourceIndex + sourceLength
                Dim multiplierFirst As UInteger = multiplierStart
                Dim multiplierEnd As UInteger = multiplierFirst + multiplierLength
                Dim resultIndex As UInteger = resultStart
                Do While sourceIndex < sourceEnd
                    ' A zero source word adds nothing to its row, so the row is skipped, though
                    ' resultIndex still advances below.
                    If source(sourceIndex) <> 0UI Then
                        Dim carry As ULong = 0UL
                        Dim target As UInteger = resultIndex
                        Dim multiplierIndex As UInteger = multiplierFirst
                        Do While multiplierIndex < multiplierEnd
                            ' Even with a full carry and a full result word the sum peaks at
                            ' exactly 2^64-1, so the ULong never wraps.
                            carry += CULng(source(sourceIndex)) * CULng(multiplier(multiplierIndex)) + result(target)
                            result(target) = CUInt(carry And UInteger.MaxValue)
                            carry >>= 32
                            multiplierIndex += 1UI
                            target += 1UI
                        Loop
                        If carry <> 0UL Then
                            ' Stored, not added: each earlier row's final carry went one slot
                            ' lower, so this slot must start at zero for the product to be right.
                            result(target) = CUInt(carry)
                        End If
                    End If
                    sourceIndex += 1UI
                    ' Moving the row start up one word per source word gives each partial product
                    ' its 32-bit position.
                    resultIndex += 1UI
                Loop
            End Sub

            Public Shared Sub COHOIGJMNIBKHIKFAJKMKKFELKFGKECGHOCO(ByVal source() As UInteger, ByVal sourceStart As Integer, ByVal sourceLength As Integer, ByVal multiplier() As UInteger, ByVal multiplierStart As Integer, ByVal multiplierLength As Integer, ByVal result() As UInteger, ByVal resultStart As Integer, ByVal resultLength As Integer)
                Dim sourceIndex As UInteger = CUInt(sourceStart)
                Dim sourceEnd As UInteger = sourceIndex + CUInt(sourceLength)
                Dim multiplierFirst As UInteger = CUInt(multiplierStart)
                Dim multiplierEnd As UInteger = multiplierFirst + CUInt(multiplierLength)
                Dim resultIndex As UInteger = CUInt(resultStart)
                ' Same schoolbook product as the routine above, but every write is limited to
                ' resultLength words, so only the low words of the product are kept.
                Dim resultEnd As UInteger = resultIndex + CUInt(resultLength)

                Do While sourceIndex < sourceEnd
                    If source(sourceIndex) <> 0UI Then
                        Dim carry As ULong = 0UL
                        Dim target As UInteger = resultIndex
                        Dim multiplierIndex As UInteger = multiplierFirst

                        ' Partial products that would land at or beyond resultEnd are dropped
                        ' rather than written.
                        Do While multiplierIndex < multiplierEnd AndAlso target < resultEnd
                            carry += CULng(source(sourceIndex)) * CULng(multiplier(multiplierIndex)) + result(target)
                            result(target) = CUInt(carry And UInteger.MaxValue)
                            carry >>= 32

                            multiplierIndex += 1UI
                            target += 1UI
                        Loop

                        ' A carry that would fall past resultEnd is discarded, consistent with
                        ' keeping only the low words.
                        If carry <> 0UL AndAlso target < resultEnd Then
                            result(target) = CUInt(carry)
                        End If
                    End If
                    sourceIndex += 1UI
                    resultIndex += 1UI
                Loop
            End Sub

            Public Shared Function HDLJFKOBDNMFIAHFHNEDLOMJMLODCLBEIBNG(ByVal first As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH, ByVal second As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH) As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
                Dim remainder As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = first
                Dim divisor As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = second
                Dim previous As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = divisor
                ' Plain Euclid on full-size values until the running remainder fits in at most one
                ' word; previous then holds the value before it, which becomes divisor.
                Do While remainder.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH > 1UI
                    previous = remainder
                    remainder = divisor Mod remainder
                    divisor = previous
                Loop
                ' A zero remainder means divisor divided evenly, so previous is the GCD; if first
                ' was already 0 the loop never ran and second is returned.
                If remainder = 0UI Then
                    Return previous
                End If

                Dim wordA As UInteger = remainder.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(0)
                ' Reduces the large divisor by the single word, so the rest runs on two UInteger
                ' values only.
                Dim wordB As UInteger = divisor Mod wordA
                Dim commonShift As Integer = 0
                ' Strips the factors of two shared by both words and counts them, to restore them
                ' with a left shift at the end.
                Do While ((wordB Or wordA) And 1UI) = 0UI
                    wordB >>= 1
                    wordA >>= 1
                    commonShift += 1
                Loop

                ' Binary GCD; for 12 and 18 the shared 2 is removed leaving 6 and 9, then 6
                ' becomes 3, (9-3)>>1 gives 3, (3-3)>>1 gives 0, and 3<<1 returns 6.
                Do While wordB <> 0UI
                    Do While (wordB And 1UI) = 0UI
                        wordB >>= 1
                    Loop
                    Do While (wordA And 1UI) = 0UI
                        wordA >>= 1                     ' 提取最低位2
                    Loop
                    If wordB >= wordA Then
                        ' Both words are odd here, so their difference is even and can be halved
                        ' at once without changing the common odd factor.
                        wordB = (wordB - wordA) >> 1                                             ' 提取最低位
                    Else
                        wordA = (wordA - wordB) >> 1                                             ' 提取最低位
                    End If
                Loop
                Return CType(wordA << commonShift, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
            End Function

            Public Shared Function OOEECHFNKGGGKCFNOALDDNEBJGFDBEKANMKI(ByVal value As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH, ByVal modulus As UInteger) As UInteger
                ' Extended-Euclid search for an inverse of value within one word; for value 3 and
                ' modulus 7, sum becomes 2, upper becomes 1, and 7-2 = 5 is returned, since 3*5 =
                ' 15 leaves 1 mod 7.
                Dim upper As UInteger = modulus
                Dim lower As UInteger = value Mod modulus
                Dim sum As UInteger = 0UI
                Dim coefficient As UInteger = 1UI
                Do While lower <> 0UI
                    ' Reaching 1 on either side ends the search, with coefficient or modulus - sum
                    ' as the answer.
                    If lower = 1UI Then Return coefficient
                    sum += upper \ lower * coefficient
                    upper = upper Mod lower
                    If upper = 0UI Then Exit Do
                    If upper = 1UI Then Return modulus - sum
                    coefficient += lower \ upper * sum
                    lower = lower Mod upper
                Loop
                ' 0 is returned when value is a multiple of modulus or when the loop ends on a
                ' zero remainder, so a caller cannot tell that apart from a valid result by type
                ' alone.
                Return 0UI
            End Function

            Public Shared Function BMCNBKAOJFDNKOCOJBICAKDFJGPJOKDOKONL(ByVal value As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH, ByVal modulus As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH) As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
                ' A modulus with length field 1 goes through the single-word routine, and its
                ' UInteger result is converted back to the big type.
                If modulus.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH = 1UI Then
                    Return CType(OOEECHFNKGGGKCFNOALDDNEBJGFDBEKANMKI(value, modulus.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(0)), HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
                End If

                ' Two-slot histories: index 0 is the step before index 1, so each update can use
                ' values lagged by one step.
                Dim coefficients As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = {CType(0UI, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH), CType(1UI, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)}
                Dim quotients As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(1) {}
                Dim remainders As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = {CType(0UI, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH), CType(0UI, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)}
                Dim iteration As Integer = 0
                Dim divisor As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = modulus
                Dim dividend As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = value
                Dim reducer As New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH.DOMPBJPBOCCKBIPNDEGDIDHGFNFEGEGMIMKD(modulus)

                Do While dividend <> 0UI
                    ' Coefficient updates start only on the third pass, each using the quotient
                    ' recorded two passes earlier and the reducer tied to modulus.
                    If iteration > 1 Then
                        Dim nextCoefficient As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = reducer.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE(coefficients(0), coefficients(1) * quotients(0))
                        coefficients(0) = coefficients(1)
                        coefficients(1) = nextCoefficient
                    End If
                    ' parts(1) becomes the next dividend, so the loop ends when it reaches zero
                    ' and remainders(0) then holds the last nonzero remainder.
                    Dim parts As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = CMFAAIDAABDOABJNMMKLICPMJLEIGNGMMPNM(divisor, dividend)
                    quotients(0) = quotients(1)
                    quotients(1) = parts(0)
                    remainders(0) = remainders(1)
                    remainders(1) = parts(1)
                    divisor = dividend
                    dividend = parts(1)
                    iteration += 1
                Loop

                ' A last nonzero remainder other than 1 means value and modulus share a factor, so
                ' no inverse exists; value 0 skips the loop and also lands here.
                If remainders(0) <> 1UI Then
                    Throw New ArithmeticException()
                End If
                ' One more update is needed because the loop exits before applying the coefficient
                ' step for the final quotient pair.
                Return reducer.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE(coefficients(0), coefficients(1) * quotients(0))
            End Function

            Public Sub New()
            End Sub

        End Class

    End Class
#End Region
    ''' <summary>
    ''' With no StructLayout attribute a VB structure uses sequential layout, so field order here is
    ''' the native memory order.
    ''' </summary>
    Friend Structure COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF
        Dim NIBNNNOINPBKAODOPADCHNEIPOHMPOKMMDIG As IntPtr
        Dim PKEBDLOPEODKGCCDBNMLMGCMADKEAEHIBDIG As Integer
        ''' <summary>
        ''' ByValTStr stores the string inline as a fixed buffer of SizeConst characters; longer
        ''' text is cut so the buffer keeps its terminator.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Dim LPLFHNBLDBEPPGKLHMEGHMGGJCAAIAEIFJIK As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)>
        Dim FHLAEAJCCFOPCMLLIFFJOCDAAKCEKFJOCEAL As String
        Dim GAHBBMGLPINOCNIHGPLFMJPDCFGBKJHBBBON As UInteger
        ''' <summary>
        ''' ByValArray places exactly SizeConst bytes inline instead of a pointer to an array.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)>
        Dim JKLBNNCKFELFPPDJJLNMJCJOPBFJFFFPMHNJ() As Byte
        Dim FBGMOCJMADNALEAOHOJAGCMBIKAAKLAFKPFK As Integer
        Dim KLBLPEMAAPANPHPPOEBAJGMIBFIKDLCINBNL As UInteger
        Dim MCBDNOBCPFHGLKCDBMBGOCNFEEENGDABNFAD As UInteger
        Dim GEHKIOIEPENACPFILKFIDNKCKPEMEBEFBHGE As IntPtr
        ''' <summary>
        ''' Nested structures are embedded by value, so each adds its full size inline to this
        ''' structure.
        ''' </summary>
        Dim OCPOFKHEBEEGHJIHHPFOGGJMGOLJEKICHBDO As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
        Dim KBJMCOOBCLHEBJPELGDNIELCAJEEHAAGGBHA As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
        Dim PMPMHPFIOIFCFNAOOOHEELGPKPCOOJLOPLLO As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
        Dim OIFOFHNALADNBLHBDHPBFDKFDMLIDONGKGPF As Boolean
        Dim KOOAACLHGAPALMHDBMLPDIPNECJFIGHFFGNA As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
        Dim ANLCNAJECHENFNCIMBHEIIAINCBMBIHBKNPO As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
        Dim BHFGPJFKDEOLCNCPGEABIBHNBGIKBEKIECDF As Integer
        Dim NBIOLMDIDDNEKCFDKNCCDJHDJOBBGCJFNHMH As Integer
    End Structure
    Friend Structure GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
        Dim LFBCFGABIJBCKCJMLPKCEJMCMAOPGOGFAAEO As IntPtr
        Dim GBHHFAJILOFPOIALNHCPCFNJEGJMPGKIGKIP As KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
        Dim IFDNKKMJJMKEFMNJGODKAMIOOGOKNLJHCCNM As KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
        Dim EKBPMGMGDKINMLFCGJGEIJEADLJHOFHPGAKP As Integer
    End Structure
    Friend Structure KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
        ''' <summary>
        ''' One fixed inline buffer of 16 characters, terminator included.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public KGJKCEPIPLEOKAGNLDGELEOMJCFAEDCLCCLI As String
    End Structure
    ''' <summary>
    ''' Has the sender-plus-event-argument shape used for .NET event handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42")>
    Friend Delegate Sub KFAILIAPOGDLAOMLOKIIGAINIPIKPMNMHDJH(ByVal sender As Object, ByVal e As JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO)
End Class
End Namespace
Namespace Global.AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP
    ''' <summary>
    ''' A marker with no members, allowed once on a class or structure and not passed to derived
    ''' types.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, AllowMultiple:=False, Inherited:=False)>
    Friend NotInheritable Class AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK
        Inherits Attribute

        Public Sub New()

        End Sub

    End Class
End Namespace
Namespace Global.DFBAKIHAIDJMOKIKFJECDPJKPNLHOKEIAJFD
    ''' <summary>
    ''' AllowMultiple lets it appear several times on the same target, and the flags and text are
    ''' set through named properties in the attribute usage.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Assembly Or AttributeTargets.Class Or AttributeTargets.Struct Or AttributeTargets.Enum Or AttributeTargets.Method Or AttributeTargets.Property Or AttributeTargets.Field Or AttributeTargets.Event Or AttributeTargets.Interface Or AttributeTargets.Parameter Or AttributeTargets.Delegate, AllowMultiple:=True, Inherited:=False)>
    <ComVisible(True)>
    Friend NotInheritable Class HCCCDDADAGOJDBJNHAIGDIMPKHDNMEAABALG
        Inherits Attribute

        ''' <summary>
        ''' Plain backing fields; each property below only reads or writes its own field, with no
        ''' checks.
        ''' </summary>
        Private firstFlag As Boolean
        Private secondFlag As Boolean
        Private thirdFlag As Boolean
        Private textValue As String

        Public Property LDFFDOEMCGGMLAPKHFLIGCPOCJACMKOLACLG() As Boolean
            Get
                Return firstFlag
            End Get
            Set(ByVal value As Boolean)
                firstFlag = value
            End Set
        End Property

        Public Property OOGPBCGGBHKCMHJIIFKOBNNNKAEJCMJIHHMA() As Boolean
            Get
                Return secondFlag
            End Get
            Set(ByVal value As Boolean)
                secondFlag = value
            End Set
        End Property

        Public Property BCCBMLFIABFCDKKFABNGEJKNIOOKAGKHHBDJ() As String
            Get
                Return textValue
            End Get
            Set(ByVal value As String)
                textValue = value
            End Set
        End Property

        Public Property KLIEOIGPICMMEOOLFHDHIAKCKHNKHIJNOEEC() As Boolean
            Get
                Return thirdFlag
            End Get
            Set(ByVal value As Boolean)
                thirdFlag = value
            End Set
        End Property
    End Class
End Namespace
Namespace Global.IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
    Friend Class KGGHHIFFMDLPEHBOIJFBBNKNAFEGOFLJGODN
        Public Shared Function OHHPGIAGEBPLHGNDHKDFOKDGICHOFFBDKBNM(ByVal option1 As Boolean, ByVal option2 As Boolean, ByVal option3 As Boolean, ByVal option4 As Boolean, ByVal option5 As Boolean, ByVal option6 As Boolean) As String
            ' Both calls run under the one lock on a.ca.dca, so no other code locking the same
            ' object can run between them; the lock is released when Return leaves the block.
            SyncLock a.ca.dca
                a.ca.dfa(False)
                ' The options are passed in a different order than declared: option2 goes fourth,
                ' after option3 and option4.
                Return a.ca.dfx(option1, option3, option4, option2, option5, option6)
            End SyncLock
        End Function

        Public Sub New()

        End Sub
    End Class

End Namespace
