' Computes the inverse of a large number modulo another with the extended Euclidean algorithm and
' throws ArithmeticException when no inverse exists. A one-element modulus goes to a separate
' overload; otherwise the loop combines coefficients through a reducer built from the modulus. The
' file also declares value-type records laid out for native marshalling, plus an event-handler
' delegate. The larger record embeds several copies of a smaller one, which in turn embeds two
' fixed-length string holders.
Imports System.Runtime.InteropServices

Namespace a
    Partial Friend Class bn
        Inherits System.ComponentModel.LicenseProvider

        Partial Friend Class HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH

            Partial Private NotInheritable Class FHPFJGCOGIMOBIFDCDBHPEOABJHLKEAHCKGK

                ''' <summary>
                ''' Returns the inverse of value modulo modulus by running Euclid's divisions on the
                ''' pair (modulus, value). Traced with small numbers, modulus 7 and value 3: 7 = 2×3
                ''' + 1, then 3 = 3×1 + 0. The loop runs twice and leaves remainders (1, 0) and
                ''' quotients (2, 3), so the return step combines coefficients 0 and 1 with quotient
                ''' 2.
                ''' </summary>
                Public Shared Function BMCNBKAOJFDNKOCOJBICAKDFJGPJOKDOKONL(value As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH, modulus As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH) As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
                    ' A modulus with a single element goes to the other overload, which receives
                    ' only element 0.
                    If modulus.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH = 1UI Then
                        Return OOEECHFNKGGGKCFNOALDDNEBJGFDBEKANMKI(value, modulus.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(0))
                    End If

                    ' Coefficients start at 0 and 1. Each later coefficient is built from the
                    ' previous two and the quotient from two divisions back.
                    Dim coefficients As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(1) {}
                    coefficients(0) = CType(0, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
                    coefficients(1) = CType(1, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
                    Dim quotients As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(1) {}
                    Dim remainders As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(1) {}
                    remainders(0) = CType(0, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
                    remainders(1) = CType(0, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
                    Dim stepCount As Integer = 0
                    Dim dividend As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = modulus
                    Dim divisor As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = value
                    Dim reducer As New DOMPBJPBOCCKBIPNDEGDIDHGFNFEGEGMIMKD(modulus)

                    ' A zero value never enters the loop. remainders(0) then stays 0, so the
                    ' method ends in the exception below.
                    Do While divisor <> 0UI
                        ' The first two passes skip the update because quotients(0) holds a real
                        ' quotient only after two divisions.
                        If stepCount > 1 Then
                            Dim nextCoefficient As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = reducer.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE(coefficients(0), coefficients(1) * quotients(0))
                            coefficients(0) = coefficients(1)
                            coefficients(1) = nextCoefficient
                        End If

                        ' Element 0 of the result is used as the quotient and element 1 as the
                        ' remainder. The remainder then becomes the next divisor.
                        Dim division As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = CMFAAIDAABDOABJNMMKLICPMJLEIGNGMMPNM(dividend, divisor)
                        quotients(0) = quotients(1)
                        quotients(1) = division(0)
                        remainders(0) = remainders(1)
                        remainders(1) = division(1)
                        dividend = divisor
                        divisor = division(1)
                        stepCount += 1
                    Loop

                    ' remainders(0) holds the last nonzero remainder, which is the greatest common
                    ' divisor of value and modulus. Any value other than 1 means no inverse
                    ' exists.
                    If remainders(0) <> 1UI Then
                        Throw New ArithmeticException(d.bg.aqt(3044))
                    End If

                    ' One more update is needed after the loop because the next-to-last quotient,
                    ' now in quotients(0), has not yet been folded into the coefficients.
                    Return reducer.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE(coefficients(0), coefficients(1) * quotients(0))
                End Function

            End Class

        End Class

        ''' <summary>
        ''' Record with default sequential layout for native marshalling. Two strings are copied
        ''' into fixed 260- and 132-character inline buffers and one array into an 8-byte inline
        ''' block, so the native size does not depend on the data. Five fields embed the record
        ''' below by value.
        ''' </summary>
        Friend Structure COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF
            Public NIBNNNOINPBKAODOPADCHNEIPOHMPOKMMDIG As IntPtr
            Public PKEBDLOPEODKGCCDBNMLMGCMADKEAEHIBDIG As Integer
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
            Public LPLFHNBLDBEPPGKLHMEGHMGGJCAAIAEIFJIK As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)>
            Public FHLAEAJCCFOPCMLLIFFJOCDAAKCEKFJOCEAL As String
            Public GAHBBMGLPINOCNIHGPLFMJPDCFGBKJHBBBON As UInteger
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)>
            Public JKLBNNCKFELFPPDJJLNMJCJOPBFJFFFPMHNJ As Byte()
            Public FBGMOCJMADNALEAOHOJAGCMBIKAAKLAFKPFK As Integer
            Public KLBLPEMAAPANPHPPOEBAJGMIBFIKDLCINBNL As UInteger
            Public MCBDNOBCPFHGLKCDBMBGOCNFEEENGDABNFAD As UInteger
            Public GEHKIOIEPENACPFILKFIDNKCKPEMEBEFBHGE As IntPtr
            Public OCPOFKHEBEEGHJIHHPFOGGJMGOLJEKICHBDO As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
            Public KBJMCOOBCLHEBJPELGDNIELCAJEEHAAGGBHA As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
            Public PMPMHPFIOIFCFNAOOOHEELGPKPCOOJLOPLLO As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
            Public OIFOFHNALADNBLHBDHPBFDKFDMLIDONGKGPF As Boolean
            Public KOOAACLHGAPALMHDBMLPDIPNECJFIGHFFGNA As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
            Public ANLCNAJECHENFNCIMBHEIIAINCBMBIHBKNPO As GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
            Public BHFGPJFKDEOLCNCPGEABIBHNBGIKBEKIECDF As Integer
            Public NBIOLMDIDDNEKCFDKNCCDJHDJOBBGCJFNHMH As Integer
        End Structure

        ''' <summary>
        ''' Nested record made of a pointer field, two fixed 16-character string holders and an
        ''' integer, all stored inline.
        ''' </summary>
        Friend Structure GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
            Public LFBCFGABIJBCKCJMLPKCEJMCMAOPGOGFAAEO As IntPtr
            Public GBHHFAJILOFPOIALNHCPCFNJEGJMPGKIGKIP As KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
            Public IFDNKKMJJMKEFMNJGODKAMIOOGOKNLJHCCNM As KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
            Public EKBPMGMGDKINMLFCGJGEIJEADLJHOFHPGAKP As Integer
        End Structure

        ''' <summary>
        ''' Event-handler signature that pairs a sender with a JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO
        ''' argument.
        ''' </summary>
        <System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42")>
        Friend Delegate Sub KFAILIAPOGDLAOMLOKIIGAINIPIKPMNMHDJH(sender As Object, e As JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO)

        ''' <summary>
        ''' Wraps one string in a fixed 16-character inline buffer, so the record above can embed it
        ''' twice without pointers.
        ''' </summary>
        Friend Structure KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)>
            Public KGJKCEPIPLEOKAGNLDGELEOMJCFAEDCLCCLI As String
        End Structure

    End Class
End Namespace
