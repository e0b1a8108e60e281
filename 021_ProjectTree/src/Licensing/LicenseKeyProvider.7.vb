#Region "Imports"

Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml

Imports Resources2

#End Region

Namespace Licensing

    Partial Friend Class LicenseKeyProvider
        Inherits LicenseProvider

        ''' <summary>
        ''' The LicenseProviderAttribute ties this nested holder to LicenseKeyProvider. Its one
        ''' method passes PromptSDK's type to LicenseManager.Validate, which throws a
        ''' LicenseException when no valid license is granted for that type.
        ''' </summary>
        <LicenseProvider(GetType(LicenseKeyProvider))>
        Private Class LicenseTypeHolder

            Private Sub ValidateLicense()
                LicenseManager.Validate(GetType(PromptSDK))
            End Sub

        End Class

        ''' <summary>
        ''' A License that only carries the key text it was constructed with. LicenseKey returns
        ''' that string unchanged, and the context object is stored alongside it.
        ''' </summary>
        Private Class PendingLicense
            Inherits License

#Region "Variables"

            Private _licensedInstance As Object
            Private _licenseKey As String

#End Region

#Region "Constructors"

            Public Sub New(ByVal context As Object, ByVal key As String)
                _licensedInstance = context
                _licenseKey = key
            End Sub

#End Region

#Region "Properties"

            Public Overrides ReadOnly Property LicenseKey() As String
                Get
                    Return _licenseKey
                End Get
            End Property

#End Region

#Region "Methods"

            ''' <summary>
            ''' Dispose is empty because the instance holds only two managed references and nothing
            ''' that needs releasing.
            ''' </summary>
            Public Overrides Sub Dispose()
            End Sub

#End Region

        End Class

        ''' <summary>
        ''' An RSA implementation built on the nested BigInteger type. Key components are loaded
        ''' from XML or RSAParameters, the raw transforms use ModPow, and signatures are checked
        ''' against a PKCS #1 v1.5 style block that ends in an 18-byte prefix and a 16-byte hash.
        ''' </summary>
        Friend Class HardwareCache
            Inherits RSA

#Region "Variables"

            Private Const PkcsPrivateBlockType As Integer = 1
            Private Const PkcsPublicBlockType As Integer = 2
            ''' <summary>
            ''' This 18-byte sequence must match the block right after the padding separator during
            ''' signature verification. It is shared by all instances and is set once by the shared
            ''' constructor.
            ''' </summary>
            Friend Shared DigestInfoPrefix As Byte()
            ''' <summary>
            ''' This is the modulus length in bytes. Every transform input must be exactly this
            ''' long, and every transform output is left-padded with zeros to it.
            ''' </summary>
            Friend KeyByteLength As Integer
            ''' <summary>
            ''' Each key component is Nothing when absent, so a key loaded with only the modulus and
            ''' exponent can run PublicKeyTransform but not PrivateKeyTransform.
            ''' </summary>
            Friend ModulusValue As BigInteger
            Friend PublicExponent As BigInteger
            Friend PrimeP As BigInteger
            Friend PrimeQ As BigInteger
            Friend CrtExponentP As BigInteger
            Friend CrtExponentQ As BigInteger
            Friend CrtCoefficient As BigInteger
            Friend PrivateExponent As BigInteger

#End Region

#Region "Constructors"

            ''' <summary>
            ''' The default is 256 bytes, which KeySize reports as 256 * 8 = 2048 bits.
            ''' </summary>
            Public Sub New()
                KeyByteLength = 256
            End Sub

            ''' <summary>
            ''' keySize is in bits and integer division truncates it, so 1024 gives 128 bytes and
            ''' 1020 gives 127.
            ''' </summary>
            Public Sub New(ByVal keySize As Integer)
                KeyByteLength = keySize \ 8
            End Sub

            Shared Sub New()
                DigestInfoPrefix = New Byte() {48, 32, 48, 12, 6, 8, 42, 134, 72, 134, 247, 13, 2, 0, 5, 0, 4, 16}
            End Sub

#End Region

