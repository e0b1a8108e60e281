Imports CalteNor
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml

Namespace Global.a
Partial Friend Class ca
	Inherits LicenseProvider

	Partial Private Class InitHolder
	End Class

	''' <summary>
	''' The attribute names ca as this component's license provider, so LicenseManager.Validate on
	''' this type goes to ca for the license check.
	''' </summary>
	<LicenseProvider(GetType(ca))>
	Private Class LicensedComponent
		Private Sub ValidateLicense()
			' LicenseManager.Validate throws LicenseException when the provider grants no valid
			' license, so returning normally means the check passed.
			LicenseManager.Validate(GetType(LicensedComponent))
		End Sub

		Public Sub New()
		End Sub
	End Class

	''' <summary>
	''' A License that only holds the owning object and the key string handed to its constructor;
	''' nothing is checked here.
	''' </summary>
	Private Class SimpleLicense
		Inherits License

		' Fields
		Private licensedObject As Object
		Private keyValue As String

		Public Sub New(ByVal owner As Object, ByVal key As String)
			Me.licensedObject = owner
			Me.keyValue = key
		End Sub

		' Properties
		Public Overrides ReadOnly Property LicenseKey() As String
			Get
				Return Me.keyValue
			End Get
		End Property

		''' <summary>
		''' Holds no unmanaged resources, so Dispose has nothing to release.
		''' </summary>
		Public Overrides Sub Dispose()
		End Sub
	End Class

	''' <summary>
	''' An RSA implementation built on the nested BigInteger: keys are loaded from XML or
	''' RSAParameters, PublicOperation and PrivateOperation apply the key to one block, and
	''' VerifyHash checks a padded signature block against a 16-byte hash.
	''' </summary>
	Friend Class LicenseRsa
		Inherits RSA

		' Fields
		Private Const PublicKeyMode As Integer = 1
		Private Const PrivateKeyMode As Integer = 2
		Friend Shared md5DigestInfoPrefix As Byte()
		''' <summary>
		''' Block size in bytes; every input block must be exactly this long, and KeySize reports it
		''' times eight.
		''' </summary>
		Friend keySizeBytes As Integer
		Friend rsaModulus As BigInteger
		Friend rsaExponent As BigInteger
		Friend rsaP As BigInteger
		Friend rsaQ As BigInteger
		Friend rsaDP As BigInteger
		Friend rsaDQ As BigInteger
		Friend rsaInverseQ As BigInteger
		Friend rsaD As BigInteger

		Public Sub New()
			' The default of 256 bytes gives a KeySize of 2048 bits.
			Me.keySizeBytes = 256
		End Sub

		Public Sub New(ByVal keySizeBits As Integer)
			' Integer division, so 1024 bits gives 128 bytes and any remainder below 8 bits is
			' dropped.
			Me.keySizeBytes = (keySizeBits \ 8)
		End Sub

		Public Overrides Sub FromXmlString(ByVal xmlString As String)
			Dim textReader As New StringReader(xmlString)
			Dim reader As New XmlTextReader(textReader)
			' Clearing the resolver stops the reader from fetching external resources named in the
			' XML.
			reader.XmlResolver = Nothing
			Dim nodeType As XmlNodeType
			Dim elementName As String
			Dim empty As BigInteger = Nothing
			' All key parts are reset first, so parts absent from the new XML do not keep values
			' from a previously loaded key.
			Me.rsaD = Nothing
			Me.rsaInverseQ = empty
			Me.rsaDQ = empty
			Me.rsaDP = empty
			Me.rsaQ = empty
			Me.rsaP = empty
			Me.rsaExponent = empty
			Me.rsaModulus = empty
			Do While True
				' MoveToContent skips whitespace, comments and declarations; XmlNodeType.None
				' means the input is used up, which is the normal way out of the loop.
				nodeType = reader.MoveToContent()
				Select Case nodeType
					Case XmlNodeType.None
						Return
					Case XmlNodeType.Element
						elementName = reader.Name
						If Me.TryReadKeyPart(reader, elementName, c.bs.czy(3036), Me.rsaModulus) Then
							Continue Do
						End If
						If Me.TryReadKeyPart(reader, elementName, c.bs.czy(3040), Me.rsaExponent) Then
							Continue Do
						End If
						If Me.TryReadKeyPart(reader, elementName, c.bs.czy(3044), Me.rsaP) Then
							Continue Do
						End If
						If Me.TryReadKeyPart(reader, elementName, c.bs.czy(3048), Me.rsaQ) Then
							Continue Do
						End If
						If Me.TryReadKeyPart(reader, elementName, c.bs.czy(3052), Me.rsaDP) Then
							Continue Do
						End If
						If Me.TryReadKeyPart(reader, elementName, c.bs.czy(3056), Me.rsaDQ) Then
							Continue Do
						End If
						If Me.TryReadKeyPart(reader, elementName, c.bs.czy(3060), Me.rsaInverseQ) Then
							Continue Do
						End If
						If Me.TryReadKeyPart(reader, elementName, c.bs.czy(2632), Me.rsaD) Then
							Continue Do
						End If
						' No key-part name matched, so the element's text is read and discarded.
						reader.ReadString()
					Case XmlNodeType.EndElement
						reader.ReadEndElement()
					Case Else
						' Any node other than an element or end element after MoveToContent is
						' rejected.
						Throw New ArgumentException()
				End Select
			Loop
		End Sub

		Public Overrides Sub ImportParameters(ByVal parameters As RSAParameters)
			' Modulus and Exponent are converted unconditionally, so both must be present; the
			' other parts stay Nothing when absent.
			Me.rsaModulus = New BigInteger(parameters.Modulus)
			Me.rsaExponent = New BigInteger(parameters.Exponent)
			Me.rsaP = If(parameters.P IsNot Nothing, New BigInteger(parameters.P), Nothing)
			Me.rsaQ = If(parameters.Q IsNot Nothing, New BigInteger(parameters.Q), Nothing)
			Me.rsaDP = If(parameters.DP IsNot Nothing, New BigInteger(parameters.DP), Nothing)
			Me.rsaDQ = If(parameters.DQ IsNot Nothing, New BigInteger(parameters.DQ), Nothing)
			Me.rsaInverseQ = If(parameters.InverseQ IsNot Nothing, New BigInteger(parameters.InverseQ), Nothing)
			Me.rsaD = If(parameters.D IsNot Nothing, New BigInteger(parameters.D), Nothing)
		End Sub

		Public Overrides Function ExportParameters(ByVal includePrivateParameters As Boolean) As RSAParameters
			Dim result As New RSAParameters
			result.Modulus = Me.rsaModulus.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC()
			result.Exponent = Me.rsaExponent.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC()
			' Private parts are read only when requested, and then they must have been loaded,
			' since each one is converted.
			If includePrivateParameters Then
				result.P = Me.rsaP.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC()
				result.Q = Me.rsaQ.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC()
				result.DP = Me.rsaDP.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC()
				result.DQ = Me.rsaDQ.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC()
				result.InverseQ = Me.rsaInverseQ.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC()
				result.D = Me.rsaD.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC()
			End If
			Return result
		End Function

		Public Function PublicOperation(ByVal input As Byte()) As Byte()
			' Inputs must be exactly one block long, matching what PadToLength produces for
			' outputs.
			If (input.Length <> Me.keySizeBytes) Then
				Throw New ArgumentException(c.bs.czy(3064))
			End If
			If Me.rsaModulus Is Nothing Then
				Throw New ArgumentException(c.bs.czy(3068))
			End If
			Dim value As New BigInteger(input)
			' The block, read as a big-endian number, must be below the modulus.
			If (value >= Me.rsaModulus) Then
				Throw New ArgumentException(c.bs.czy(3072))
			End If
			value = value.BNACAKOIGJAGABNHNHCOAIDAJOIGLAJHHOBI(Me.rsaExponent, Me.rsaModulus)
			' The result is left-padded with zeros to a full block, so callers such as VerifyHash
			' can rely on fixed positions like block(0) and block(1).
			Return Me.PadToLength(value.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC(), Me.keySizeBytes)
		End Function

		Public Function PrivateOperation(ByVal input As Byte()) As Byte()
			If (input.Length <> Me.keySizeBytes) Then
				Throw New ArgumentException(c.bs.czy(3064))
			End If
			' Only the private exponent rsaD is required here; P, Q and the CRT values are not
			' used.
			If Me.rsaD Is Nothing Then
				Throw New ArgumentException(c.bs.czy(3076))
			End If
			Dim value As New BigInteger(input)
			If (value >= Me.rsaModulus) Then
				Throw New ArgumentException(c.bs.czy(3072))
			End If
			value = value.BNACAKOIGJAGABNHNHCOAIDAJOIGLAJHHOBI(Me.rsaD, Me.rsaModulus)
			Return Me.PadToLength(value.LDMFIMOLMPBBAHCEFHGDKKHJMEDNKHJKLLNC(), Me.keySizeBytes)
		End Function

		''' <summary>
		''' Accepts a block of the form 00 01, a run of FF bytes, 00, then exactly 34 bytes: the
		''' 18-byte md5DigestInfoPrefix followed by the 16-byte hash.
		''' </summary>
		Public Function VerifyHash(ByVal hash As Byte(), ByVal signature As Byte()) As Boolean
			Dim signatureLength As Integer = signature.Length
			If (signatureLength <> Me.keySizeBytes) Then
				Return False
			End If
			Dim block As Byte() = Me.PublicOperation(signature)
			' A block that does not open with 00 01 is rejected before the padding is scanned.
			If ((block(0) <> 0) OrElse (block(1) <> 1)) Then
				Return False
			End If
			Dim blockLength As Integer = block.Length
			Dim position As Integer = 2
			Do While (position < (blockLength - 1))
				Dim current As Byte = block(position)
				If (current = 0) Then
					position = (position + 1)
					Dim remaining As Integer = (blockLength - position)
					' The 34-byte tail fixes the FF run length: with 256-byte blocks it must be
					' 256 - 2 - 1 - 34 = 219 bytes.
					If (remaining <> 34) Then
						Return False
					End If
					' The byte at offset 13 of the tail must equal 5; it is then zeroed so the
					' 18-byte prefix comparison can match at that position.
					If (block((position + 13)) <> 5) Then
						Return False
					End If
					block((position + 13)) = 0
					Return (Me.BytesEqual(block, position, md5DigestInfoPrefix, 0, 18) AndAlso Me.BytesEqual(block, (position + 18), hash, 0, 16))
				End If
				' Any byte other than FF before the zero separator ends the scan and the block is
				' rejected.
				If (current <> &HFF) Then
					Exit Do
				End If
				position = (position + 1)
			Loop
			Return False
		End Function

		Public Function VerifyData(ByVal data As Byte(), ByVal signature As Byte()) As Boolean
			' The data is first turned into a hash by c.bs.czv, and that hash goes to VerifyHash.
			Dim hash As Byte() = c.bs.czv(data)
			Return Me.VerifyHash(hash, signature)
		End Function

		Public Overrides Function EncryptValue(ByVal rgb As Byte()) As Byte()
			Return Me.PublicOperation(rgb)
		End Function

		Public Overrides Function DecryptValue(ByVal rgb As Byte()) As Byte()
			Return Me.PrivateOperation(rgb)
		End Function

		' Properties
		Public Overrides ReadOnly Property KeyExchangeAlgorithm() As String
			Get
				Return c.bs.czy(3080)
			End Get
		End Property

		Public Overrides ReadOnly Property SignatureAlgorithm() As String
			Get
				Return c.bs.czy(3084)
			End Get
		End Property

		Public Overrides Property KeySize() As Integer
			Get
				Return (Me.keySizeBytes << 3)
			End Get
			Set(ByVal value As Integer)
				' Block size is fixed at construction; assigning KeySize always throws.
				Throw New ArgumentException()
			End Set
		End Property

		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			Dim empty As BigInteger = Nothing
			Me.rsaD = Nothing
			Me.rsaInverseQ = empty
			Me.rsaDQ = empty
			Me.rsaDP = empty
			Me.rsaQ = empty
			Me.rsaP = empty
			Me.rsaExponent = empty
			Me.rsaModulus = empty
		End Sub

		''' <summary>
		''' Compares count bytes starting at each offset; both ranges must lie within their arrays
		''' or indexing throws.
		''' </summary>
		Private Function BytesEqual(ByVal first As Byte(), ByVal firstOffset As Integer, ByVal second As Byte(), ByVal secondOffset As Integer, ByVal count As Integer) As Boolean
			Dim index As Integer = 0
			Do While (index < count)
				If (first((index + firstOffset)) <> second((index + secondOffset))) Then
					Return False
				End If
				index = (index + 1)
			Loop
			Return True
		End Function

		Friend Function PadToLength(ByVal input As Byte(), ByVal length As Integer) As Byte()
			Dim inputLength As Integer = input.Length
			' Inputs already at or over the target length are returned as they are, not truncated.
			If (inputLength >= length) Then
				Return input
			End If
			' Example: 3 input bytes and length 5 give two zero bytes followed by the three input
			' bytes.
			Dim result As Byte() = New Byte((length - 1)) {}
			Dim padding As Integer = (length - inputLength)
			Dim index As Integer = 0
			Do While (index < padding)
				result(index) = 0
				index = (index + 1)
			Loop
			Array.Copy(input, 0, result, padding, inputLength)
			Return result
		End Function

		Private Function TryReadKeyPart(ByVal reader As XmlReader, ByVal elementName As String, ByVal expectedName As String, ByRef target As BigInteger) As Boolean
			' Element names are compared ignoring case.
			If (String.Compare(elementName, expectedName, True) <> 0) Then
				Return False
			End If
			Dim text As String = reader.ReadString()
			' Invalid base64 text makes Convert.FromBase64String throw FormatException, which
			' aborts FromXmlString.
			Dim bytes As Byte() = Convert.FromBase64String(text)
			Dim value As New BigInteger(bytes)
			target = value
			Return True
		End Function

		Shared Sub New()
			md5DigestInfoPrefix = New Byte() {&H30, &H20, &H30, 12, 6, 8, &H2A, &H86, &H48, &H86, &HF7, 13, 2, 0, 5, 0, 4, &H10}
		End Sub
	End Class

	Partial Friend Class BigInteger
		' Fields
		Private dataLength As UInteger
		''' <summary>
		''' Words are stored least significant first; dataLength counts the words in use and can be
		''' less than data.Length.
		''' </summary>
		Private data As UInteger()

		Public Sub New(ByVal sign As BKEBEAKADJADEICJFEDKEFDEAGHJHOOHLLFB, ByVal length As UInteger)
			Me.dataLength = 1UI
			Me.data = New UInteger((length - 1)) {}
			Me.dataLength = length
		End Sub

		Public Sub New(ByVal source As BigInteger)
			Me.dataLength = 1UI
			' The word array is cloned, so the copy and the source do not share storage.
			Me.data = DirectCast(source.data.Clone(), UInteger())
			Me.dataLength = source.dataLength
		End Sub

		Public Sub New(ByVal source As BigInteger, ByVal length As UInteger)
			Me.dataLength = 1UI
			' length must be at least source.dataLength, or copying the words indexes past the new
			' array.
			Me.data = New UInteger((length - 1)) {}
			Dim index As UInteger = 0UI
			Do While (index < source.dataLength)
				Me.data(index) = source.data(index)
				index += 1UI
			Loop
			Me.dataLength = source.dataLength
		End Sub

		''' <summary>
		''' Reads the bytes as a big-endian number: whole 4-byte groups are taken from the end of
		''' the array into the low words, and 1 to 3 leftover leading bytes become the top word.
		''' </summary>
		Public Sub New(ByVal bytes As Byte())
			Me.dataLength = 1UI
			Me.dataLength = CUInt(bytes.Length >> 2)
			Dim remainder As Integer = (bytes.Length And 3)
			If (remainder <> 0) Then
				Me.dataLength += 1UI
			End If
			Me.data = New UInteger((Me.dataLength - 1)) {}
			Dim index As Integer = (bytes.Length - 1)
			Dim position As Integer = 0
			Do While (index >= 3)
				' Example: bytes {1,2,3,4,5} give dataLength 2; this loop sets data(0) to
				' &H02030405, and the tail step below sets data(1) to 1.
				Me.data(position) = ((CUInt(bytes(index - 3)) << 24) Or (CUInt(bytes(index - 2)) << 16) Or (CUInt(bytes(index - 1)) << 8) Or CUInt(bytes(index)))
				index = (index - 4)
				position += 1
			Loop
			Dim tail As Integer = remainder
			If (tail = 1) Then
				Me.data((Me.dataLength - 1UI)) = bytes(0)
			ElseIf (tail = 2) Then
				Me.data((Me.dataLength - 1UI)) = ((CUInt(bytes(0)) << 8) Or CUInt(bytes(1)))
			ElseIf (tail = 3) Then
				Me.data((Me.dataLength - 1UI)) = ((CUInt(bytes(0)) << 16) Or (CUInt(bytes(1)) << 8) Or CUInt(bytes(2)))
			End If
			Me.GIJCAKMBIMLKKBMDDEOINACJEHANEKMIMCAH()
		End Sub

		Public Sub New(ByVal value As UInteger)
			Me.dataLength = 1UI
			Me.data = New UInteger(0) {}
			Me.data(0) = value
		End Sub

		Public Sub New(ByVal value As ULong)
			Me.dataLength = 1UI
			Me.data = New UInteger(1) {}
			' The low 32 bits go into data(0) and the high 32 bits into data(1), so &H100000002
			' gives data(0) = 2 and data(1) = 1.
			Me.data(0) = CUInt(value And &HFFFFFFFFUL)
			Me.data(1) = CUInt((value >> 32))
			Me.dataLength = 2UI
			Me.GIJCAKMBIMLKKBMDDEOINACJEHANEKMIMCAH()
		End Sub

		Public Shared Widening Operator CType(ByVal value As UInteger) As BigInteger
			Return New BigInteger(value)
		End Operator

		Public Shared Widening Operator CType(ByVal value As Integer) As BigInteger
			' Negative values are rejected because the value is stored as an unsigned word.
			If (value < 0) Then
				Throw New ArgumentOutOfRangeException(c.bs.czy(3088))
			End If
			Return New BigInteger(CUInt(value))
		End Operator
	End Class
End Class
End Namespace
