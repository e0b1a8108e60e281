' Computes a modular inverse over a big-number type with the extended Euclidean algorithm, and
' declares interop structures, a delegate and two attribute types. The inverse routine runs
' repeated division through CMFAAIDAABDOABJNMMKLICPMJLEIGNGMMPNM and builds the Bezout coefficient
' from shifted two-slot histories. Each call to KGGHHIFFMDLPEHBOIJFBBNKNAFEGOFLJGODN runs
' j.agh.awuz and then j.agh.awvw while holding one shared lock.
Imports Aegis
Imports System.ComponentModel
Imports System.CodeDom.Compiler
Imports System.Runtime.InteropServices

Namespace Global.j
Partial Friend Class agh
    Inherits LicenseProvider

    Partial Friend Class HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH

        Partial Private NotInheritable Class FHPFJGCOGIMOBIFDCDBHPEOABJHLKEAHCKGK

            ''' <summary>
            ''' Returns the x with value*x ≡ 1 mod modulus. Trace for value 3, modulus 7: 7/3 gives
            ''' q=2, r=1, then 3/1 gives q=3, r=0. The last nonzero remainder is 1, so the result is
            ''' 0 - 1*2, reduced mod 7 to 5, and 3*5 = 15 ≡ 1.
            ''' </summary>
            Public Shared Function BMCNBKAOJFDNKOCOJBICAKDFJGPJOKDOKONL(value As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH, modulus As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH) As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
                ' When this member of modulus equals 1, the work goes to
                ' OOEECHFNKGGGKCFNOALDDNEBJGFDBEKANMKI with element 0 of modulus, and the loop
                ' below is skipped.
                If modulus.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH = 1UI Then
                    Return CType(OOEECHFNKGGGKCFNOALDDNEBJGFDBEKANMKI(value, modulus.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG(0)), HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
                End If

                ' Holds the two latest Bezout coefficients, seeded with 0 and 1.
                Dim coefficients As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(1) {}
                coefficients(0) = CType(0, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
                coefficients(1) = CType(1, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)

                ' Slot 0 holds the previous step's value and slot 1 the current one. The
                ' coefficient update needs the quotient from two divisions back.
                Dim quotients As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(1) {}
                Dim remainders As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(1) {}
                remainders(0) = CType(0, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)
                remainders(1) = CType(0, HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH)

                ' The first two divisions only fill the quotient history, so coefficients are
                ' updated only once stepCount passes 1.
                Dim stepCount As Integer = 0
                Dim dividend As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = modulus
                Dim divisor As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = value
                ' The ring is built from modulus, so the coefficient arithmetic below is done
                ' relative to modulus.
                Dim ring As New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH.DOMPBJPBOCCKBIPNDEGDIDHGFNFEGEGMIMKD(modulus)

                While divisor <> 0UI
                    If stepCount > 1 Then
                        ' This is the coefficient recurrence p_i = p_{i-2} - p_{i-1}*q_{i-2},
                        ' using the quotient from two steps back.
                        Dim difference As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = ring.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE(coefficients(0), coefficients(1) * quotients(0))
                        coefficients(0) = coefficients(1)
                        coefficients(1) = difference
                    End If

                    ' Element 0 of the result is the quotient and element 1 the remainder. The
                    ' remainder becomes the next divisor, which ends the loop once it reaches 0.
                    Dim divResult As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH() = CMFAAIDAABDOABJNMMKLICPMJLEIGNGMMPNM(dividend, divisor)
                    quotients(0) = quotients(1)
                    quotients(1) = divResult(0)
                    remainders(0) = remainders(1)
                    remainders(1) = divResult(1)
                    dividend = divisor
                    divisor = divResult(1)
                    stepCount += 1
                End While

                ' After the loop, remainders(0) is the last nonzero remainder, which is the gcd.
                ' An inverse exists only when it is 1.
                If remainders(0) <> 1UI Then
                    ' A value that shares a factor with modulus has no inverse, so the routine
                    ' throws instead of returning a wrong result.
                    Throw New ArithmeticException(k.agb.awqd(73256))
                End If

                ' The loop stops before the last coefficient update is applied, so it is done
                ' here.
                Return ring.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE(coefficients(0), coefficients(1) * quotients(0))
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Sequential layout for marshaling: the strings are inlined as fixed 260- and 132-character
    ''' buffers and the byte array as exactly 8 bytes. Changing the field order or sizes changes the
    ''' native layout.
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
    ''' Nested by value in the structure above. It pairs a pointer with two fixed-string structures
    ''' and a count.
    ''' </summary>
    Friend Structure GMIJABLHEIGGCBLCKBDCMCDECCAOCJPGGCFH
        Public LFBCFGABIJBCKCJMLPKCEJMCMAOPGOGFAAEO As IntPtr
        Public GBHHFAJILOFPOIALNHCPCFNJEGJMPGKIGKIP As KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
        Public IFDNKKMJJMKEFMNJGODKAMIOOGOKNLJHCCNM As KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
        Public EKBPMGMGDKINMLFCGJGEIJEADLJHOFHPGAKP As Integer
    End Structure

    ''' <summary>
    ''' Event-handler signature that takes a sender and an agh.JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO
    ''' argument.
    ''' </summary>
    <GeneratedCode("wsdl", "2.0.50727.42")>
    Friend Delegate Sub KFAILIAPOGDLAOMLOKIIGAINIPIKPMNMHDJH(sender As Object, e As agh.JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO)

    ''' <summary>
    ''' Wraps one string marshaled as an inline 16-character buffer.
    ''' </summary>
    Friend Structure KMPDNOEGJLLIFNELHLJOLHGJEMLAIABKLAND
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)>
        Public KGJKCEPIPLEOKAGNLDGELEOMJCFAEDCLCCLI As String
    End Structure
End Class
End Namespace

Namespace Global.DFBAKIHAIDJMOKIKFJECDPJKPNLHOKEIAJFD
''' <summary>
''' It may be applied several times to assemblies, types, members and parameters, and derived types
''' do not inherit it. Its four values are set through named arguments.
''' </summary>
<ComVisible(True)>
<AttributeUsage(AttributeTargets.Assembly Or AttributeTargets.Class Or AttributeTargets.Struct Or AttributeTargets.Enum Or AttributeTargets.Method Or AttributeTargets.Property Or AttributeTargets.Field Or AttributeTargets.Event Or AttributeTargets.Interface Or AttributeTargets.Parameter Or AttributeTargets.Delegate, AllowMultiple:=True, Inherited:=False)>
Friend NotInheritable Class HCCCDDADAGOJDBJNHAIGDIMPKHDNMEAABALG
    Inherits Attribute

    Private _boolField As Boolean

    Private _keyFieldItem As Boolean

    Private _allowDbNull As Boolean

    Private _stringField As String

    Property BOOLField() As Boolean
        Get
            Return _boolField
        End Get

        Set(ByVal value As Boolean)
            _boolField = value
        End Set
    End Property

    Property KEYFIELDITEM() As Boolean
        Get
            Return _keyFieldItem
        End Get

        Set(ByVal value As Boolean)
            _keyFieldItem = value
        End Set
    End Property

    Property STRINGFIELD() As String
        Get
            Return _stringField
        End Get

        Set(ByVal value As String)
            _stringField = value
        End Set
    End Property

    Property ALLOWDBNULL() As Boolean
        Get
            Return _allowDbNull
        End Get

        Set(ByVal value As Boolean)
            _allowDbNull = value
        End Set
    End Property
End Class

End Namespace

Namespace Global.AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP
''' <summary>
''' Marker attribute for classes and structures, allowed at most once per type and not inherited.
''' </summary>
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, AllowMultiple:=False, Inherited:=False)>
Friend NotInheritable Class AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK
    Inherits Attribute
End Class

End Namespace

Namespace Global.IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
Friend Class KGGHHIFFMDLPEHBOIJFBBNKNAFEGOFLJGODN
    Public Shared Function OHHPGIAGEBPLHGNDHKDFOKDGICHOFFBDKBNM(arg1 As Boolean, arg2 As Boolean, arg3 As Boolean, arg4 As Boolean, arg5 As Boolean, arg6 As Boolean) As String
        ' Holding j.agh.awrz keeps the reset call and the following call together, so concurrent
        ' callers cannot interleave between them.
        SyncLock j.agh.awrz
            j.agh.awuz(False)
            ' The arguments are passed in a different order: arg2 moves to the fourth position,
            ' and arg3 and arg4 each move one place earlier.
            Return j.agh.awvw(arg1, arg3, arg4, arg2, arg5, arg6)
        End SyncLock
    End Function
End Class
End Namespace