#Region "Properties"

            ''' <summary>
            ''' The algorithm names come from the resource string table rather than literals.
            ''' </summary>
            Public Overrides ReadOnly Property KeyExchangeAlgorithm() As String
                Get
                    Return ResourceStrings.GetString(1156)
                End Get
            End Property

            Public Overrides ReadOnly Property SignatureAlgorithm() As String
                Get
                    Return ResourceStrings.GetString(1160)
                End Get
            End Property

            ''' <summary>
            ''' KeySize is derived from KeyByteLength. The setter always throws, so the size is
            ''' fixed at construction and cannot change even when a different key is imported.
            ''' </summary>
            Public Overrides Property KeySize() As Integer
                Get
                    Return KeyByteLength * 8
                End Get
                Set(ByVal value As Integer)
                    Throw New ArgumentException()
                End Set
            End Property

#End Region

#Region "Methods"

            ''' <summary>
            ''' Clearing every component first stops values from a previous key from surviving a
            ''' partial document. The loop then reads element after element and ends only when
            ''' MoveToContent reports no more content.
            ''' </summary>
            Public Overrides Sub FromXmlString(ByVal xmlString As String)
                Dim stringReader As New StringReader(xmlString)
                Dim reader As New XmlTextReader(stringReader)
                ' With no resolver, the reader does not fetch external resources that the key XML
                ' references.
                reader.XmlResolver = Nothing
                Dim nodeType As XmlNodeType
                Dim elementName As String
                PrivateExponent = Nothing
                ModulusValue = Nothing
                PublicExponent = Nothing
                PrimeP = Nothing
                PrimeQ = Nothing
                CrtExponentP = Nothing
                CrtExponentQ = Nothing
                CrtCoefficient = Nothing
                Do
                    ' MoveToContent skips whitespace, comments, processing instructions and the
                    ' declaration, so only element, end-element and text-like nodes reach the
                    ' Select.
                    nodeType = reader.MoveToContent()
                    Select Case nodeType
                        Case XmlNodeType.None
                            Return
                        Case XmlNodeType.Element
                            elementName = reader.Name
                            ' Element names are compared case-insensitively against resource
                            ' names, and the first match decodes the element's text into the
                            ' matching field.
                            If TryReadBigInteger(reader, elementName, ResourceStrings.GetString(1112), ModulusValue) Then
                                Continue Do
                            End If
                            If TryReadBigInteger(reader, elementName, ResourceStrings.GetString(1116), PublicExponent) Then
                                Continue Do
                            End If
                            If TryReadBigInteger(reader, elementName, ResourceStrings.GetString(1120), PrimeP) Then
                                Continue Do
                            End If
                            If TryReadBigInteger(reader, elementName, ResourceStrings.GetString(1124), PrimeQ) Then
                                Continue Do
                            End If
                            If TryReadBigInteger(reader, elementName, ResourceStrings.GetString(1128), CrtExponentP) Then
                                Continue Do
                            End If
                            If TryReadBigInteger(reader, elementName, ResourceStrings.GetString(1132), CrtExponentQ) Then
                                Continue Do
                            End If
                            If TryReadBigInteger(reader, elementName, ResourceStrings.GetString(1136), CrtCoefficient) Then
                                Continue Do
                            End If
                            If TryReadBigInteger(reader, elementName, ResourceStrings.GetString(704), PrivateExponent) Then
                                Continue Do
                            End If
                            ' An unmatched element, such as an enclosing root, is read past its
                            ' text so the loop moves on to the next node.
                            reader.ReadString()
                        Case XmlNodeType.EndElement
                            reader.ReadEndElement()
                        Case Else
                            ' Any other content, such as text outside a recognised element,
                            ' rejects the whole document.
                            Throw New ArgumentException()
                    End Select
                Loop
            End Sub

            ''' <summary>
            ''' Modulus and Exponent are converted unconditionally, while the private parts are
            ''' optional and become Nothing when their arrays are Nothing. The byte arrays are
            ''' big-endian, which matches how the BigInteger byte constructor reads them.
            ''' </summary>
            Public Overrides Sub ImportParameters(ByVal parameters As RSAParameters)
                ModulusValue = New BigInteger(parameters.Modulus)
                PublicExponent = New BigInteger(parameters.Exponent)
                PrimeP = If(parameters.P IsNot Nothing, New BigInteger(parameters.P), Nothing)
                PrimeQ = If(parameters.Q IsNot Nothing, New BigInteger(parameters.Q), Nothing)
                CrtExponentP = If(parameters.DP IsNot Nothing, New BigInteger(parameters.DP), Nothing)
                CrtExponentQ = If(parameters.DQ IsNot Nothing, New BigInteger(parameters.DQ), Nothing)
                CrtCoefficient = If(parameters.InverseQ IsNot Nothing, New BigInteger(parameters.InverseQ), Nothing)
                PrivateExponent = If(parameters.D IsNot Nothing, New BigInteger(parameters.D), Nothing)
            End Sub

            ''' <summary>
            ''' Private components are converted back only on request, so a public-only export never
            ''' touches the private fields.
            ''' </summary>
            Public Overrides Function ExportParameters(ByVal includePrivateParameters As Boolean) As RSAParameters
                Dim parameters As RSAParameters
                parameters = New RSAParameters()
                parameters.Modulus = ModulusValue.GetBytes()
                parameters.Exponent = PublicExponent.GetBytes()
                If includePrivateParameters Then
                    parameters.P = PrimeP.GetBytes()
                    parameters.Q = PrimeQ.GetBytes()
                    parameters.DP = CrtExponentP.GetBytes()
                    parameters.DQ = CrtExponentQ.GetBytes()
                    parameters.InverseQ = CrtCoefficient.GetBytes()
                    parameters.D = PrivateExponent.GetBytes()
                End If
                Return parameters
            End Function

            ''' <summary>
            ''' Computes data^e mod n. The input must be exactly KeyByteLength bytes, a modulus must
            ''' be loaded, and the value must be below the modulus. A result shorter than
            ''' KeyByteLength comes back zero-padded on the left.
            ''' </summary>
            Public Function PublicKeyTransform(ByVal data As Byte()) As Byte()
                If data.Length <> KeyByteLength Then
                    Throw New ArgumentException(ResourceStrings.GetString(1140))
                End If
                If ModulusValue Is Nothing Then
                    Throw New ArgumentException(ResourceStrings.GetString(1144))
                End If
                Dim value As New BigInteger(data)
                If value >= ModulusValue Then
                    Throw New ArgumentException(ResourceStrings.GetString(1148))
                End If
                value = value.ModPow(PublicExponent, ModulusValue)
                Dim result As Byte() = value.GetBytes()
                Return PadToLength(result, KeyByteLength)
            End Function

            ''' <summary>
            ''' Computes data^d mod n with the plain private exponent; the CRT components are not
            ''' used here. The length check and the below-modulus check match PublicKeyTransform.
            ''' </summary>
            Public Function PrivateKeyTransform(ByVal data As Byte()) As Byte()
                If data.Length <> KeyByteLength Then
                    Throw New ArgumentException(ResourceStrings.GetString(1140))
                End If
                If PrivateExponent Is Nothing Then
                    Throw New ArgumentException(ResourceStrings.GetString(1152))
                End If
                Dim value As New BigInteger(data)
                If value >= ModulusValue Then
                    Throw New ArgumentException(ResourceStrings.GetString(1148))
                End If
                value = value.ModPow(PrivateExponent, ModulusValue)
                Dim result As Byte() = value.GetBytes()
                Return PadToLength(result, KeyByteLength)
            End Function

            ''' <summary>
            ''' Decrypts the signature with the public key and walks the expected layout: 0, 1, a
            ''' run of 255 bytes, a 0 separator, then exactly 34 bytes. For a 256-byte block the
            ''' separator must sit at position 221, so remaining = 256 - 222 = 34.
            ''' </summary>
            Public Function VerifyPkcs1Signature(ByVal hash As Byte(), ByVal signature As Byte()) As Boolean
                Dim signatureLength As Integer = signature.Length
                If signatureLength <> KeyByteLength Then
                    Return False
                End If
                Dim block As Byte() = PublicKeyTransform(signature)
                ' A block that does not start with the bytes 0 and 1 cannot be a signature block,
                ' so it fails at once.
                If block(0) <> 0 OrElse block(1) <> 1 Then
                    Return False
                End If
                Dim blockLength As Integer = block.Length
                ' Any byte other than 255 or 0 before the separator ends the scan with False. A
                ' separator that leaves anything other than 34 bytes also returns False.
                For index As Integer = 2 To blockLength - 2
                    Dim current As Byte = block(index)
                    If current = 0 Then
                        index += 1
                        Dim remaining As Integer = blockLength - index
                        If remaining = 34 Then
                            ' The byte 13 positions after the separator must be 5. It is zeroed
                            ' before the 18-byte comparison because DigestInfoPrefix holds 0 at
                            ' that position.
                            If block(index + 13) <> 5 Then
                                Return False
                            End If
                            block(index + 13) = 0
                            If Not CompareByteRange(block, index, DigestInfoPrefix, 0, 18) Then
                                Return False
                            End If
                            ' Only the first 16 bytes of hash are compared. A hash shorter than 16
                            ' bytes raises IndexOutOfRangeException instead of returning False.
                            Return CompareByteRange(block, index + 18, hash, 0, 16)
                        End If
                        Return False
                    End If
                    If current <> 255 Then
                        Exit For
                    End If
                Next
                Return False
            End Function

            Public Function VerifyDataSignature(ByVal data As Byte(), ByVal signature As Byte()) As Boolean
                ' Whatever ComputeHash returns must hold at least 16 bytes, because only that many
                ' are compared.
                Dim hash As Byte() = ResourceStrings.ComputeHash(data)
                Return VerifyPkcs1Signature(hash, signature)
            End Function

            ''' <summary>
            ''' EncryptValue and DecryptValue expose the raw transforms with no padding added or
            ''' removed.
            ''' </summary>
            Public Overrides Function EncryptValue(ByVal data As Byte()) As Byte()
                Return PublicKeyTransform(data)
            End Function

            Public Overrides Function DecryptValue(ByVal data As Byte()) As Byte()
                Return PrivateKeyTransform(data)
            End Function

            ''' <summary>
            ''' Releasing the references lets the key material be collected. Later transforms then
            ''' fail their Nothing checks or throw.
            ''' </summary>
            Protected Overrides Sub Dispose(ByVal disposing As Boolean)
                PrivateExponent = Nothing
                ModulusValue = Nothing
                PublicExponent = Nothing
                PrimeP = Nothing
                PrimeQ = Nothing
                CrtExponentP = Nothing
                CrtExponentQ = Nothing
                CrtCoefficient = Nothing
            End Sub

            ''' <summary>
            ''' There are no bounds checks here; callers must make sure both ranges of count bytes
            ''' lie inside their arrays.
            ''' </summary>
            Private Function CompareByteRange(ByVal first As Byte(), ByVal firstOffset As Integer, ByVal second As Byte(), ByVal secondOffset As Integer, ByVal count As Integer) As Boolean
                For index As Integer = 0 To count - 1
                    If first(index + firstOffset) <> second(index + secondOffset) Then
                        Return False
                    End If
                Next
                Return True
            End Function

            ''' <summary>
            ''' An array that is already long enough, or longer, is returned as the same instance.
            ''' For example, 254 bytes padded to 256 get 2 leading zeros and are copied in at offset
            ''' 2.
            ''' </summary>
            Friend Function PadToLength(ByVal data As Byte(), ByVal length As Integer) As Byte()
                Dim dataLength As Integer = data.Length
                If dataLength >= length Then
                    Return data
                End If
                Dim result As Byte() = New Byte(length - 1) {}
                Dim padding As Integer = length - dataLength
                For index As Integer = 0 To padding - 1
                    result(index) = 0
                Next
                Array.Copy(data, 0, result, padding, dataLength)
                Return result
            End Function

            ''' <summary>
            ''' The True argument makes the name comparison case-insensitive. Only on a match is the
            ''' element's text consumed and Base64-decoded, and malformed Base64 surfaces as a
            ''' FormatException from Convert.
            ''' </summary>
            Private Function TryReadBigInteger(ByVal reader As XmlReader, ByVal elementName As String, ByVal expectedName As String, ByRef target As BigInteger) As Boolean
                If String.Compare(elementName, expectedName, True) <> 0 Then
                    Return False
                End If
                Dim text As String = reader.ReadString()
                Dim bytes As Byte() = Convert.FromBase64String(text)
                Dim value As New BigInteger(bytes)
                target = value
                Return True
            End Function

#End Region

        End Class

        Partial Friend Class BigInteger

#Region "Variables"

            ''' <summary>
            ''' _wordCount is the number of words in use. _words stores 32-bit words least
            ''' significant first and may be longer than _wordCount.
            ''' </summary>
            Private _wordCount As UInteger
            Private _words As UInteger()

#End Region

#Region "Constructors"

            ''' <summary>
            ''' The allocator argument is not read. The result has length zero words, all counted as
            ''' used.
            ''' </summary>
            Public Sub New(ByVal allocator As BigIntegerAllocator, ByVal length As UInteger)
                _wordCount = 1UI
                _words = New UInteger(CInt(length) - 1) {}
                _wordCount = length
            End Sub

            ''' <summary>
            ''' Cloning gives this copy its own word array, so later changes to either value do not
            ''' affect the other.
            ''' </summary>
            Public Sub New(ByVal other As BigInteger)
                _wordCount = 1UI
                _words = DirectCast(other._words.Clone(), UInteger())
                _wordCount = other._wordCount
            End Sub

            ''' <summary>
            ''' The copy gets room for length words. length must be at least other._wordCount, or
            ''' the copy loop runs past the new array.
            ''' </summary>
            Public Sub New(ByVal other As BigInteger, ByVal length As UInteger)
                _wordCount = 1UI
                _words = New UInteger(CInt(length) - 1) {}
                For index As Integer = 0 To CInt(other._wordCount) - 1
                    _words(index) = other._words(index)
                Next
                _wordCount = other._wordCount
            End Sub

            ''' <summary>
            ''' Converts big-endian bytes to little-endian words, filling from the last byte. For
            ''' {1,2,3,4,5}: _wordCount = 1 + 1 = 2, word 0 = 0x02030405, and the leftover byte
            ''' gives word 1 = 0x01, before Normalize runs.
            ''' </summary>
            Public Sub New(ByVal data As Byte())
                _wordCount = 1UI
                _wordCount = CUInt(data.Length >> 2)
                Dim remainder As Integer = data.Length And 3
                If remainder <> 0 Then
                    _wordCount += 1UI
                End If
                _words = New UInteger(CInt(_wordCount) - 1) {}
                Dim byteIndex As Integer = data.Length - 1
                Dim wordIndex As Integer = 0
                While byteIndex >= 3
                    _words(wordIndex) = (CUInt(data(byteIndex - 3)) << 24) Or (CUInt(data(byteIndex - 2)) << 16) Or (CUInt(data(byteIndex - 1)) << 8) Or data(byteIndex)
                    byteIndex -= 4
                    wordIndex += 1
                End While
                Select Case remainder
                    Case 1
                        _words(CInt(_wordCount - 1UI)) = data(0)
                    Case 2
                        _words(CInt(_wordCount - 1UI)) = (CUInt(data(0)) << 8) Or data(1)
                    Case 3
                        _words(CInt(_wordCount - 1UI)) = (CUInt(data(0)) << 16) Or (CUInt(data(1)) << 8) Or data(2)
                End Select
                Normalize()
            End Sub

            ''' <summary>
            ''' No Normalize call is made here, so a zero value keeps one counted word.
            ''' </summary>
            Public Sub New(ByVal value As UInteger)
                _wordCount = 1UI
                Dim words As UInteger() = New UInteger(0) {}
                words(0) = value
                _words = words
            End Sub

            ''' <summary>
            ''' The value is split into its low and high halves; for example, &amp;H100000002 gives
            ''' words {2, 1} before Normalize.
            ''' </summary>
            Public Sub New(ByVal value As ULong)
                _wordCount = 1UI
                Dim words As UInteger() = New UInteger(1) {}
                words(0) = CUInt(value And &HFFFFFFFFUL)
                words(1) = CUInt(value >> 32)
                _words = words
                _wordCount = 2UI
                Normalize()
            End Sub

#End Region

#Region "Operators"

            Public Shared Widening Operator CType(ByVal value As UInteger) As BigInteger
                Return New BigInteger(value)
            End Operator

            ''' <summary>
            ''' The type holds only non-negative magnitudes, so a negative Integer is rejected
            ''' instead of being reinterpreted as unsigned.
            ''' </summary>
            Public Shared Widening Operator CType(ByVal value As Integer) As BigInteger
                If value < 0 Then
                    Throw New ArgumentOutOfRangeException(ResourceStrings.GetString(1164))
                End If
                Return New BigInteger(CUInt(value))
            End Operator

            Public Shared Widening Operator CType(ByVal value As ULong) As BigInteger
                Return New BigInteger(value)
            End Operator

#End Region

        End Class

    End Class

End Namespace
